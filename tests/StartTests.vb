''' <summary>
''' Builds the form through Driver.Start and checks the welcome page, the title and which session
''' menu items are enabled. A second class removes the history file first and expects one message
''' and a closed window.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsWelcomePageTitleAndTrialSessions()
        Using form As pBrowse6_0.Form1 = Driver.Start()
            Assert.Contains("pBrowse 6.1.2", Shown(form.HtmlViewer1))
            Assert.Equal("pBrowse 6.1", form.Text)
            Assert.True(form.MenuItem13.Enabled AndAlso form.MenuItem14.Enabled)
            For Each item As MenuItem In {form.MenuItem15, form.MenuItem16, form.MenuItem17, form.MenuItem18, form.MenuItem19, form.MenuItem20, form.MenuItem21, form.MenuItem22}
                Assert.False(item.Enabled)
            Next
        End Using
    End Sub
End Class

Public Class MissingFileTests
    <Fact>
    Public Sub StartWithoutHistoryShowsTheMessageAndClosesTheWindow()
        ' Dialogs is created before Start so that the message shown during Load is answered rather
        ' than blocking Show.
        Using boxes As New Dialogs(DialogResult.OK)
            Dim form As pBrowse6_0.Form1 = Driver.Start(withHistory:=False)
            PumpUntil(Function() form.IsDisposed OrElse Not form.Visible)
            Assert.Contains("missing", Assert.Single(boxes.Texts))
        End Using
    End Sub
End Class
