<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditGateway
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditGateway))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblConfCodecs = New System.Windows.Forms.Label()
        Me.lblCodecDisabled = New System.Windows.Forms.Label()
        Me.lblCodecEnabled = New System.Windows.Forms.Label()
        Me.BtnEnableCodec = New System.Windows.Forms.Button()
        Me.BtnDisableCodec = New System.Windows.Forms.Button()
        Me.ListBoxDisableCodec = New System.Windows.Forms.ListBox()
        Me.ListBoxEnableCodec = New System.Windows.Forms.ListBox()
        Me.picPassword = New System.Windows.Forms.PictureBox()
        Me.txtGatewayName = New System.Windows.Forms.TextBox()
        Me.txtTelNb = New System.Windows.Forms.TextBox()
        Me.lblPhnoneNb = New System.Windows.Forms.Label()
        Me.txtGatewayID = New System.Windows.Forms.TextBox()
        Me.bezAktLineID = New System.Windows.Forms.Label()
        Me.lblGatewayName = New System.Windows.Forms.Label()
        Me.CheckBoxRegGateway = New System.Windows.Forms.CheckBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.txtGatewayIP = New System.Windows.Forms.TextBox()
        Me.lblGatwayIP = New System.Windows.Forms.Label()
        Me.txtAuthUser = New System.Windows.Forms.TextBox()
        Me.lblAutUser = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblConfCodecs)
        Me.GroupBox1.Controls.Add(Me.lblCodecDisabled)
        Me.GroupBox1.Controls.Add(Me.lblCodecEnabled)
        Me.GroupBox1.Controls.Add(Me.BtnEnableCodec)
        Me.GroupBox1.Controls.Add(Me.BtnDisableCodec)
        Me.GroupBox1.Controls.Add(Me.ListBoxDisableCodec)
        Me.GroupBox1.Controls.Add(Me.ListBoxEnableCodec)
        Me.GroupBox1.Controls.Add(Me.picPassword)
        Me.GroupBox1.Controls.Add(Me.txtGatewayName)
        Me.GroupBox1.Controls.Add(Me.txtTelNb)
        Me.GroupBox1.Controls.Add(Me.lblPhnoneNb)
        Me.GroupBox1.Controls.Add(Me.txtGatewayID)
        Me.GroupBox1.Controls.Add(Me.bezAktLineID)
        Me.GroupBox1.Controls.Add(Me.lblGatewayName)
        Me.GroupBox1.Controls.Add(Me.CheckBoxRegGateway)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.lblPwd)
        Me.GroupBox1.Controls.Add(Me.txtGatewayIP)
        Me.GroupBox1.Controls.Add(Me.lblGatwayIP)
        Me.GroupBox1.Controls.Add(Me.txtAuthUser)
        Me.GroupBox1.Controls.Add(Me.lblAutUser)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(830, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ATA / Gateway"
        '
        'lblConfCodecs
        '
        Me.lblConfCodecs.AutoSize = True
        Me.lblConfCodecs.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfCodecs.ForeColor = System.Drawing.Color.White
        Me.lblConfCodecs.Location = New System.Drawing.Point(558, 42)
        Me.lblConfCodecs.Name = "lblConfCodecs"
        Me.lblConfCodecs.Size = New System.Drawing.Size(140, 13)
        Me.lblConfCodecs.TabIndex = 147
        Me.lblConfCodecs.Text = "Configuración Codec"
        '
        'lblCodecDisabled
        '
        Me.lblCodecDisabled.AutoSize = True
        Me.lblCodecDisabled.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodecDisabled.Location = New System.Drawing.Point(637, 70)
        Me.lblCodecDisabled.Name = "lblCodecDisabled"
        Me.lblCodecDisabled.Size = New System.Drawing.Size(139, 13)
        Me.lblCodecDisabled.TabIndex = 146
        Me.lblCodecDisabled.Text = "Deshabilitar codecs:"
        Me.lblCodecDisabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCodecEnabled
        '
        Me.lblCodecEnabled.AutoSize = True
        Me.lblCodecEnabled.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodecEnabled.Location = New System.Drawing.Point(450, 70)
        Me.lblCodecEnabled.Name = "lblCodecEnabled"
        Me.lblCodecEnabled.Size = New System.Drawing.Size(129, 13)
        Me.lblCodecEnabled.TabIndex = 145
        Me.lblCodecEnabled.Text = "Codecs habilitados"
        Me.lblCodecEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnEnableCodec
        '
        Me.BtnEnableCodec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnEnableCodec.Location = New System.Drawing.Point(577, 149)
        Me.BtnEnableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnEnableCodec.Name = "BtnEnableCodec"
        Me.BtnEnableCodec.Size = New System.Drawing.Size(50, 31)
        Me.BtnEnableCodec.TabIndex = 144
        Me.BtnEnableCodec.TabStop = False
        Me.BtnEnableCodec.Text = "<<"
        Me.BtnEnableCodec.UseVisualStyleBackColor = True
        '
        'BtnDisableCodec
        '
        Me.BtnDisableCodec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnDisableCodec.Location = New System.Drawing.Point(577, 106)
        Me.BtnDisableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnDisableCodec.Name = "BtnDisableCodec"
        Me.BtnDisableCodec.Size = New System.Drawing.Size(50, 31)
        Me.BtnDisableCodec.TabIndex = 143
        Me.BtnDisableCodec.TabStop = False
        Me.BtnDisableCodec.Text = ">>"
        Me.BtnDisableCodec.UseVisualStyleBackColor = True
        '
        'ListBoxDisableCodec
        '
        Me.ListBoxDisableCodec.ForeColor = System.Drawing.Color.Blue
        Me.ListBoxDisableCodec.FormattingEnabled = True
        Me.ListBoxDisableCodec.ItemHeight = 16
        Me.ListBoxDisableCodec.Location = New System.Drawing.Point(647, 90)
        Me.ListBoxDisableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBoxDisableCodec.Name = "ListBoxDisableCodec"
        Me.ListBoxDisableCodec.Size = New System.Drawing.Size(113, 100)
        Me.ListBoxDisableCodec.TabIndex = 142
        Me.ListBoxDisableCodec.TabStop = False
        '
        'ListBoxEnableCodec
        '
        Me.ListBoxEnableCodec.ForeColor = System.Drawing.Color.Blue
        Me.ListBoxEnableCodec.FormattingEnabled = True
        Me.ListBoxEnableCodec.ItemHeight = 16
        Me.ListBoxEnableCodec.Location = New System.Drawing.Point(455, 90)
        Me.ListBoxEnableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBoxEnableCodec.Name = "ListBoxEnableCodec"
        Me.ListBoxEnableCodec.Size = New System.Drawing.Size(113, 100)
        Me.ListBoxEnableCodec.TabIndex = 141
        Me.ListBoxEnableCodec.TabStop = False
        '
        'picPassword
        '
        Me.picPassword.Image = CType(resources.GetObject("picPassword.Image"), System.Drawing.Image)
        Me.picPassword.Location = New System.Drawing.Point(359, 164)
        Me.picPassword.Name = "picPassword"
        Me.picPassword.Size = New System.Drawing.Size(20, 19)
        Me.picPassword.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPassword.TabIndex = 138
        Me.picPassword.TabStop = False
        '
        'txtGatewayName
        '
        Me.txtGatewayName.Location = New System.Drawing.Point(197, 68)
        Me.txtGatewayName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGatewayName.MaxLength = 20
        Me.txtGatewayName.Name = "txtGatewayName"
        Me.txtGatewayName.Size = New System.Drawing.Size(145, 22)
        Me.txtGatewayName.TabIndex = 1
        '
        'txtTelNb
        '
        Me.txtTelNb.Location = New System.Drawing.Point(197, 99)
        Me.txtTelNb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTelNb.MaxLength = 20
        Me.txtTelNb.Name = "txtTelNb"
        Me.txtTelNb.Size = New System.Drawing.Size(145, 22)
        Me.txtTelNb.TabIndex = 2
        '
        'lblPhnoneNb
        '
        Me.lblPhnoneNb.AutoSize = True
        Me.lblPhnoneNb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhnoneNb.ForeColor = System.Drawing.Color.White
        Me.lblPhnoneNb.Location = New System.Drawing.Point(24, 104)
        Me.lblPhnoneNb.Name = "lblPhnoneNb"
        Me.lblPhnoneNb.Size = New System.Drawing.Size(79, 13)
        Me.lblPhnoneNb.TabIndex = 137
        Me.lblPhnoneNb.Text = "Nº Telefono:"
        '
        'txtGatewayID
        '
        Me.txtGatewayID.Location = New System.Drawing.Point(197, 37)
        Me.txtGatewayID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGatewayID.MaxLength = 3
        Me.txtGatewayID.Name = "txtGatewayID"
        Me.txtGatewayID.Size = New System.Drawing.Size(61, 22)
        Me.txtGatewayID.TabIndex = 0
        Me.txtGatewayID.TabStop = False
        '
        'bezAktLineID
        '
        Me.bezAktLineID.AutoSize = True
        Me.bezAktLineID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezAktLineID.ForeColor = System.Drawing.Color.White
        Me.bezAktLineID.Location = New System.Drawing.Point(23, 42)
        Me.bezAktLineID.Name = "bezAktLineID"
        Me.bezAktLineID.Size = New System.Drawing.Size(116, 13)
        Me.bezAktLineID.TabIndex = 136
        Me.bezAktLineID.Text = "ID Gateway / ATA:"
        '
        'lblGatewayName
        '
        Me.lblGatewayName.AutoSize = True
        Me.lblGatewayName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGatewayName.ForeColor = System.Drawing.Color.White
        Me.lblGatewayName.Location = New System.Drawing.Point(24, 73)
        Me.lblGatewayName.Name = "lblGatewayName"
        Me.lblGatewayName.Size = New System.Drawing.Size(168, 13)
        Me.lblGatewayName.TabIndex = 135
        Me.lblGatewayName.Text = "Nombre del Gateway / ATA:"
        '
        'CheckBoxRegGateway
        '
        Me.CheckBoxRegGateway.AutoSize = True
        Me.CheckBoxRegGateway.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxRegGateway.Checked = True
        Me.CheckBoxRegGateway.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRegGateway.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxRegGateway.ForeColor = System.Drawing.Color.White
        Me.CheckBoxRegGateway.Location = New System.Drawing.Point(26, 237)
        Me.CheckBoxRegGateway.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxRegGateway.Name = "CheckBoxRegGateway"
        Me.CheckBoxRegGateway.Size = New System.Drawing.Size(145, 17)
        Me.CheckBoxRegGateway.TabIndex = 130
        Me.CheckBoxRegGateway.Text = "Registrarse Gateway"
        Me.CheckBoxRegGateway.UseVisualStyleBackColor = True
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(197, 160)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.MaxLength = 100
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(145, 22)
        Me.txtPassword.TabIndex = 4
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPwd.ForeColor = System.Drawing.Color.White
        Me.lblPwd.Location = New System.Drawing.Point(24, 165)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(78, 13)
        Me.lblPwd.TabIndex = 132
        Me.lblPwd.Text = "Contraseña:"
        '
        'txtGatewayIP
        '
        Me.txtGatewayIP.Location = New System.Drawing.Point(197, 190)
        Me.txtGatewayIP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGatewayIP.MaxLength = 100
        Me.txtGatewayIP.Name = "txtGatewayIP"
        Me.txtGatewayIP.Size = New System.Drawing.Size(145, 22)
        Me.txtGatewayIP.TabIndex = 5
        '
        'lblGatwayIP
        '
        Me.lblGatwayIP.AutoSize = True
        Me.lblGatwayIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGatwayIP.ForeColor = System.Drawing.Color.White
        Me.lblGatwayIP.Location = New System.Drawing.Point(24, 195)
        Me.lblGatwayIP.Name = "lblGatwayIP"
        Me.lblGatwayIP.Size = New System.Drawing.Size(159, 13)
        Me.lblGatwayIP.TabIndex = 133
        Me.lblGatwayIP.Text = "Gateway / ATA IP / FQDN:"
        '
        'txtAuthUser
        '
        Me.txtAuthUser.Location = New System.Drawing.Point(197, 129)
        Me.txtAuthUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthUser.MaxLength = 15
        Me.txtAuthUser.Name = "txtAuthUser"
        Me.txtAuthUser.Size = New System.Drawing.Size(145, 22)
        Me.txtAuthUser.TabIndex = 3
        '
        'lblAutUser
        '
        Me.lblAutUser.AutoSize = True
        Me.lblAutUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutUser.ForeColor = System.Drawing.Color.White
        Me.lblAutUser.Location = New System.Drawing.Point(24, 134)
        Me.lblAutUser.Name = "lblAutUser"
        Me.lblAutUser.Size = New System.Drawing.Size(119, 13)
        Me.lblAutUser.TabIndex = 131
        Me.lblAutUser.Text = "Usuario autorizado:"
        '
        'cmdSave
        '
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(12, 5)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(40, 38)
        Me.cmdSave.TabIndex = 184
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.FlatAppearance.BorderSize = 0
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(104, 5)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(40, 38)
        Me.cmdDelete.TabIndex = 183
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.FlatAppearance.BorderSize = 0
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.Location = New System.Drawing.Point(58, 5)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 38)
        Me.cmdNew.TabIndex = 182
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'frmAddEditGateway
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 512)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmAddEditGateway"
        Me.Text = "ATA / Gateway"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents picPassword As System.Windows.Forms.PictureBox
    Friend WithEvents txtGatewayName As System.Windows.Forms.TextBox
    Friend WithEvents txtTelNb As System.Windows.Forms.TextBox
    Friend WithEvents lblPhnoneNb As System.Windows.Forms.Label
    Friend WithEvents txtGatewayID As System.Windows.Forms.TextBox
    Friend WithEvents bezAktLineID As System.Windows.Forms.Label
    Friend WithEvents lblGatewayName As System.Windows.Forms.Label
    Friend WithEvents CheckBoxRegGateway As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtGatewayIP As System.Windows.Forms.TextBox
    Friend WithEvents lblGatwayIP As System.Windows.Forms.Label
    Friend WithEvents txtAuthUser As System.Windows.Forms.TextBox
    Friend WithEvents lblAutUser As System.Windows.Forms.Label
    Friend WithEvents lblConfCodecs As System.Windows.Forms.Label
    Friend WithEvents lblCodecDisabled As System.Windows.Forms.Label
    Friend WithEvents lblCodecEnabled As System.Windows.Forms.Label
    Friend WithEvents BtnEnableCodec As System.Windows.Forms.Button
    Friend WithEvents BtnDisableCodec As System.Windows.Forms.Button
    Friend WithEvents ListBoxDisableCodec As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxEnableCodec As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
