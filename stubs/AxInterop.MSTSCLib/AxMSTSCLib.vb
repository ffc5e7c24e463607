' Stand-in for the Windows Forms wrapper of Microsoft's Remote Desktop ActiveX control
' (AxMSTSCLib), which no machine here has: only the members that JalnoVan uses. It draws no
' desktop; Connect opens a plain TCP connection to Server on AdvancedSettings9.RDPPort and
' raises the control's events for what happens to it.
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Windows.Forms

Namespace AxMSTSCLib

    Public Class IMsTscAxEvents_OnDisconnectedEvent
        Public discReason As Integer
        Public Sub New(discReason As Integer)
            Me.discReason = discReason
        End Sub
    End Class

    Public Class IMsTscAxEvents_OnFatalErrorEvent
        Public errorCode As Integer
    End Class

    Public Class IMsTscAxEvents_OnLogonErrorEvent
    End Class

    Public Class SecuredSettings
        Private ReadOnly client As AxMsRdpClient9NotSafeForScripting
        Public Sub New(client As AxMsRdpClient9NotSafeForScripting)
            Me.client = client
        End Sub
        Public Property FullScreen As Boolean
            Get
                Return client.FullScreen
            End Get
            Set(value As Boolean)
                client.FullScreen = value
            End Set
        End Property
    End Class

    Public Class AxMsRdpClient9NotSafeForScripting
        Inherits Control
        Implements ISupportInitialize

        ' Disconnection reasons of the real control.
        Private Const LocalDisconnection As Integer = 1
        Private Const NameNotResolved As Integer = 260
        Private Const ConnectionFailed As Integer = 516

        Private connection As TcpClient

        Public Event OnConnecting As EventHandler
        Public Event OnConnected As EventHandler
        Public Event OnDisconnected As EventHandler(Of IMsTscAxEvents_OnDisconnectedEvent)
        Public Event OnFatalError As EventHandler(Of IMsTscAxEvents_OnFatalErrorEvent)
        Public Event OnLogonError As EventHandler(Of IMsTscAxEvents_OnLogonErrorEvent)

        Public Property OcxState As AxHost.State
        Public Property Server As String
        Public Property UserName As String
        Public Property Domain As String
        Public Property DesktopWidth As Integer
        Public Property DesktopHeight As Integer
        Public Property FullScreenTitle As String
        Public Property FullScreen As Boolean
        Public ReadOnly Property AdvancedSettings9 As New MSTSCLib.MsRdpClientAdvancedSettings
        Public ReadOnly Property SecuredSettings2 As SecuredSettings

        Public Sub New()
            SecuredSettings2 = New SecuredSettings(Me)
        End Sub

        ''' <summary>
        ''' Each call makes a new object, unlike the real control, which always hands back its one
        ''' ActiveX object.
        ''' </summary>
        Public Function GetOcx() As Object
            Return New MSTSCLib.MsRdpClientNonScriptable
        End Function

        ''' <summary>
        ''' Unlike the real control, whose Connect returns at once and raises its events later, this
        ''' stub raises them all before returning, and OnConnected follows a bare TCP connection
        ''' with no RDP logon.
        ''' </summary>
        Public Sub Connect()
            RaiseEvent OnConnecting(Me, EventArgs.Empty)
            Dim client As New TcpClient
            Try
                client.Connect(Server, AdvancedSettings9.RDPPort)
            Catch ex As SocketException
                client.Close()
                Dim reason = If(ex.SocketErrorCode = SocketError.HostNotFound OrElse ex.SocketErrorCode = SocketError.NoData, NameNotResolved, ConnectionFailed)
                RaiseEvent OnDisconnected(Me, New IMsTscAxEvents_OnDisconnectedEvent(reason))
                Return
            End Try
            connection = client
            RaiseEvent OnConnected(Me, EventArgs.Empty)
        End Sub

        Public Sub Disconnect()
            If connection IsNot Nothing Then connection.Close()
            connection = Nothing
            RaiseEvent OnDisconnected(Me, New IMsTscAxEvents_OnDisconnectedEvent(LocalDisconnection))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class AxMsRdpClient10NotSafeForScripting
        Inherits AxMsRdpClient9NotSafeForScripting
    End Class

    Public Class AxMsRdpClient10
        Inherits AxMsRdpClient9NotSafeForScripting
    End Class

    Public Class AxMsRdpClient11NotSafeForScripting
        Inherits AxMsRdpClient9NotSafeForScripting
    End Class

    Public Class AxMsRdpClient11
        Inherits AxMsRdpClient9NotSafeForScripting
    End Class

End Namespace
