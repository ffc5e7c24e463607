' Stand-in for the VDI service that JalnoVan signs in to, which no machine here can reach: an
' HttpListener at the program's own ApiUrl setting that answers ?api&username=NAME from the
' users file, encrypted in two stages with the program's AesKey and AesIV settings, and a TCP
' listener on 127.0.0.1 that stands for the remote desktops (it only accepts connections). At
' the UpdateUrl setting it is the update server too: ?api&filesize=NAME answers the size of NAME
' in the updates folder, and download/NAME sends it.
' Start: VdiServer.exe PATH-TO-JalnoVan.exe.config [UPDATES-FOLDER]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization
Imports System.Xml.Linq

Public Module VdiServer
    Public Const DesktopPort As Integer = 33890

    Private settings As Dictionary(Of String, String)
    Private usersFile As String
    Private updates As String
    Private ReadOnly desktops As New List(Of TcpClient)

    Sub Main(args As String())
        Start(args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "users.txt"), If(args.Length > 1, args(1), "."))
        Console.WriteLine("VdiServer: API at {0}, desktop at 127.0.0.1:{1}", settings("ApiUrl"), DesktopPort)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Start(configFile As String, users As String, updatesFolder As String)
        settings = XDocument.Load(configFile).Descendants("setting").ToDictionary(Function(s) s.@name, Function(s) s.<value>.Value)
        usersFile = users
        updates = updatesFolder
        Dim api As New HttpListener
        For Each url In {settings("ApiUrl"), settings("UpdateUrl")}.Distinct()
            api.Prefixes.Add(url)
        Next
        api.Start()
        Dim desktop As New TcpListener(IPAddress.Loopback, DesktopPort)
        desktop.Start()
        Background(Sub()
                       Do
                           Answer(api.GetContext())
                       Loop
                   End Sub)
        Background(Sub()
                       Do
                           desktops.Add(desktop.AcceptTcpClient())
                       Loop
                   End Sub)
    End Sub

    Private Sub Background(work As ThreadStart)
        Dim t As New Thread(work)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim query = context.Request.QueryString
        Dim served = Path.Combine(updates, Path.GetFileName(If(query("filesize"), context.Request.Url.AbsolutePath)))
        Dim text As String = "error: peticion desconocida"
        If query("username") IsNot Nothing Then text = SignIn(query("username"))
        If query("filesize") IsNot Nothing Then text = If(File.Exists(served), New FileInfo(served).Length.ToString(), "error: no hay tal archivo")
        Dim body = Encoding.UTF8.GetBytes(text)
        If context.Request.Url.AbsolutePath.Contains("/download/") Then
            If File.Exists(served) Then body = File.ReadAllBytes(served) Else context.Response.StatusCode = 404
        End If
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    ' The desktop of a user of the file: its JSON (stage 2) encrypted with a fresh key, then
    ' stage 2, "|@|" and that key encrypted with the program's key (stage 1).
    Private Function SignIn(login As String) As String
        Dim fields = File.ReadAllLines(usersFile).Where(Function(l) Not l.StartsWith("#")).Select(Function(l) l.Split(","c)).FirstOrDefault(Function(f) f(0) = login)
        If fields Is Nothing Then Return "error: el usuario " & login & " no existe"
        Dim desktop As New Dictionary(Of String, String) From {{"garnorenServer", fields(1)}, {"port", fields(2)}, {"username", fields(3)}}
        If fields.Length > 4 Then desktop("password") = fields(4)
        If fields.Length > 5 Then desktop("domain") = fields(5)
        Dim freshKey = Convert.ToBase64String(RandomBytes(24))
        Dim stage2 = Encrypt(New JavaScriptSerializer().Serialize(desktop), freshKey)
        Return Encrypt(stage2 & "|@|" & freshKey, settings("AesKey"))
    End Function

    Private Function RandomBytes(count As Integer) As Byte()
        Dim bytes(count - 1) As Byte
        Using random = RandomNumberGenerator.Create()
            random.GetBytes(bytes)
        End Using
        Return bytes
    End Function

    ' AES-256-CBC with PKCS7 padding, the key padded with zeros to 32 bytes, as the program reads it.
    Private Function Encrypt(plain As String, key As String) As String
        Using aes = Global.System.Security.Cryptography.Aes.Create()
            Dim data = Encoding.UTF8.GetBytes(plain)
            Dim cipher = aes.CreateEncryptor(Encoding.UTF8.GetBytes(key.PadRight(32, Chr(0))), Encoding.UTF8.GetBytes(settings("AesIV"))).TransformFinalBlock(data, 0, data.Length)
            Return Convert.ToBase64String(cipher)
        End Using
    End Function
End Module
