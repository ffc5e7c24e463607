<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConnect
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnect))
    Me.btnConectar = New System.Windows.Forms.Button()
    Me.txtLogin = New System.Windows.Forms.TextBox()
    Me.txtPass = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.PictureBox2 = New System.Windows.Forms.PictureBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.chkRecordar = New System.Windows.Forms.CheckBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.AxMsRdpClient111 = New AxMSTSCLib.AxMsRdpClient11()
    Me.AxMsRdpClient11NotSafeForScripting1 = New AxMSTSCLib.AxMsRdpClient11NotSafeForScripting()
    Me.AxMsRdpClient10NotSafeForScripting1 = New AxMSTSCLib.AxMsRdpClient10NotSafeForScripting()
    Me.AxMsRdpClient101 = New AxMSTSCLib.AxMsRdpClient10()
    Me.AxMsRdpClient10NotSafeForScripting2 = New AxMSTSCLib.AxMsRdpClient10NotSafeForScripting()
    Me.AxMsRdpClient102 = New AxMSTSCLib.AxMsRdpClient10()
    Me.rdp = New AxMSTSCLib.AxMsRdpClient9NotSafeForScripting()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AxMsRdpClient111, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AxMsRdpClient11NotSafeForScripting1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AxMsRdpClient10NotSafeForScripting1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AxMsRdpClient101, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AxMsRdpClient10NotSafeForScripting2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AxMsRdpClient102, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rdp, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnConectar
    '
    Me.btnConectar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.btnConectar.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnConectar.ForeColor = System.Drawing.SystemColors.Control
    Me.btnConectar.Location = New System.Drawing.Point(244, 328)
    Me.btnConectar.Name = "btnConectar"
    Me.btnConectar.Size = New System.Drawing.Size(279, 42)
    Me.btnConectar.TabIndex = 2
    Me.btnConectar.Text = "Conectar"
    Me.btnConectar.UseVisualStyleBackColor = False
    '
    'txtLogin
    '
    Me.txtLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.txtLogin.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtLogin.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLogin.Location = New System.Drawing.Point(144, 103)
    Me.txtLogin.Name = "txtLogin"
    Me.txtLogin.Size = New System.Drawing.Size(467, 27)
    Me.txtLogin.TabIndex = 0
    Me.txtLogin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtPass
    '
    Me.txtPass.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtPass.Location = New System.Drawing.Point(140, 230)
    Me.txtPass.Name = "txtPass"
    Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(88)
    Me.txtPass.Size = New System.Drawing.Size(471, 28)
    Me.txtPass.TabIndex = 1
    Me.txtPass.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(145, 51)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(99, 29)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Usuario:"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(145, 177)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(134, 29)
    Me.Label2.TabIndex = 5
    Me.Label2.Text = "Contraseña:"
    '
    'PictureBox1
    '
    Me.PictureBox1.BackColor = System.Drawing.Color.White
    Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox1.Location = New System.Drawing.Point(127, 91)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(497, 51)
    Me.PictureBox1.TabIndex = 6
    Me.PictureBox1.TabStop = False
    '
    'PictureBox2
    '
    Me.PictureBox2.BackColor = System.Drawing.Color.White
    Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox2.Location = New System.Drawing.Point(126, 217)
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.Size = New System.Drawing.Size(498, 51)
    Me.PictureBox2.TabIndex = 7
    Me.PictureBox2.TabStop = False
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(493, 407)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(219, 14)
    Me.Label3.TabIndex = 8
    Me.Label3.Text = "JALVIRO GaleónVDI Workspace Versión 1.5"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.White
    Me.Label4.Location = New System.Drawing.Point(17, 404)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(148, 16)
    Me.Label4.TabIndex = 9
    Me.Label4.Text = "https://www.vendor.example"
    '
    'chkRecordar
    '
    Me.chkRecordar.AutoSize = True
    Me.chkRecordar.BackColor = System.Drawing.Color.Transparent
    Me.chkRecordar.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkRecordar.Location = New System.Drawing.Point(144, 275)
    Me.chkRecordar.Name = "chkRecordar"
    Me.chkRecordar.Size = New System.Drawing.Size(291, 27)
    Me.chkRecordar.TabIndex = 11
    Me.chkRecordar.Text = "Recordar credenciales de acceso."
    Me.chkRecordar.UseVisualStyleBackColor = False
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.White
    Me.Label5.Location = New System.Drawing.Point(12, 9)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(123, 16)
    Me.Label5.TabIndex = 12
    Me.Label5.Text = "Soporte - WinMTR"
    '
    'AxMsRdpClient111
    '
    Me.AxMsRdpClient111.Enabled = True
    Me.AxMsRdpClient111.Location = New System.Drawing.Point(0, 0)
    Me.AxMsRdpClient111.Name = "AxMsRdpClient111"
    Me.AxMsRdpClient111.TabIndex = 0
    '
    'AxMsRdpClient11NotSafeForScripting1
    '
    Me.AxMsRdpClient11NotSafeForScripting1.Enabled = True
    Me.AxMsRdpClient11NotSafeForScripting1.Location = New System.Drawing.Point(0, 0)
    Me.AxMsRdpClient11NotSafeForScripting1.Name = "AxMsRdpClient11NotSafeForScripting1"
    Me.AxMsRdpClient11NotSafeForScripting1.TabIndex = 0
    '
    'AxMsRdpClient10NotSafeForScripting1
    '
    Me.AxMsRdpClient10NotSafeForScripting1.Enabled = True
    Me.AxMsRdpClient10NotSafeForScripting1.Location = New System.Drawing.Point(0, 0)
    Me.AxMsRdpClient10NotSafeForScripting1.Name = "AxMsRdpClient10NotSafeForScripting1"
    Me.AxMsRdpClient10NotSafeForScripting1.TabIndex = 0
    '
    'AxMsRdpClient101
    '
    Me.AxMsRdpClient101.Enabled = True
    Me.AxMsRdpClient101.Location = New System.Drawing.Point(0, 0)
    Me.AxMsRdpClient101.Name = "AxMsRdpClient101"
    Me.AxMsRdpClient101.TabIndex = 0
    '
    'AxMsRdpClient10NotSafeForScripting2
    '
    Me.AxMsRdpClient10NotSafeForScripting2.Enabled = True
    Me.AxMsRdpClient10NotSafeForScripting2.Location = New System.Drawing.Point(0, 0)
    Me.AxMsRdpClient10NotSafeForScripting2.Name = "AxMsRdpClient10NotSafeForScripting2"
    Me.AxMsRdpClient10NotSafeForScripting2.TabIndex = 0
    '
    'AxMsRdpClient102
    '
    Me.AxMsRdpClient102.Enabled = True
    Me.AxMsRdpClient102.Location = New System.Drawing.Point(0, 0)
    Me.AxMsRdpClient102.Name = "AxMsRdpClient102"
    Me.AxMsRdpClient102.TabIndex = 0
    '
    'rdp
    '
    Me.rdp.Enabled = True
    Me.rdp.Location = New System.Drawing.Point(683, 362)
    Me.rdp.Name = "rdp"
    Me.rdp.OcxState = CType(resources.GetObject("rdp.OcxState"), System.Windows.Forms.AxHost.State)
    Me.rdp.Size = New System.Drawing.Size(192, 192)
    Me.rdp.TabIndex = 13
    '
    'frmConnect
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackgroundImage = Global.JalnoVan.My.Resources.Resources.screen
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(759, 426)
    Me.Controls.Add(Me.rdp)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.chkRecordar)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtPass)
    Me.Controls.Add(Me.txtLogin)
    Me.Controls.Add(Me.btnConectar)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.PictureBox2)
    Me.DoubleBuffered = True
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "frmConnect"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "JALVIRO GaleónVDI Workspace"
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.AxMsRdpClient111, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.AxMsRdpClient11NotSafeForScripting1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.AxMsRdpClient10NotSafeForScripting1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.AxMsRdpClient101, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.AxMsRdpClient10NotSafeForScripting2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.AxMsRdpClient102, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rdp, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout

End Sub

    Friend WithEvents btnConectar As Button
    Friend WithEvents txtLogin As TextBox
    Friend WithEvents txtPass As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents chkRecordar As CheckBox
    Friend WithEvents Label5 As Label
    Private WithEvents AxMsRdpClient111 As AxMSTSCLib.AxMsRdpClient11
    Private WithEvents AxMsRdpClient11NotSafeForScripting1 As AxMSTSCLib.AxMsRdpClient11NotSafeForScripting
    Private WithEvents AxMsRdpClient10NotSafeForScripting1 As AxMSTSCLib.AxMsRdpClient10NotSafeForScripting
    Private WithEvents AxMsRdpClient101 As AxMSTSCLib.AxMsRdpClient10
    Private WithEvents AxMsRdpClient10NotSafeForScripting2 As AxMSTSCLib.AxMsRdpClient10NotSafeForScripting
    Private WithEvents AxMsRdpClient102 As AxMSTSCLib.AxMsRdpClient10
    Friend WithEvents rdp As AxMSTSCLib.AxMsRdpClient9NotSafeForScripting
End Class
