Imports System.IO
Imports System.Reflection

''' <summary>
''' Starts Form1 as the program does and drives it: pumps its messages and reads its private state.
''' </summary>
Module Driver
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' Empties the history and favorites files, then builds Form1 and lets its Load run.
    ''' </summary>
    Public Function Start() As pBrowse6_0.Form1
        File.WriteAllText(Path.Combine(Folder, "history.xml"), "<history />")
        File.WriteAllText(Path.Combine(Folder, "favorites.xml"), "<favorites />")
        Dim form As New pBrowse6_0.Form1()
        form.Show()
        PumpUntil(Function() form.Text <> "" AndAlso Shown(form.HtmlViewer1).Contains("6.1.2"))
        Return form
    End Function

    ''' <summary>The text a viewer shows.</summary>
    Public Function Shown(ByVal viewer As Control) As String
        Return viewer.Controls(0).Text
    End Function

    Public Sub PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > until Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Function Field(ByVal form As pBrowse6_0.Form1, ByVal name As String) As Object
        Return GetType(pBrowse6_0.Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function
End Module
