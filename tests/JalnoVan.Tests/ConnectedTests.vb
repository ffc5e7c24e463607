Imports JalnoVan.My

Public Class ConnectedTests
    <Fact>
    Sub ConnectionBarHidesComesBackOnHoverAndToggles()
        Ui.Run(Sub()
                   ' Closing the bar first lets the sign-in show it afresh at its starting place:
                   ' top of the screen, centred (a 1920-wide screen and a 400-wide bar give Left
                   ' 960 - 200 = 760).
                   MyProject.Forms.frmConnectionBar.Close()
                   Assert.Empty(StandIns.SignIn("ana", "x"))
                   Dim rdp = MyProject.Forms.frmConnect.rdp
                   Dim bar = MyProject.Forms.frmConnectionBar
                   Dim screen = System.Windows.Forms.Screen.FromHandle(bar.Handle)
                   Assert.Equal(screen.Bounds.Top, bar.Top)
                   Assert.Equal(screen.Bounds.X + CInt(screen.Bounds.Width / 2) - CInt(bar.Width / 2), bar.Left)

                   Ui.Raise(bar, "OnMouseLeave")
                   ' 400 ms lets the hide timer run; the hidden bar then sits above the working
                   ' area with only its bottom 3 pixels showing, for the mouse to hover over.
                   Ui.Pump(400)
                   Assert.Equal(screen.WorkingArea.Top - bar.Height + 3, bar.Top)
                   Assert.Equal(3, bar.Top + bar.ClientSize.Height - screen.WorkingArea.Top)
                   Ui.Raise(bar, "OnMouseHover")
                   Assert.Equal(screen.WorkingArea.Top, bar.Top)
                   Assert.Equal("Minimizar", bar.btnWindowState.Text)

                   ' The button's text names its action: Minimizar leaves full screen and hides
                   ' the bar, and Mi Escritorio returns to full screen.
                   bar.btnWindowState.PerformClick()
                   Assert.False(rdp.FullScreen)
                   Assert.False(bar.Visible)
                   bar.Show()
                   bar.showBar()
                   Assert.Equal("Mi Escritorio", bar.btnWindowState.Text)
                   bar.btnWindowState.PerformClick()
                   Assert.True(rdp.FullScreen)
                   Assert.True(bar.Visible)
                   ' Brought back by the button, the bar stays 5 s whatever the mouse does.
                   bar.hideBar()
                   Assert.Equal(5000, bar.tmrHide.Interval)
                   Assert.True(bar.tmrHide.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub RestoringSeamlessFromTheTaskbarBringsTheDesktopBack()
        Ui.Run(Sub()
                   Assert.Empty(StandIns.SignIn("ana", "x"))
                   Dim rdp = MyProject.Forms.frmConnect.rdp
                   Dim bar = MyProject.Forms.frmConnectionBar
                   Dim seamless = MyProject.Forms.frmSeamless
                   rdp.FullScreen = False
                   bar.Visible = False
                   Const WM_QUERYOPEN = &H13
                   ' A zero answer to WM_QUERYOPEN refuses to restore the minimized window; the
                   ' seamless form refuses and puts the desktop back in full screen, with the bar
                   ' held for 5 s.
                   Assert.Equal(IntPtr.Zero, Ui.Send(seamless, WM_QUERYOPEN))
                   Assert.True(rdp.FullScreen)
                   Assert.True(bar.Visible)
                   Assert.True(bar.forceTime)
                   Assert.Equal(5000, bar.tmrHide.Interval)
                   Assert.True(bar.tmrHide.Enabled)

                   Const WM_CLOSE = &H10
                   ' Closing the seamless window is checked only to leave it hidden.
                   Ui.Send(seamless, WM_CLOSE)
                   Assert.False(seamless.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub DisconnectionReasonsGiveTheirMessages()
        Ui.Run(Sub()
                   Dim frm = MyProject.Forms.frmConnect
                   Dim answer As Object = Nothing
                   ' Reason 1, the local disconnection, shows nothing and returns False; other
                   ' reasons show their text once and return it, and an unknown code falls back to
                   ' a general message carrying the code.
                   Assert.Empty(Ui.MessagesOf(Sub() answer = frm.getRDPErrorCode(1)))
                   Assert.Equal(False, answer)
                   Dim texts = Ui.MessagesOf(Sub() answer = frm.getRDPErrorCode(516))
                   Assert.Equal({"No se pudo conectar con el servidor, puede deberse a un problema de red o que el servidor no está escuchando conexiones en este momento. (516)"}, texts)
                   Assert.Equal(texts(0), answer)
                   Assert.Equal({"Error en la conexión a GaleónVDI: code 9999"}, Ui.MessagesOf(Sub() frm.getRDPErrorCode(9999)))
               End Sub)
    End Sub
End Class
