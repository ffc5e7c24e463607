''' <summary>
''' Serves as a minimized taskbar window for the session: when Windows asks to restore it, it puts
''' frmConnect's rdp control into full screen, shows frmConnectionBar with a timed tmrHide, and
''' stays minimized.
''' </summary>
Public Class frmSeamless


    ''' <summary>
    ''' Windows sends WM_QUERYOPEN (0x13) to a minimized window when the user asks to restore it.
    ''' </summary>
    Private Const WM_QUERYOPEN As Integer = &H13

    Protected Overrides Sub WndProc(ByRef m As Message)

        If m.Msg = WM_QUERYOPEN Then
            frmConnect.rdp.FullScreen = True
            frmConnect.rdp.Focus()
            frmConnectionBar.Visible = True
            frmConnectionBar.showBar()
            frmConnectionBar.forceTime = True
            ' tmrHide is armed for 5000 ms, so it fires five seconds after the bar is shown.
            frmConnectionBar.tmrHide.Interval = 5000
            frmConnectionBar.tmrHide.Enabled = True
            ' Setting Minimized here keeps this form an icon while the full-screen session takes
            ' the display.
            WindowState = FormWindowState.Minimized


        Else
            ' Every message other than WM_QUERYOPEN gets the default form handling.
            MyBase.WndProc(m)
        End If
    End Sub


    Private Sub frmSeamless_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmSeamless_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

    End Sub

    Private Sub frmSeamless_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub frmSeamless_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin

    End Sub

    Private Sub frmSeamless_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmSeamless_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    Private Sub frmSeamless_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated

    End Sub

    Private Sub frmSeamless_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub


End Class
