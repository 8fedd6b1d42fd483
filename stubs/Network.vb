' Stand-in for the Atomic.CF network library: reads the machine's network state through
' System.Net.NetworkInformation.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Namespace Atomic.CF
    Public Class Network
        ' The notification settings are taken and not kept: there is no notification area here.
        Public Sub New(ByVal notify As Boolean, ByVal interval As Integer, ByVal raise As Boolean, ByVal message As String, ByVal icon As IntPtr)
        End Sub

        Public Property ShowNotification As Boolean
        Public Property EnableRaisingEvents As Boolean

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return Connected
            End Get
        End Property

        Public ReadOnly Property IPAddress As IPAddress
            Get
                Return NetIPAddress
            End Get
        End Property

        Public Shared ReadOnly Property Connected As Boolean
            Get
                Return NetworkInterface.GetIsNetworkAvailable()
            End Get
        End Property

        ''' <summary>
        ''' The first IPv4 address of an interface that is up and not loopback, else 127.0.0.1.
        ''' </summary>
        Public Shared ReadOnly Property NetIPAddress As IPAddress
            Get
                For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If nic.OperationalStatus = OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                        For Each info As UnicastIPAddressInformation In nic.GetIPProperties().UnicastAddresses
                            If info.Address.AddressFamily = AddressFamily.InterNetwork Then Return info.Address
                        Next
                    End If
                Next
                Return IPAddress.Loopback
            End Get
        End Property

        Public Sub Dispose()
            EnableRaisingEvents = False
        End Sub
    End Class

    Public Class NetworkEventArgs
        Inherits EventArgs

        Public Property IPAddress As IPAddress
        Public Property EventReason As String
    End Class
End Namespace

Namespace Atomic.CF.Utils
    Public Delegate Sub UIUpdate(ByVal args() As Object)

    Public Class Invoker
        Public Sub Invoke(ByVal callback As UIUpdate, ByVal args() As Object)
            callback(args)
        End Sub
    End Class
End Namespace
