<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditLine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditLine))
        Me.grpLineDetail = New System.Windows.Forms.GroupBox()
        Me.lblConfCodecs = New System.Windows.Forms.Label()
        Me.lblCodecDisabled = New System.Windows.Forms.Label()
        Me.lblCodecEnabled = New System.Windows.Forms.Label()
        Me.BtnEnableCodec = New System.Windows.Forms.Button()
        Me.BtnDisableCodec = New System.Windows.Forms.Button()
        Me.ListBoxDisableCodec = New System.Windows.Forms.ListBox()
        Me.ListBoxEnableCodec = New System.Windows.Forms.ListBox()
        Me.picPassword = New System.Windows.Forms.PictureBox()
        Me.txtLineName = New System.Windows.Forms.TextBox()
        Me.txtTelNb = New System.Windows.Forms.TextBox()
        Me.lblOutgoingPhnoneNb = New System.Windows.Forms.Label()
        Me.txtLineID = New System.Windows.Forms.TextBox()
        Me.bezAktLineID = New System.Windows.Forms.Label()
        Me.lblLineName = New System.Windows.Forms.Label()
        Me.CheckBoxRegLine = New System.Windows.Forms.CheckBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.txtDomainRealm = New System.Windows.Forms.TextBox()
        Me.lblLineIP = New System.Windows.Forms.Label()
        Me.txtAuthUser = New System.Windows.Forms.TextBox()
        Me.lblAutUser = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpLineDetail.SuspendLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpLineDetail
        '
        Me.grpLineDetail.Controls.Add(Me.lblConfCodecs)
        Me.grpLineDetail.Controls.Add(Me.lblCodecDisabled)
        Me.grpLineDetail.Controls.Add(Me.lblCodecEnabled)
        Me.grpLineDetail.Controls.Add(Me.BtnEnableCodec)
        Me.grpLineDetail.Controls.Add(Me.BtnDisableCodec)
        Me.grpLineDetail.Controls.Add(Me.ListBoxDisableCodec)
        Me.grpLineDetail.Controls.Add(Me.ListBoxEnableCodec)
        Me.grpLineDetail.Controls.Add(Me.picPassword)
        Me.grpLineDetail.Controls.Add(Me.txtLineName)
        Me.grpLineDetail.Controls.Add(Me.txtTelNb)
        Me.grpLineDetail.Controls.Add(Me.lblOutgoingPhnoneNb)
        Me.grpLineDetail.Controls.Add(Me.txtLineID)
        Me.grpLineDetail.Controls.Add(Me.bezAktLineID)
        Me.grpLineDetail.Controls.Add(Me.lblLineName)
        Me.grpLineDetail.Controls.Add(Me.CheckBoxRegLine)
        Me.grpLineDetail.Controls.Add(Me.txtPassword)
        Me.grpLineDetail.Controls.Add(Me.lblPwd)
        Me.grpLineDetail.Controls.Add(Me.txtDomainRealm)
        Me.grpLineDetail.Controls.Add(Me.lblLineIP)
        Me.grpLineDetail.Controls.Add(Me.txtAuthUser)
        Me.grpLineDetail.Controls.Add(Me.lblAutUser)
        Me.grpLineDetail.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLineDetail.ForeColor = System.Drawing.Color.White
        Me.grpLineDetail.Location = New System.Drawing.Point(12, 53)
        Me.grpLineDetail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpLineDetail.Name = "grpLineDetail"
        Me.grpLineDetail.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpLineDetail.Size = New System.Drawing.Size(830, 450)
        Me.grpLineDetail.TabIndex = 2
        Me.grpLineDetail.TabStop = False
        Me.grpLineDetail.Text = "Detalles Linea"
        '
        'lblConfCodecs
        '
        Me.lblConfCodecs.AutoSize = True
        Me.lblConfCodecs.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfCodecs.ForeColor = System.Drawing.Color.White
        Me.lblConfCodecs.Location = New System.Drawing.Point(525, 45)
        Me.lblConfCodecs.Name = "lblConfCodecs"
        Me.lblConfCodecs.Size = New System.Drawing.Size(140, 13)
        Me.lblConfCodecs.TabIndex = 131
        Me.lblConfCodecs.Text = "Configuración Codec"
        '
        'lblCodecDisabled
        '
        Me.lblCodecDisabled.AutoSize = True
        Me.lblCodecDisabled.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodecDisabled.Location = New System.Drawing.Point(659, 73)
        Me.lblCodecDisabled.Name = "lblCodecDisabled"
        Me.lblCodecDisabled.Size = New System.Drawing.Size(139, 13)
        Me.lblCodecDisabled.TabIndex = 130
        Me.lblCodecDisabled.Text = "Deshabilitar codecs:"
        '
        'lblCodecEnabled
        '
        Me.lblCodecEnabled.AutoSize = True
        Me.lblCodecEnabled.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodecEnabled.Location = New System.Drawing.Point(422, 73)
        Me.lblCodecEnabled.Name = "lblCodecEnabled"
        Me.lblCodecEnabled.Size = New System.Drawing.Size(129, 13)
        Me.lblCodecEnabled.TabIndex = 129
        Me.lblCodecEnabled.Text = "Codecs habilitados"
        '
        'BtnEnableCodec
        '
        Me.BtnEnableCodec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnEnableCodec.Location = New System.Drawing.Point(588, 152)
        Me.BtnEnableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnEnableCodec.Name = "BtnEnableCodec"
        Me.BtnEnableCodec.Size = New System.Drawing.Size(50, 31)
        Me.BtnEnableCodec.TabIndex = 128
        Me.BtnEnableCodec.TabStop = False
        Me.BtnEnableCodec.Text = "<<"
        Me.BtnEnableCodec.UseVisualStyleBackColor = True
        '
        'BtnDisableCodec
        '
        Me.BtnDisableCodec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnDisableCodec.Location = New System.Drawing.Point(588, 109)
        Me.BtnDisableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnDisableCodec.Name = "BtnDisableCodec"
        Me.BtnDisableCodec.Size = New System.Drawing.Size(50, 31)
        Me.BtnDisableCodec.TabIndex = 127
        Me.BtnDisableCodec.TabStop = False
        Me.BtnDisableCodec.Text = ">>"
        Me.BtnDisableCodec.UseVisualStyleBackColor = True
        '
        'ListBoxDisableCodec
        '
        Me.ListBoxDisableCodec.ForeColor = System.Drawing.Color.Blue
        Me.ListBoxDisableCodec.FormattingEnabled = True
        Me.ListBoxDisableCodec.ItemHeight = 16
        Me.ListBoxDisableCodec.Location = New System.Drawing.Point(659, 93)
        Me.ListBoxDisableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBoxDisableCodec.Name = "ListBoxDisableCodec"
        Me.ListBoxDisableCodec.Size = New System.Drawing.Size(142, 100)
        Me.ListBoxDisableCodec.TabIndex = 126
        Me.ListBoxDisableCodec.TabStop = False
        '
        'ListBoxEnableCodec
        '
        Me.ListBoxEnableCodec.ForeColor = System.Drawing.Color.Blue
        Me.ListBoxEnableCodec.FormattingEnabled = True
        Me.ListBoxEnableCodec.ItemHeight = 16
        Me.ListBoxEnableCodec.Location = New System.Drawing.Point(422, 93)
        Me.ListBoxEnableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBoxEnableCodec.Name = "ListBoxEnableCodec"
        Me.ListBoxEnableCodec.Size = New System.Drawing.Size(142, 100)
        Me.ListBoxEnableCodec.TabIndex = 125
        Me.ListBoxEnableCodec.TabStop = False
        '
        'picPassword
        '
        Me.picPassword.Image = CType(resources.GetObject("picPassword.Image"), System.Drawing.Image)
        Me.picPassword.Location = New System.Drawing.Point(326, 205)
        Me.picPassword.Name = "picPassword"
        Me.picPassword.Size = New System.Drawing.Size(20, 19)
        Me.picPassword.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPassword.TabIndex = 124
        Me.picPassword.TabStop = False
        '
        'txtLineName
        '
        Me.txtLineName.Location = New System.Drawing.Point(164, 76)
        Me.txtLineName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLineName.MaxLength = 25
        Me.txtLineName.Name = "txtLineName"
        Me.txtLineName.Size = New System.Drawing.Size(145, 23)
        Me.txtLineName.TabIndex = 0
        '
        'txtTelNb
        '
        Me.txtTelNb.Location = New System.Drawing.Point(164, 107)
        Me.txtTelNb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTelNb.MaxLength = 25
        Me.txtTelNb.Name = "txtTelNb"
        Me.txtTelNb.Size = New System.Drawing.Size(145, 23)
        Me.txtTelNb.TabIndex = 1
        '
        'lblOutgoingPhnoneNb
        '
        Me.lblOutgoingPhnoneNb.AutoSize = True
        Me.lblOutgoingPhnoneNb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutgoingPhnoneNb.ForeColor = System.Drawing.Color.White
        Me.lblOutgoingPhnoneNb.Location = New System.Drawing.Point(21, 112)
        Me.lblOutgoingPhnoneNb.Name = "lblOutgoingPhnoneNb"
        Me.lblOutgoingPhnoneNb.Size = New System.Drawing.Size(79, 13)
        Me.lblOutgoingPhnoneNb.TabIndex = 66
        Me.lblOutgoingPhnoneNb.Text = "Nº Telefono:"
        '
        'txtLineID
        '
        Me.txtLineID.Enabled = False
        Me.txtLineID.Location = New System.Drawing.Point(164, 45)
        Me.txtLineID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLineID.MaxLength = 20
        Me.txtLineID.Name = "txtLineID"
        Me.txtLineID.ReadOnly = True
        Me.txtLineID.Size = New System.Drawing.Size(61, 23)
        Me.txtLineID.TabIndex = 63
        Me.txtLineID.TabStop = False
        '
        'bezAktLineID
        '
        Me.bezAktLineID.AutoSize = True
        Me.bezAktLineID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezAktLineID.ForeColor = System.Drawing.Color.White
        Me.bezAktLineID.Location = New System.Drawing.Point(20, 50)
        Me.bezAktLineID.Name = "bezAktLineID"
        Me.bezAktLineID.Size = New System.Drawing.Size(55, 13)
        Me.bezAktLineID.TabIndex = 65
        Me.bezAktLineID.Text = "ID Linea"
        '
        'lblLineName
        '
        Me.lblLineName.AutoSize = True
        Me.lblLineName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineName.ForeColor = System.Drawing.Color.White
        Me.lblLineName.Location = New System.Drawing.Point(21, 81)
        Me.lblLineName.Name = "lblLineName"
        Me.lblLineName.Size = New System.Drawing.Size(120, 13)
        Me.lblLineName.TabIndex = 64
        Me.lblLineName.Text = "Nombre de la línea:"
        '
        'CheckBoxRegLine
        '
        Me.CheckBoxRegLine.AutoSize = True
        Me.CheckBoxRegLine.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxRegLine.Checked = True
        Me.CheckBoxRegLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRegLine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxRegLine.ForeColor = System.Drawing.Color.White
        Me.CheckBoxRegLine.Location = New System.Drawing.Point(23, 303)
        Me.CheckBoxRegLine.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxRegLine.Name = "CheckBoxRegLine"
        Me.CheckBoxRegLine.Size = New System.Drawing.Size(122, 17)
        Me.CheckBoxRegLine.TabIndex = 5
        Me.CheckBoxRegLine.Text = "Registrarse línea"
        Me.CheckBoxRegLine.UseVisualStyleBackColor = True
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(164, 201)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(145, 23)
        Me.txtPassword.TabIndex = 3
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPwd.ForeColor = System.Drawing.Color.White
        Me.lblPwd.Location = New System.Drawing.Point(21, 206)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(73, 13)
        Me.lblPwd.TabIndex = 27
        Me.lblPwd.Text = "Contraseña"
        '
        'txtDomainRealm
        '
        Me.txtDomainRealm.Location = New System.Drawing.Point(164, 256)
        Me.txtDomainRealm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDomainRealm.MaxLength = 20
        Me.txtDomainRealm.Name = "txtDomainRealm"
        Me.txtDomainRealm.Size = New System.Drawing.Size(145, 23)
        Me.txtDomainRealm.TabIndex = 4
        '
        'lblLineIP
        '
        Me.lblLineIP.AutoSize = True
        Me.lblLineIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineIP.ForeColor = System.Drawing.Color.White
        Me.lblLineIP.Location = New System.Drawing.Point(21, 261)
        Me.lblLineIP.Name = "lblLineIP"
        Me.lblLineIP.Size = New System.Drawing.Size(97, 13)
        Me.lblLineIP.TabIndex = 31
        Me.lblLineIP.Text = "Domain/Realm:"
        '
        'txtAuthUser
        '
        Me.txtAuthUser.Location = New System.Drawing.Point(164, 170)
        Me.txtAuthUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthUser.MaxLength = 20
        Me.txtAuthUser.Name = "txtAuthUser"
        Me.txtAuthUser.Size = New System.Drawing.Size(145, 23)
        Me.txtAuthUser.TabIndex = 2
        '
        'lblAutUser
        '
        Me.lblAutUser.AutoSize = True
        Me.lblAutUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutUser.ForeColor = System.Drawing.Color.White
        Me.lblAutUser.Location = New System.Drawing.Point(21, 175)
        Me.lblAutUser.Name = "lblAutUser"
        Me.lblAutUser.Size = New System.Drawing.Size(119, 13)
        Me.lblAutUser.TabIndex = 25
        Me.lblAutUser.Text = "Usuario autorizado:"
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
        Me.cmdDelete.TabIndex = 176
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
        Me.cmdNew.TabIndex = 175
        Me.cmdNew.UseVisualStyleBackColor = True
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
        Me.cmdSave.TabIndex = 181
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmAddEditLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 518)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.grpLineDetail)
        Me.Name = "frmAddEditLine"
        Me.Text = "Add / Edi tLine"
        Me.grpLineDetail.ResumeLayout(False)
        Me.grpLineDetail.PerformLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpLineDetail As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxRegLine As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtDomainRealm As System.Windows.Forms.TextBox
    Friend WithEvents lblLineIP As System.Windows.Forms.Label
    Friend WithEvents txtAuthUser As System.Windows.Forms.TextBox
    Friend WithEvents lblAutUser As System.Windows.Forms.Label
    Friend WithEvents txtTelNb As System.Windows.Forms.TextBox
    Friend WithEvents lblOutgoingPhnoneNb As System.Windows.Forms.Label
    Friend WithEvents txtLineID As System.Windows.Forms.TextBox
    Friend WithEvents bezAktLineID As System.Windows.Forms.Label
    Friend WithEvents lblLineName As System.Windows.Forms.Label
    Friend WithEvents txtLineName As System.Windows.Forms.TextBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents picPassword As System.Windows.Forms.PictureBox
    Friend WithEvents lblCodecDisabled As System.Windows.Forms.Label
    Friend WithEvents lblCodecEnabled As System.Windows.Forms.Label
    Friend WithEvents BtnEnableCodec As System.Windows.Forms.Button
    Friend WithEvents BtnDisableCodec As System.Windows.Forms.Button
    Friend WithEvents ListBoxDisableCodec As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxEnableCodec As System.Windows.Forms.ListBox
    Friend WithEvents lblConfCodecs As System.Windows.Forms.Label
End Class
