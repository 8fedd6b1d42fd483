Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' A small HTTP server on 127.0.0.1 that serves the pages a test gives it. A page may hold its
''' answer back for a while, so that a load stays pending, and may announce another length than
''' its body's, or none.
''' </summary>
Public Class PageServer
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the system choose a free port, which Root reads back after Start.
    ''' </summary>
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    ''' <summary>
    ''' Maps a path with its query to content type, body, delay in milliseconds and Content-Length
    ''' value. Locked because Add runs on the test thread while Answer runs on pool threads.
    ''' </summary>
    Private ReadOnly pages As New Dictionary(Of String, Tuple(Of String, Byte(), Integer, String))

    Public Sub New()
        listener.Start()
        Dim worker As New Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public ReadOnly Property Root As String
        Get
            Return "http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Function Add(ByVal path As String, ByVal body As String, Optional ByVal type As String = "text/html", Optional ByVal delayMs As Integer = 0) As String
        Return Add(path, Encoding.UTF8.GetBytes(body), type, delayMs)
    End Function

    ' length is the Content-Length header's value: Nothing for the body's length, "" for no header.
    Public Function Add(ByVal path As String, ByVal body As Byte(), ByVal type As String, Optional ByVal delayMs As Integer = 0, Optional ByVal length As String = Nothing) As String
        SyncLock pages
            ' Re-adding a path replaces its entry, which tests use to change a page before a
            ' refresh. Only Nothing means the body's length; an empty string is kept and later
            ' sends no header.
            pages(path) = Tuple.Create(type, body, delayMs, If(length, CStr(body.Length)))
        End SyncLock
        Return Root & path
    End Function

    Private Sub Serve()
        ' Stop makes AcceptTcpClient throw, and the catches end the loop and the thread quietly.
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                ' Each connection is answered on a pool thread, so a delayed page does not hold
                ' back other requests.
                ThreadPool.QueueUserWorkItem(Sub() Answer(client))
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Using client
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New IO.StreamReader(stream, Encoding.ASCII)
                Dim target As String = reader.ReadLine().Split(" "c)(1)
                Do While reader.ReadLine() <> ""
                Loop
                Dim path As String = If(target.StartsWith("/"), target, New Uri(target).PathAndQuery)
                Dim page As Tuple(Of String, Byte(), Integer, String) = Nothing
                SyncLock pages
                    pages.TryGetValue(path, page)
                End SyncLock
                ' An unknown path gets the 7-byte body "missing" with status 404.
                If page Is Nothing Then page = Tuple.Create("text/html", Encoding.ASCII.GetBytes("missing"), 0, "7")
                Thread.Sleep(page.Item3)
                Dim status As String = If(pages.ContainsKey(path), "200 OK", "404 Not Found")
                ' Connection: close, followed by closing the client, ends a body that has no
                ' Content-Length. An announced length above the body's leaves the client short of
                ' data.
                Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: " & page.Item1 & vbCrLf & If(page.Item4 = "", "", "Content-Length: " & page.Item4 & vbCrLf) & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(page.Item2, 0, page.Item2.Length)
            Catch ex As Exception
            End Try
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub
End Class
