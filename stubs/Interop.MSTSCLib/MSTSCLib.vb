' Stand-in for the type library of Microsoft's Remote Desktop ActiveX control (MSTSCLib), which
' no machine here has: only the members that JalnoVan uses. The settings keep the values they
' are given; this machine has no camera, so the camera collection stays empty.
Namespace MSTSCLib

    Public Interface IMsRdpClientNonScriptable7
        ReadOnly Property CameraRedirConfigCollection As ICameraRedirConfigCollection
    End Interface

    Public Interface ICameraRedirConfigCollection
        Sub Rescan()
        ReadOnly Property Count As Integer
        Function ByIndex(index As Integer) As ICameraRedirConfig
    End Interface

    Public Interface ICameraRedirConfig
        Property Redirected As Boolean
    End Interface

    Public Class MsRdpClientNonScriptable
        Implements IMsRdpClientNonScriptable7, ICameraRedirConfigCollection

        Private ReadOnly cameras As New System.Collections.Generic.List(Of ICameraRedirConfig)

        Public ReadOnly Property CameraRedirConfigCollection As ICameraRedirConfigCollection Implements IMsRdpClientNonScriptable7.CameraRedirConfigCollection
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Rescan only empties the list, where the real collection enumerates the machine's
        ''' cameras, so Count stays 0 and ByIndex throws for any index.
        ''' </summary>
        Public Sub Rescan() Implements ICameraRedirConfigCollection.Rescan
            cameras.Clear()
        End Sub

        Public ReadOnly Property Count As Integer Implements ICameraRedirConfigCollection.Count
            Get
                Return cameras.Count
            End Get
        End Property

        Public Function ByIndex(index As Integer) As ICameraRedirConfig Implements ICameraRedirConfigCollection.ByIndex
            Return cameras(index)
        End Function
    End Class

    Public Class MsRdpClientAdvancedSettings
        Public Property RDPPort As Integer = 3389
        Public Property IconFile As String
        Public Property IconIndex As Integer
        Public Property ClearTextPassword As String
        Public Property EnableAutoReconnect As Boolean
        Public Property EnableCredSspSupport As Boolean
        Public Property EnableWindowsKey As Integer
        Public Property AudioCaptureRedirectionMode As Boolean
        Public Property AudioRedirectionMode As Integer
        Public Property BandwidthDetection As Boolean
        Public Property CachePersistenceActive As Integer
        Public Property Compress As Integer
        Public Property DisplayConnectionBar As Boolean
        Public Property GrabFocusOnConnect As Boolean
        Public Property keepAliveInterval As Integer
        Public Property NegotiateSecurityLayer As Boolean
        Public Property RedirectClipboard As Boolean
        Public Property RedirectDevices As Boolean
        Public Property RedirectDrives As Boolean
        Public Property RedirectPorts As Boolean
        Public Property RedirectPOSDevices As Boolean
        Public Property RedirectPrinters As Boolean
        Public Property RedirectSmartCards As Boolean
        Public Property RedirectDirectX As Boolean
        Public Property VideoPlaybackMode As Integer
    End Class

End Namespace
