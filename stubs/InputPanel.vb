' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the handheld's soft keyboard. There is no
' soft keyboard here; the component only keeps Enabled as set.
Imports System.ComponentModel

Namespace Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Inherits Component

        Public Property Enabled As Boolean
    End Class
End Namespace
