Imports JalnoVan.My
Imports Microsoft.Win32

Public Class SignInTests
    <Fact>
    Sub SignInConnectsTheUsersDesktop()
        Ui.Run(Sub()
                   Assert.Empty(StandIns.SignIn("ana", "no-se-usa"))
                   Dim frm = MyProject.Forms.frmConnect
                   Assert.Equal("127.0.0.1", frm.rdp.Server)
                   Assert.Equal(33890, frm.rdp.AdvancedSettings9.RDPPort)
                   Assert.Equal("ana.perez", frm.rdp.UserName)
                   Assert.Equal("Escritorio-1", frm.rdp.AdvancedSettings9.ClearTextPassword)
                   Assert.Equal("OFICINA", frm.rdp.Domain)
                   ' A successful sign-in leaves the bar naming the server, the seamless window
                   ' shown and the control in full screen.
                   Assert.Contains("127.0.0.1", MyProject.Forms.frmConnectionBar.lblInfo.Text)
                   Assert.True(MyProject.Forms.frmSeamless.Visible)
                   Assert.True(frm.rdp.FullScreen)

                   ' A user whose answer has no password signs in with the one typed.
                   Assert.Empty(StandIns.SignIn("luis", "clave-de-luis"))
                   Assert.Equal("localhost", frm.rdp.Server)
                   Assert.Equal("luis.gomez", frm.rdp.UserName)
                   Assert.Equal("clave-de-luis", frm.rdp.AdvancedSettings9.ClearTextPassword)
               End Sub)
    End Sub

    <Fact>
    Sub SignInNeedsBothFieldsAndAKnownUser()
        Ui.Run(Sub()
                   ' An empty password is refused with one message, and an unknown login shows the
                   ' server's error text inside its single message.
                   Assert.Equal({"Debe proporcionar todos los datos."}, StandIns.SignIn("ana", ""))
                   Dim texts = StandIns.SignIn("nadie", "clave")
                   Assert.Single(texts)
                   Assert.Contains("error: el usuario nadie no existe", texts(0))
               End Sub)
    End Sub

    <Fact>
    Sub AnswerThatDoesNotDecryptGivesTheSignInBack()
        Ui.Run(Sub()
                   Dim apiUrl = MySettings.Default.ApiUrl
                   MySettings.Default("ApiUrl") = "http://127.0.0.1:18081/"
                   StandIns.AnswerOnce(MySettings.Default.ApiUrl, "")
                   Dim texts As List(Of String)
                   Try
                       texts = StandIns.SignIn("ana", "x")
                   Finally
                       MySettings.Default("ApiUrl") = apiUrl
                   End Try
                   Assert.Single(texts)
                   ' A failed decryption is reported once, and frmConnect comes back while the
                   ' loading form is gone.
                   Assert.StartsWith("Los datos ingresados no son correctos", texts(0))
                   Assert.True(MyProject.Forms.frmConnect.Visible)
                   Assert.False(MyProject.Forms.frmLoading.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub RememberedCredentialsAreStoredEncryptedRestoredAndForgotten()
        ' Started here because this test clicks the button itself instead of going through
        ' StandIns.SignIn.
        StandIns.StartServer()
        Ui.Run(Sub()
                   Dim frm = MyProject.Forms.frmConnect
                   frm.Show()
                   frm.txtLogin.Text = "nadie"
                   frm.txtPass.Text = "clave-secreta"
                   frm.chkRecordar.Checked = True
                   ' The unknown login fails, yet with Recordar checked the credentials are still
                   ' written to the registry, and neither stored value holds the typed text.
                   Ui.MessagesOf(Sub() frm.btnConectar.PerformClick())
                   Dim stored = Registry.CurrentUser.OpenSubKey("Software\JALVIRO\GaleónVDI Workspace")
                   Assert.DoesNotContain("clave-secreta", CStr(stored.GetValue("pass")))
                   Assert.DoesNotContain("nadie", CStr(stored.GetValue("user")))

                   ' A new instance, not the default one, so its Show must load the remembered
                   ' values from the registry; unchecking Recordar then removes the whole key.
                   Dim restored As New frmConnect
                   restored.Show()
                   Assert.Equal("nadie", restored.txtLogin.Text)
                   Assert.Equal("clave-secreta", restored.txtPass.Text)
                   Assert.True(restored.chkRecordar.Checked)
                   restored.chkRecordar.Checked = False
                   Assert.Null(Registry.CurrentUser.OpenSubKey("Software\JALVIRO\GaleónVDI Workspace"))
                   restored.Hide()
               End Sub)
    End Sub
End Class
