Imports System
Imports System.Web
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports System.Runtime
Imports System.Collections.Generic
Imports System.IO
Imports Microsoft.Win32

Imports System.Text

Imports System.Security.Cryptography
Imports System.Security


Partial Public Class frmConnect
    ''' <summary>
    ''' The key and IV strings come from application settings. They are shared by the
    ''' remembered-credential encryption and by both decryption stages in Conectar.
    ''' </summary>
    Private key As String = My.Settings.AesKey
    Private iv As String = My.Settings.AesIV
    ''' <summary>
    ''' Opened writable when the form is built. It stays Nothing when the subkey does not exist,
    ''' which frmConnect_Load treats as nothing remembered and btnConectar_Click answers by creating
    ''' the subkey.
    ''' </summary>
    Private regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\JALVIRO\GaleónVDI Workspace", True)

    Public Sub New()
        InitializeComponent()
        ' Load is wired here rather than with Handles, so saved credentials are read only after
        ' InitializeComponent has created the text boxes.
        AddHandler Load, AddressOf frmConnect_Load
    End Sub

    'Recupera las credenciales recordadas.
    Private Sub frmConnect_Load(sender As Object, e As EventArgs)
        ' Only "user" is checked; "pass" is assumed present because btnConectar_Click always
        ' writes both values together.
        If regkey Is Nothing OrElse regkey.GetValue("user") Is Nothing Then Return
        txtLogin.Text = DecryptAES256(regkey.GetValue("user"), key, iv)
        txtPass.Text = DecryptAES256(regkey.GetValue("pass"), key, iv)
        ' Setting Checked to True raises chkRecordar_CheckedChanged, which acts only on False, so
        ' the stored subkey is kept.
        chkRecordar.Checked = True
    End Sub

    ''' <summary>
    ''' Validates the input, asks the API about the username, unwraps the two-layer encrypted reply
    ''' into a string dictionary, configures the RDP control from it and starts the connection. The
    ''' outcome arrives later through the rdp event handlers, and each early failure returns False.
    ''' </summary>
    Public Function Conectar()
        ' Or evaluates both sides. If either box is empty, the user is warned and focus returns to
        ' the login box.
        If txtLogin.Text = "" Or txtPass.Text = "" Then
            MsgBox("Debe proporcionar todos los datos.", MsgBoxStyle.Exclamation)
            txtLogin.Focus()
            Return False
        End If
        ' Only the username is sent. The typed password is used later, and only when the decrypted
        ' reply carries no password of its own.
        Dim result = GetUrlText(My.Settings.ApiUrl & "?api" & "&username=" & txtLogin.Text)

        ' InStr returns a 1-based position, and any nonzero position converts to True. So a reply
        ' containing lowercase "error" anywhere is rejected before any decryption is tried.
        If InStr(result, "error") Then
            MsgBox("Los datos ingresados no son correctos, ocurrió un error al consultar:" & vbCrLf & vbCrLf & result, MsgBoxStyle.Critical)
            Return False
        End If

        ' The loading form is shown and pumped with DoEvents before this form hides, so it paints
        ' before the blocking decryption and control setup below.
        frmLoading.Show()
        Application.DoEvents()
        frmLoading.Refresh()
        Me.Visible = False
        Application.DoEvents()
        frmLoading.Refresh()

        Dim objDic As Dictionary(Of String, String)
        ' The reply is Base64 AES text of "data|@|key". The first part is decrypted again with the
        ' second part as key and the same settings IV, which yields JSON of string pairs. A bad
        ' Base64 string, bad padding, a missing separator (keyset(1) out of range) or invalid JSON
        ' all land in the Catch, which restores this form.
        Try
            'decrypt the stage 1
            Dim stage1 = DecryptAES256(result, key, iv)
            'has the stage 2 data and key
            Dim keyset = Split(stage1, "|@|")
            'decrypt stage 2 with stage1 key
            Dim stage2 = DecryptAES256(keyset(0), keyset(1), iv)
            'deserialize stage2 from json
            objDic = (New JavaScriptSerializer).Deserialize(Of Dictionary(Of String, String))(stage2)
        Catch ex As Exception
            frmLoading.Close()
            Me.Visible = True
            MsgBox("Los datos ingresados no son correctos, ocurrió un error al consultar:" & vbCrLf & vbCrLf & result, MsgBoxStyle.Critical)
            Return False
        End Try

        'build the connection with decrypted properties
        rdp.Server = objDic("garnorenServer")
        ' These dictionary lookups and CInt run outside the Try. "garnorenServer", "port" and
        ' "username" are read directly, while "password" and "domain" are read only through
        ' TryGetValue.
        rdp.AdvancedSettings9.RDPPort = CInt(objDic("port"))
        ' The desktop size matches the full bounds of the monitor currently showing this form,
        ' taskbar area included.
        rdp.DesktopWidth = Screen.FromControl(Me).Bounds.Width
        rdp.DesktopHeight = Screen.FromControl(Me).Bounds.Height
        rdp.FullScreenTitle = "GaleónVDI :: " & rdp.Server
        ' The session's icon comes from index 0 of this executable.
        rdp.AdvancedSettings9.IconFile = System.Reflection.Assembly.GetExecutingAssembly.Location
        rdp.AdvancedSettings9.IconIndex = 0
        rdp.UserName = objDic("username")
        Dim pass As String = ""
        ' For example, a reply without a "password" entry makes TryGetValue return False, so the
        ' password typed in txtPass is sent instead.
        If Not objDic.TryGetValue("password", pass) Then
            pass = txtPass.Text
        End If

        rdp.AdvancedSettings9.ClearTextPassword = pass

        Dim dom As String = ""
        ' The domain is set only when present; otherwise the control keeps whatever domain it
        ' already has.
        If objDic.TryGetValue("domain", dom) Then
            rdp.Domain = dom
        End If


        'RDP settings
        rdp.AdvancedSettings9.EnableAutoReconnect = True
        rdp.AdvancedSettings9.EnableCredSspSupport = True
        rdp.AdvancedSettings9.EnableWindowsKey = -1

        rdp.AdvancedSettings9.AudioCaptureRedirectionMode = True
        rdp.AdvancedSettings9.AudioRedirectionMode = 0

        rdp.AdvancedSettings9.BandwidthDetection = True
        rdp.AdvancedSettings9.CachePersistenceActive = -1
        rdp.AdvancedSettings9.Compress = -1
        rdp.AdvancedSettings9.DisplayConnectionBar = False
        rdp.AdvancedSettings9.GrabFocusOnConnect = True

        rdp.AdvancedSettings9.keepAliveInterval = 30

        rdp.AdvancedSettings9.NegotiateSecurityLayer = True

        rdp.AdvancedSettings9.RedirectClipboard = True
        rdp.AdvancedSettings9.RedirectDevices = True
        rdp.AdvancedSettings9.RedirectDrives = True
        rdp.AdvancedSettings9.RedirectPorts = True
        rdp.AdvancedSettings9.RedirectPOSDevices = True
        rdp.AdvancedSettings9.RedirectPrinters = True
        rdp.AdvancedSettings9.RedirectSmartCards = True


        rdp.AdvancedSettings9.RedirectDirectX = True

        rdp.AdvancedSettings9.VideoPlaybackMode = 1

        ' The control stays hidden here. Full screen is switched on only in rdp_OnConnected.
        rdp.Visible = False
        ' Camera redirection is reached through the non-scriptable interface. Rescan refreshes the
        ' device list so Count reflects the cameras attached now, and each is then marked
        ' redirected. With no cameras, the loop body never runs.
        Dim scriptable As MSTSCLib.IMsRdpClientNonScriptable7 = rdp.GetOcx()
        scriptable.CameraRedirConfigCollection.Rescan()
        For i As Integer = 0 To scriptable.CameraRedirConfigCollection.Count - 1
            scriptable.CameraRedirConfigCollection.ByIndex(i).Redirected = True
        Next
        ' Connect returns before the session is up. Progress and failure are reported through
        ' rdp_OnConnecting, rdp_OnConnected and rdp_OnDisconnected.
        rdp.Connect()

    End Function

    ''' <summary>
    ''' The key string is padded with NUL characters to 32 characters and then UTF-8 encoded. For
    ''' example, "abc" becomes 3 letters plus 29 NULs, which is 32 bytes for AES-256. Non-ASCII or
    ''' longer keys give other byte lengths, which the Key setter rejects. The IV string must encode
    ''' to exactly 16 bytes.
    ''' </summary>
    Public Function DecryptAES256(cipherText As String, key As String, iv As String) As String

        Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(key.PadRight(32, Chr(0)))
        Dim ivBytes As Byte() = Encoding.UTF8.GetBytes(iv)
        Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

        Using aesAlg As Aes = Aes.Create()
            aesAlg.KeySize = 256
            aesAlg.Key = keyBytes
            aesAlg.IV = ivBytes
            aesAlg.Mode = CipherMode.CBC
            aesAlg.Padding = PaddingMode.PKCS7

            Using ms As MemoryStream = New MemoryStream()
                ' Closing the CryptoStream flushes the final block and checks the PKCS7 padding. A
                ' wrong key or IV usually throws a CryptographicException at this point.
                Using cs As CryptoStream = New CryptoStream(ms, aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV), CryptoStreamMode.Write)
                    cs.Write(cipherTextBytes, 0, cipherTextBytes.Length)
                    cs.Close()
                End Using
                ' ToArray still works after the CryptoStream has closed the MemoryStream.
                Return Encoding.UTF8.GetString(ms.ToArray())
            End Using
        End Using

    End Function


    ''' <summary>
    ''' Mirrors DecryptAES256 with the same key and IV derivation. Because the IV is fixed, the same
    ''' input always produces the same Base64 output.
    ''' </summary>
    Public Function EncryptAES256(plainText As String, key As String, iv As String) As String
        Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(key.PadRight(32, Chr(0)))
        Dim ivBytes As Byte() = Encoding.UTF8.GetBytes(iv)

        Using aesAlg As Aes = Aes.Create()
            aesAlg.KeySize = 256
            aesAlg.Key = keyBytes
            aesAlg.IV = ivBytes
            aesAlg.Mode = CipherMode.CBC
            aesAlg.Padding = PaddingMode.PKCS7

            Using ms As MemoryStream = New MemoryStream()
                Using cs As CryptoStream = New CryptoStream(ms, aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV), CryptoStreamMode.Write)
                    Dim plainBytes = Encoding.UTF8.GetBytes(plainText)
                    cs.Write(plainBytes, 0, plainBytes.Length)
                    cs.Close()
                End Using
                Return Convert.ToBase64String(ms.ToArray())
            End Using
        End Using
    End Function

    Private Sub rdp_OnLogonError(sender As Object, e As AxMSTSCLib.IMsTscAxEvents_OnLogonErrorEvent) Handles rdp.OnLogonError

    End Sub

    Private Sub rdp_OnFatalError(sender As Object, e As AxMSTSCLib.IMsTscAxEvents_OnFatalErrorEvent) Handles rdp.OnFatalError
        ' The error code is shown raw, without going through getRDPErrorCode.
        MsgBox("Fatal error: " & e.errorCode)
    End Sub

    ''' <summary>
    ''' Any disconnect ends the program, including one before the session is established. The
    ''' loading form is closed, the reason is shown by getRDPErrorCode, and then Application.Exit
    ''' and End terminate the process.
    ''' </summary>
    Private Sub rdp_OnDisconnected(sender As Object, e As AxMSTSCLib.IMsTscAxEvents_OnDisconnectedEvent) Handles rdp.OnDisconnected
        frmLoading.Close()
        Call getRDPErrorCode(e.discReason)
        Application.Exit()
        End
    End Sub
    ''' <summary>
    ''' The steps run in order: update the titles, show the connection bar owned by this form,
    ''' switch to full screen, then swap the loading form for frmSeamless. The DoEvents and Refresh
    ''' calls between steps keep frmInit painted.
    ''' </summary>
    Private Sub rdp_OnConnected(sender As Object, e As EventArgs) Handles rdp.OnConnected
        Me.Text = "Conectado."


        frmSeamless.Text = "GaleónVDI: " & rdp.Server
        Application.DoEvents()
        frmInit.Refresh()

        frmConnectionBar.Show(Me)
        Application.DoEvents()
        frmInit.Refresh()

        rdp.SecuredSettings2.FullScreen = True
        Application.DoEvents()
        frmInit.Refresh()

        frmLoading.Close()
        frmSeamless.Show()


    End Sub

    Private Sub rdp_OnConnecting(sender As Object, e As EventArgs) Handles rdp.OnConnecting
        Me.Text = "Conectando..."


    End Sub
    ''' <summary>
    ''' Maps a disconnect reason to a message and shows it. Codes 1 and 2 return False before any
    ''' message box, so local or user-initiated disconnects close silently. Any unlisted code, such
    ''' as 9999, becomes "Error en la conexión a GaleónVDI: code 9999".
    ''' </summary>
    Public Function getRDPErrorCode(code As Object) As Object
        Dim errorString As String = ""
        ' The code arrives as Object, so Select Case compares it against the Integer case values.
        Select Case code
            Case 0
                errorString = "Se cerró la conexión con el servidor GaleónVDI. (0)"
            Case 1
                errorString = "Local disconnection."
                Return False

            Case 2
                errorString = "Conexión cerrada desde el servidor por el usuario. (2)"
                Return False

            Case 3
                errorString = "Conexión cerrada desde el servidor. (3)"

            Case 260
                errorString = "Hay un problema de resolución de nombres en esta máquina o no se puede encontrar el servidor GaleónVDI (260)"
            Case 262
                errorString = "Out of memory. (262)"
            Case 264
                errorString = "Hay un problema de conexión, puede deberse a un problema de red local de este equipo o que el servidor no está aceptanco conexiones. (264)"
            Case 516
                errorString = "No se pudo conectar con el servidor, puede deberse a un problema de red o que el servidor no está escuchando conexiones en este momento. (516)"
            Case 518
                errorString = "Out of memory. (518)"
            Case 520
                errorString = "Hay un problema de resolución de nombres en esta máquina o no se puede encontrar el servidor GaleónVDI (520)"
            Case 772
                errorString = "Winsock send call failure. (772)"
            Case 774
                errorString = "Out of memory. (774)"
            Case 776
                errorString = "Hay un problema con la IP del servidor GaleónVDI. (776)"
            Case 1028
                errorString = "Winsock recv call failure."
            Case 1030
                errorString = "Invalid security data. (1030)"
            Case 1032
                errorString = "Ocurrió un error en la conexión con el servidor. -internal error-(1032)"
            Case 1286
                errorString = "La opción de encripción de datos configurada no es valida para el servidor GaleónVDI. (1286)"
            Case 1288
                errorString = "Hay un problema de resolución de nombres en esta máquina o no se puede encontrar el servidor GaleónVDI. (1288)"
            Case 1540
                errorString = "Hay un problema de resolución de nombres en esta máquina o no se puede encontrar el servidor GaleónVDI. (1540)"
            Case 1542
                errorString = "Una configuración de seguridad impide la conexión con el servidor GaleónVDI (1542)"
            Case 1544
                errorString = "Ocurrió un error en la conexión con el servidor. -Internal timer error-. (1544)"
            Case 1796
                errorString = "Timeout occurred."
            Case 1798
                errorString = "Failed to unpack server certificate."
            Case 2052
                errorString = "Hay un problema con la IP del servidor GaleónVDI. (2052)"
            Case 2056
                errorString = "Internal security error."
            Case 2308
                errorString = "Socket closed."
            Case 2310
                errorString = "Internal security error."
            Case 2312
                errorString = "Licensing timeout."
            Case 2566
                errorString = "Internal security error."
            Case 2822
                errorString = "Encryption error."
            Case 2825
                errorString = "El servidor GaleónVDI requiere NLA para la conexión y no se puede cumplir con el requisito desde este cliente. (2825)"
            Case 3078
                errorString = "Decryption error."
            Case Else
                errorString = String.Format("Error en la conexión a GaleónVDI: code {0}", code)
        End Select
        MsgBox(errorString, MsgBoxStyle.Information)
        Return errorString

    End Function

    Private Sub txtLogin_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLogin.KeyDown
        ' Enter moves from the login box to the password box instead of submitting.
        If e.KeyCode = Keys.Enter Then txtPass.Focus()
    End Sub

    Private Sub txtPass_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPass.KeyDown
        ' Enter in the password box runs the same path as clicking the button, passing its
        ' KeyEventArgs as the EventArgs.
        If e.KeyCode = Keys.Enter Then Call btnConectar_Click(sender, e)
    End Sub

    Private Sub btnConectar_Click(sender As Object, e As EventArgs) Handles btnConectar.Click
        ' The remember choice is applied before connecting. Checked saves both fields encrypted,
        ' creating the subkey if needed, and unchecked deletes the subkey.
        If chkRecordar.Checked Then
            If regkey Is Nothing Then
                regkey = Registry.CurrentUser.CreateSubKey("Software\JALVIRO\GaleónVDI Workspace")
            End If
            regkey.SetValue("user", EncryptAES256(txtLogin.Text, key, iv))
            regkey.SetValue("pass", EncryptAES256(txtPass.Text, key, iv))
        Else
            ' DeleteSubKey throws when the subkey is absent; that case is ignored.
            Try
                Registry.CurrentUser.DeleteSubKey("Software\JALVIRO\GaleónVDI Workspace")
            Catch ex As Exception
            End Try
        End If


        ' The Boolean result of Conectar is discarded; failures have already been shown to the
        ' user inside it.
        Call Conectar()
    End Sub

    Private Sub frmConnect_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this form ends the whole application. End then stops the process immediately,
        ' even if other forms are open.
        Application.Exit()
        Try
            End
        Catch ex As Exception
        End Try

    End Sub

    Private Sub chkRecordar_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecordar.CheckedChanged
        ' Unchecking removes the stored credentials and clears the cached key, so a later save
        ' goes through CreateSubKey again.
        If chkRecordar.Checked = False Then
            Try
                Registry.CurrentUser.DeleteSubKey("Software\JALVIRO\GaleónVDI Workspace")
                regkey = Nothing
            Catch ex As Exception
            End Try

        End If

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        ' Opens the fixed page with the system's default handler.
        Process.Start("https://www.vendor.example")

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        ' WinMTR.exe is expected next to this executable, and the SupportHost setting is passed to
        ' it as its only argument.
        Dim applicationDir As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Process.Start(applicationDir & "\WinMTR.exe", My.Settings.SupportHost)

    End Sub

    Private Sub frmConnect_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus is requested once the form is first displayed.
        Me.Focus()

    End Sub
End Class
