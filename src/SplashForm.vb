''' <summary>
''' Shown by Form1's constructor while the controls are built; Form1_Load disposes it.
''' </summary>
Public Class SplashForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim title As New Label
        title.Text = "pBrowse 6.1"
        title.TextAlign = ContentAlignment.MiddleCenter
        title.Dock = DockStyle.Fill
        Me.Controls.Add(title)
        Me.Text = title.Text
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(160, 60)
    End Sub
End Class
