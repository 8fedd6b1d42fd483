' Starts the message loop on a new Form1 and offers a shared exit call.
Imports System.Windows.Forms

Public Class AppControl
    Public Sub New()
    End Sub

    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    Public Shared Sub KillApp()
        Application.[Exit]()
    End Sub

End Class
