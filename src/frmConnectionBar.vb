''' <summary>
''' Keeps a small bar at the top of the screen over the remote desktop session in frmConnect.rdp,
''' offering disconnect and a full-screen toggle. Mouse movement over the form or any of its
''' controls calls showBar, which pins the bar to the top of the working area. Leaving them calls
''' hideBar, which starts tmrHide; its tick slides the bar up until only a thin strip remains.
''' forceTime is set when full screen is entered, so hover events neither stop nor restart the
''' 5-second timer; the tick clears it.
''' </summary>
Public Class frmConnectionBar
    Public forceTime As Boolean = False
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        frmConnect.rdp.Disconnect()
    End Sub

    Private Sub frmConnectionBar_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Set inicial del top de la barra
        Me.Top = Screen.FromHandle(Me.Handle).Bounds.Top
        centrarFrm(Me, True)
        ' frmConnect.rdp must already have its Server set when this form loads, since the label
        ' reads it once here and never refreshes it.
        lblInfo.Text = "Conectado a tu escritorio" & vbNewLine & "Servidor GaleónVDI: " & frmConnect.rdp.Server
    End Sub

    Private Sub tmrHide_Tick(sender As Object, e As EventArgs) Handles tmrHide.Tick
        ' Acts only while the timer is enabled, and disables it first, so each hide runs once per
        ' hideBar or forced period.
        If tmrHide.Enabled Then
            tmrHide.Enabled = False
            forceTime = False
            ' Leaves 3 pixels showing so a hover can bring the bar back; with a working-area top
            ' of 0 and a height of 40, Top becomes -37.
            Me.Top = Screen.FromHandle(Me.Handle).WorkingArea.Top - Me.Height + 3
        End If
    End Sub

    Private Sub frmConnectionBar_MouseHover(sender As Object, e As EventArgs) Handles MyBase.MouseHover
        showBar()
    End Sub

    Private Sub frmConnectionBar_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
        hideBar()
    End Sub

    Private Sub Button1_MouseEnter(sender As Object, e As EventArgs) Handles Button1.MouseEnter

    End Sub

    Private Sub Button1_MouseLeave(sender As Object, e As EventArgs) Handles Button1.MouseLeave
        hideBar()
    End Sub
    Public Sub hideBar()
        If forceTime = False Then
            ' The 200 ms delay lets the pointer move from the form onto a child control, whose
            ' MouseMove calls showBar and cancels the hide before it fires.
            tmrHide.Interval = 200
            tmrHide.Enabled = True
        End If
    End Sub
    Public Sub showBar()
        If forceTime = False Then
            ' During the forced period the 5-second timer is left running, so hovering does not
            ' keep the bar down past it.
            tmrHide.Enabled = False
        End If
        Me.Top = Screen.FromHandle(Me.Handle).WorkingArea.Top

        ' The button caption names the action btnWindowState_Click will take in the current mode.
        If frmConnect.rdp.FullScreen Then
            btnWindowState.Text = "Minimizar"
        Else
            btnWindowState.Text = "Mi Escritorio"
        End If
    End Sub
    Private Sub Button1_MouseHover(sender As Object, e As EventArgs) Handles Button1.MouseHover

    End Sub

    Private Sub lblInfo_Click(sender As Object, e As EventArgs) Handles lblInfo.Click

    End Sub

    Private Sub lblInfo_MouseHover(sender As Object, e As EventArgs) Handles lblInfo.MouseHover

    End Sub

    Private Sub lblInfo_MouseLeave(sender As Object, e As EventArgs) Handles lblInfo.MouseLeave
        hideBar()
    End Sub

    Private Sub btnWindowState_Click(sender As Object, e As EventArgs) Handles btnWindowState.Click
        If frmConnect.rdp.FullScreen Then
            frmConnect.rdp.FullScreen = False
            Me.Visible = False
        Else
            ' Set before the timer starts, so hideBar and showBar leave this 5-second timer
            ' untouched until its tick clears the flag.
            forceTime = True
            frmConnect.rdp.FullScreen = True
            Me.Visible = True
            tmrHide.Interval = 5000
            tmrHide.Enabled = True
        End If
    End Sub

    Private Sub btnWindowState_MouseMove(sender As Object, e As MouseEventArgs) Handles btnWindowState.MouseMove
        showBar()
    End Sub

    Private Sub btnWindowState_MouseLeave(sender As Object, e As EventArgs) Handles btnWindowState.MouseLeave
        hideBar()
    End Sub

    Private Sub Button1_MouseMove(sender As Object, e As MouseEventArgs) Handles Button1.MouseMove
        showBar()
    End Sub

    Private Sub lblInfo_MouseMove(sender As Object, e As MouseEventArgs) Handles lblInfo.MouseMove
        showBar()
    End Sub
End Class
