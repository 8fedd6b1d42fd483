#Region "Imports"
#End Region


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region "WebBrowsers"
#End Region

#End Region


End Class
