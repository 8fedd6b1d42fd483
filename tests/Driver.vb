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
    Public Function Start(Optional ByVal withHistory As Boolean = True) As pBrowse6_0.Form1
        File.WriteAllText(Path.Combine(Folder, "history.xml"), "<history />")
        File.WriteAllText(Path.Combine(Folder, "favorites.xml"), "<favorites />")
        If Not withHistory Then File.Delete(Path.Combine(Folder, "history.xml"))
        Dim form As New pBrowse6_0.Form1()
        form.Show()
        PumpUntil(Function() form.IsDisposed OrElse Shown(form.HtmlViewer1).Contains("6.1.2"))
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

    ''' <summary>Pumps messages for a while, so that anything pending can happen.</summary>
    Public Sub Pump(ByVal seconds As Double)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        PumpUntil(Function() DateTime.Now > until)
    End Sub

    Public Function Field(ByVal form As pBrowse6_0.Form1, ByVal name As String) As Object
        Return GetType(pBrowse6_0.Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function
End Module

''' <summary>
''' While it lives, answers every message box that the program shows, and keeps their texts. A
''' save dialog gets SavePath as its file name and is saved.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public SavePath As String
    Public BeforeAnswer As Action(Of String) = Sub(text)
                                               End Sub
    Private ReadOnly timer As New Timer With {.Interval = 50}

    Public Sub New(ByVal answer As DialogResult)
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                        Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        Texts.Add(text)
                        BeforeAnswer(text)
                        box.DialogResult = answer
                    ElseIf box.Text = "Save As" AndAlso box.Visible Then
                        Dim controls As Control() = box.Controls.Cast(Of Control)().ToArray()
                        controls.OfType(Of ComboBox)().First(Function(c) c.Text <> "" AndAlso c.GetType().Name <> "DirComboBox").Text = SavePath
                        controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' A test that starts Form1 and a page server, and stops both when it ends.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected ReadOnly server As New PageServer()
    Protected ReadOnly form As pBrowse6_0.Form1 = Driver.Start()

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If Not form.IsDisposed Then form.Dispose()
        server.Dispose()
    End Sub

    ' Runs an action and waits until the viewer's DocumentCompleted.
    Protected Sub Loaded(ByVal viewer As OpenNETCF.Windows.Forms.WebBrowser, ByVal action As Action)
        Dim done As Boolean = False
        Dim handler As OpenNETCF.Windows.Forms.WebBrowser.DocumentCompletedEventHandler = Sub(s, e) done = True
        AddHandler viewer.DocumentCompleted, handler
        action()
        PumpUntil(Function() done)
        RemoveHandler viewer.DocumentCompleted, handler
    End Sub

    ' Types an address into Open and presses Go.
    Protected Sub Type(ByVal address As String)
        form.MenuItem5.PerformClick()
        form.webaddresstext.Text = address
        form.Button3.PerformClick()
    End Sub

    Protected Sub Go(ByVal viewer As OpenNETCF.Windows.Forms.WebBrowser, ByVal address As String)
        Loaded(viewer, Sub() Type(address))
    End Sub
End Class
