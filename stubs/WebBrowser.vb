' Stand-in for OpenNETCF.Windows.Forms.WebBrowser, the handheld's HTML renderer. It loads pages
' for real with WebRequest but renders no HTML: it shows the document's text as received.
Imports System.IO
Imports System.Net
Imports System.Threading

Namespace OpenNETCF.Windows.Forms
    Public Class WebBrowser
        Inherits Control

        Public Event Navigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs)
        Public Event Navigated(ByVal sender As Object, ByVal e As WebBrowserNavigatedEventArgs)
        Public Event DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs)

        Private ReadOnly view As New TextBox
        Private ReadOnly backList As New List(Of String)
        Private request As WebRequest
        Private loadId As Integer

        Public Property Url As String = ""
        Public Property EnableClearType As Boolean
        Public Property EnableContextMenu As Boolean
        Public Property EnableScripting As Boolean

        Public Sub New()
            view.Multiline = True
            view.ReadOnly = True
            EnableShrink = False
            Controls.Add(view)
        End Sub

        ' The text box fills the viewer; Mono does not size a docked multi-line text box.
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            view.Bounds = ClientRectangle
        End Sub

        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            view.BackColor = BackColor
        End Sub

        ''' <summary>
        ''' True wraps the text to the viewer's width; False lets it scroll sideways.
        ''' </summary>
        Public Property EnableShrink As Boolean
            Get
                Return view.WordWrap
            End Get
            Set(ByVal value As Boolean)
                view.WordWrap = value
                view.ScrollBars = If(value, ScrollBars.Vertical, ScrollBars.Both)
            End Set
        End Property

        Public Sub Navigate(ByVal url As String)
            Me.Url = url
            RaiseEvent Navigating(Me, New WebBrowserNavigatingEventArgs(url))
            Load(url)
        End Sub

        Public Sub [Stop]()
            loadId += 1
            If request IsNot Nothing Then request.Abort()
        End Sub

        ' Shadows, not Overrides: Mono calls Control.Refresh to repaint when a form is enabled or
        ' disabled, as a dialog does, and a repaint must not load the page again.
        Public Shadows Sub Refresh()
            Load(Url)
        End Sub

        Public Sub GoBack()
            If backList.Count > 1 Then
                backList.RemoveAt(backList.Count - 1)
                Url = backList(backList.Count - 1)
                Load(Url)
            End If
        End Sub

        Public Sub AddText(ByVal html As String)
            view.AppendText(html)
        End Sub

        ' Loads the address on a worker thread and hands the outcome back to the UI thread.
        Private Sub Load(ByVal url As String)
            [Stop]()
            Dim id As Integer = loadId
            If Not IsHandleCreated Then CreateHandle()
            Dim worker As New Thread(
                Sub()
                    Dim text As String = Nothing, failure As String = Nothing
                    Try
                        Dim req As WebRequest = WebRequest.Create(url)
                        request = req
                        Using response As WebResponse = req.GetResponse()
                            If response.ContentType.StartsWith("text/", StringComparison.OrdinalIgnoreCase) Then
                                Using reader As New StreamReader(response.GetResponseStream())
                                    text = reader.ReadToEnd()
                                End Using
                            End If
                        End Using
                    Catch ex As Exception
                        failure = ex.Message
                    End Try
                    BeginInvoke(New Action(Sub() Loaded(id, url, text, failure)))
                End Sub)
            worker.IsBackground = True
            worker.Start()
        End Sub

        Private Sub Loaded(ByVal id As Integer, ByVal url As String, ByVal text As String, ByVal failure As String)
            ' A load is handled once: Mono may run a pending BeginInvoke again from a nested
            ' message loop, such as a message box that a handler shows.
            If id <> loadId Then Return
            loadId += 1
            request = Nothing
            If failure IsNot Nothing Then
                view.Text = failure
                RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(url))
            ElseIf text Is Nothing Then
                RaiseEvent Navigating(Me, New WebBrowserNavigatingEventArgs(url))
            Else
                view.Text = text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                If backList.Count = 0 OrElse backList(backList.Count - 1) <> url Then backList.Add(url)
                RaiseEvent Navigated(Me, New WebBrowserNavigatedEventArgs(url))
                RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(url))
            End If
        End Sub
    End Class

    Public Class WebBrowserNavigatingEventArgs
        Inherits EventArgs

        Public Sub New(ByVal url As String)
            Me.Url = url
        End Sub

        Public ReadOnly Property Url As String
    End Class

    Public Class WebBrowserNavigatedEventArgs
        Inherits WebBrowserNavigatingEventArgs

        Public Sub New(ByVal url As String)
            MyBase.New(url)
        End Sub
    End Class

    Public Class WebBrowserDocumentCompletedEventArgs
        Inherits WebBrowserNavigatingEventArgs

        Public Sub New(ByVal url As String)
            MyBase.New(url)
        End Sub
    End Class
End Namespace
