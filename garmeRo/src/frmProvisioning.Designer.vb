<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProvisioning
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProvisioning))
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.grpTelefono = New System.Windows.Forms.GroupBox()
        Me.lblConfCodecs = New System.Windows.Forms.Label()
        Me.lblDisable = New System.Windows.Forms.Label()
        Me.lblEnable = New System.Windows.Forms.Label()
        Me.BtnEnableCodec = New System.Windows.Forms.Button()
        Me.BtnDisableCodec = New System.Windows.Forms.Button()
        Me.ListBoxDisableCodec = New System.Windows.Forms.ListBox()
        Me.ListBoxEnableCodec = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bezLanguageID = New System.Windows.Forms.Label()
        Me.lblTelLanguage = New System.Windows.Forms.Label()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.bezInternToneIndex = New System.Windows.Forms.Label()
        Me.bezExtToneIndex = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbInternRingTone = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbExtenRingTone = New System.Windows.Forms.ComboBox()
        Me.bezTelType = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTelIP = New System.Windows.Forms.TextBox()
        Me.rdbDHCP = New System.Windows.Forms.RadioButton()
        Me.rdbStaticIP = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbModell = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMAC = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.grpTelefono.SuspendLayout()
        Me.SuspendLayout()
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
        Me.cmdSave.TabIndex = 183
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.FlatAppearance.BorderSize = 0
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.Location = New System.Drawing.Point(58, 4)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 38)
        Me.cmdNew.TabIndex = 181
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'grpTelefono
        '
        Me.grpTelefono.BackColor = System.Drawing.Color.Transparent
        Me.grpTelefono.Controls.Add(Me.lblConfCodecs)
        Me.grpTelefono.Controls.Add(Me.lblDisable)
        Me.grpTelefono.Controls.Add(Me.lblEnable)
        Me.grpTelefono.Controls.Add(Me.BtnEnableCodec)
        Me.grpTelefono.Controls.Add(Me.BtnDisableCodec)
        Me.grpTelefono.Controls.Add(Me.ListBoxDisableCodec)
        Me.grpTelefono.Controls.Add(Me.ListBoxEnableCodec)
        Me.grpTelefono.Controls.Add(Me.Label1)
        Me.grpTelefono.Controls.Add(Me.bezLanguageID)
        Me.grpTelefono.Controls.Add(Me.lblTelLanguage)
        Me.grpTelefono.Controls.Add(Me.cmbLanguage)
        Me.grpTelefono.Controls.Add(Me.bezInternToneIndex)
        Me.grpTelefono.Controls.Add(Me.bezExtToneIndex)
        Me.grpTelefono.Controls.Add(Me.Label11)
        Me.grpTelefono.Controls.Add(Me.cmbInternRingTone)
        Me.grpTelefono.Controls.Add(Me.Label9)
        Me.grpTelefono.Controls.Add(Me.cmbExtenRingTone)
        Me.grpTelefono.Controls.Add(Me.bezTelType)
        Me.grpTelefono.Controls.Add(Me.Label8)
        Me.grpTelefono.Controls.Add(Me.txtTelIP)
        Me.grpTelefono.Controls.Add(Me.rdbDHCP)
        Me.grpTelefono.Controls.Add(Me.rdbStaticIP)
        Me.grpTelefono.Controls.Add(Me.Label7)
        Me.grpTelefono.Controls.Add(Me.cmbModell)
        Me.grpTelefono.Controls.Add(Me.Label6)
        Me.grpTelefono.Controls.Add(Me.txtMAC)
        Me.grpTelefono.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTelefono.ForeColor = System.Drawing.Color.White
        Me.grpTelefono.Location = New System.Drawing.Point(12, 53)
        Me.grpTelefono.Name = "grpTelefono"
        Me.grpTelefono.Size = New System.Drawing.Size(830, 450)
        Me.grpTelefono.TabIndex = 185
        Me.grpTelefono.TabStop = False
        Me.grpTelefono.Text = "Provisioning"
        '
        'lblConfCodecs
        '
        Me.lblConfCodecs.AutoSize = True
        Me.lblConfCodecs.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfCodecs.ForeColor = System.Drawing.Color.White
        Me.lblConfCodecs.Location = New System.Drawing.Point(145, 284)
        Me.lblConfCodecs.Name = "lblConfCodecs"
        Me.lblConfCodecs.Size = New System.Drawing.Size(140, 13)
        Me.lblConfCodecs.TabIndex = 122
        Me.lblConfCodecs.Text = "Configuración Codec"
        '
        'lblDisable
        '
        Me.lblDisable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisable.ForeColor = System.Drawing.Color.White
        Me.lblDisable.Location = New System.Drawing.Point(263, 302)
        Me.lblDisable.Name = "lblDisable"
        Me.lblDisable.Size = New System.Drawing.Size(122, 13)
        Me.lblDisable.TabIndex = 121
        Me.lblDisable.Text = "Deshabilitar"
        Me.lblDisable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEnable
        '
        Me.lblEnable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnable.ForeColor = System.Drawing.Color.White
        Me.lblEnable.Location = New System.Drawing.Point(57, 302)
        Me.lblEnable.Name = "lblEnable"
        Me.lblEnable.Size = New System.Drawing.Size(100, 13)
        Me.lblEnable.TabIndex = 120
        Me.lblEnable.Text = "Habilitar"
        Me.lblEnable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnEnableCodec
        '
        Me.BtnEnableCodec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnEnableCodec.Location = New System.Drawing.Point(188, 372)
        Me.BtnEnableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnEnableCodec.Name = "BtnEnableCodec"
        Me.BtnEnableCodec.Size = New System.Drawing.Size(66, 24)
        Me.BtnEnableCodec.TabIndex = 119
        Me.BtnEnableCodec.TabStop = False
        Me.BtnEnableCodec.Text = "<<"
        Me.BtnEnableCodec.UseVisualStyleBackColor = True
        '
        'BtnDisableCodec
        '
        Me.BtnDisableCodec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnDisableCodec.Location = New System.Drawing.Point(188, 329)
        Me.BtnDisableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnDisableCodec.Name = "BtnDisableCodec"
        Me.BtnDisableCodec.Size = New System.Drawing.Size(66, 24)
        Me.BtnDisableCodec.TabIndex = 118
        Me.BtnDisableCodec.TabStop = False
        Me.BtnDisableCodec.Text = ">>"
        Me.BtnDisableCodec.UseVisualStyleBackColor = True
        '
        'ListBoxDisableCodec
        '
        Me.ListBoxDisableCodec.FormattingEnabled = True
        Me.ListBoxDisableCodec.ItemHeight = 16
        Me.ListBoxDisableCodec.Location = New System.Drawing.Point(277, 322)
        Me.ListBoxDisableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBoxDisableCodec.Name = "ListBoxDisableCodec"
        Me.ListBoxDisableCodec.Size = New System.Drawing.Size(100, 84)
        Me.ListBoxDisableCodec.TabIndex = 117
        Me.ListBoxDisableCodec.TabStop = False
        '
        'ListBoxEnableCodec
        '
        Me.ListBoxEnableCodec.FormattingEnabled = True
        Me.ListBoxEnableCodec.ItemHeight = 16
        Me.ListBoxEnableCodec.Location = New System.Drawing.Point(57, 322)
        Me.ListBoxEnableCodec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBoxEnableCodec.Name = "ListBoxEnableCodec"
        Me.ListBoxEnableCodec.Size = New System.Drawing.Size(100, 84)
        Me.ListBoxEnableCodec.TabIndex = 116
        Me.ListBoxEnableCodec.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(401, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "00112233445566"
        Me.Label1.Visible = False
        '
        'bezLanguageID
        '
        Me.bezLanguageID.AutoSize = True
        Me.bezLanguageID.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezLanguageID.Location = New System.Drawing.Point(383, 216)
        Me.bezLanguageID.Name = "bezLanguageID"
        Me.bezLanguageID.Size = New System.Drawing.Size(21, 13)
        Me.bezLanguageID.TabIndex = 92
        Me.bezLanguageID.Text = "xx"
        Me.bezLanguageID.Visible = False
        '
        'lblTelLanguage
        '
        Me.lblTelLanguage.AutoSize = True
        Me.lblTelLanguage.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelLanguage.ForeColor = System.Drawing.Color.White
        Me.lblTelLanguage.Location = New System.Drawing.Point(19, 218)
        Me.lblTelLanguage.Name = "lblTelLanguage"
        Me.lblTelLanguage.Size = New System.Drawing.Size(118, 13)
        Me.lblTelLanguage.TabIndex = 91
        Me.lblTelLanguage.Text = "Idioma del telefono"
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(165, 213)
        Me.cmbLanguage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbLanguage.MaxLength = 20
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(211, 21)
        Me.cmbLanguage.TabIndex = 90
        '
        'bezInternToneIndex
        '
        Me.bezInternToneIndex.AutoSize = True
        Me.bezInternToneIndex.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezInternToneIndex.Location = New System.Drawing.Point(381, 187)
        Me.bezInternToneIndex.Name = "bezInternToneIndex"
        Me.bezInternToneIndex.Size = New System.Drawing.Size(21, 13)
        Me.bezInternToneIndex.TabIndex = 89
        Me.bezInternToneIndex.Text = "xx"
        Me.bezInternToneIndex.Visible = False
        '
        'bezExtToneIndex
        '
        Me.bezExtToneIndex.AutoSize = True
        Me.bezExtToneIndex.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezExtToneIndex.Location = New System.Drawing.Point(381, 160)
        Me.bezExtToneIndex.Name = "bezExtToneIndex"
        Me.bezExtToneIndex.Size = New System.Drawing.Size(21, 13)
        Me.bezExtToneIndex.TabIndex = 88
        Me.bezExtToneIndex.Text = "xx"
        Me.bezExtToneIndex.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(19, 189)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 13)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "Tono Llamada (int)"
        '
        'cmbInternRingTone
        '
        Me.cmbInternRingTone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInternRingTone.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInternRingTone.FormattingEnabled = True
        Me.cmbInternRingTone.Location = New System.Drawing.Point(165, 184)
        Me.cmbInternRingTone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbInternRingTone.MaxLength = 20
        Me.cmbInternRingTone.Name = "cmbInternRingTone"
        Me.cmbInternRingTone.Size = New System.Drawing.Size(211, 21)
        Me.cmbInternRingTone.TabIndex = 86
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(19, 162)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 13)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Tono Llamada (ext)"
        '
        'cmbExtenRingTone
        '
        Me.cmbExtenRingTone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExtenRingTone.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbExtenRingTone.FormattingEnabled = True
        Me.cmbExtenRingTone.Location = New System.Drawing.Point(165, 157)
        Me.cmbExtenRingTone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbExtenRingTone.MaxLength = 20
        Me.cmbExtenRingTone.Name = "cmbExtenRingTone"
        Me.cmbExtenRingTone.Size = New System.Drawing.Size(211, 21)
        Me.cmbExtenRingTone.TabIndex = 84
        '
        'bezTelType
        '
        Me.bezTelType.AutoSize = True
        Me.bezTelType.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezTelType.Location = New System.Drawing.Point(401, 78)
        Me.bezTelType.Name = "bezTelType"
        Me.bezTelType.Size = New System.Drawing.Size(23, 13)
        Me.bezTelType.TabIndex = 83
        Me.bezTelType.Text = "xx"
        Me.bezTelType.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(21, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 82
        Me.Label8.Text = "IP Address"
        '
        'txtTelIP
        '
        Me.txtTelIP.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTelIP.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelIP.Location = New System.Drawing.Point(167, 128)
        Me.txtTelIP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTelIP.MaxLength = 15
        Me.txtTelIP.Name = "txtTelIP"
        Me.txtTelIP.Size = New System.Drawing.Size(139, 20)
        Me.txtTelIP.TabIndex = 81
        '
        'rdbDHCP
        '
        Me.rdbDHCP.AutoSize = True
        Me.rdbDHCP.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbDHCP.ForeColor = System.Drawing.Color.White
        Me.rdbDHCP.Location = New System.Drawing.Point(262, 103)
        Me.rdbDHCP.Name = "rdbDHCP"
        Me.rdbDHCP.Size = New System.Drawing.Size(58, 17)
        Me.rdbDHCP.TabIndex = 80
        Me.rdbDHCP.TabStop = True
        Me.rdbDHCP.Text = "DHCP"
        Me.rdbDHCP.UseVisualStyleBackColor = True
        '
        'rdbStaticIP
        '
        Me.rdbStaticIP.AutoSize = True
        Me.rdbStaticIP.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbStaticIP.ForeColor = System.Drawing.Color.White
        Me.rdbStaticIP.Location = New System.Drawing.Point(165, 103)
        Me.rdbStaticIP.Name = "rdbStaticIP"
        Me.rdbStaticIP.Size = New System.Drawing.Size(73, 17)
        Me.rdbStaticIP.TabIndex = 79
        Me.rdbStaticIP.TabStop = True
        Me.rdbStaticIP.Text = "Static IP"
        Me.rdbStaticIP.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(18, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 78
        Me.Label7.Text = "Telefono"
        '
        'cmbModell
        '
        Me.cmbModell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModell.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModell.FormattingEnabled = True
        Me.cmbModell.Location = New System.Drawing.Point(165, 75)
        Me.cmbModell.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbModell.MaxLength = 20
        Me.cmbModell.Name = "cmbModell"
        Me.cmbModell.Size = New System.Drawing.Size(211, 21)
        Me.cmbModell.TabIndex = 77
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(21, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "MAC Address"
        '
        'txtMAC
        '
        Me.txtMAC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMAC.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMAC.Location = New System.Drawing.Point(167, 47)
        Me.txtMAC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMAC.MaxLength = 12
        Me.txtMAC.Name = "txtMAC"
        Me.txtMAC.Size = New System.Drawing.Size(211, 20)
        Me.txtMAC.TabIndex = 75
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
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
        Me.cmdDelete.TabIndex = 186
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'frmProvisioning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 592)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.grpTelefono)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdNew)
        Me.Name = "frmProvisioning"
        Me.Text = "Provisioning"
        Me.grpTelefono.ResumeLayout(False)
        Me.grpTelefono.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents grpTelefono As System.Windows.Forms.GroupBox
    Friend WithEvents bezLanguageID As System.Windows.Forms.Label
    Friend WithEvents lblTelLanguage As System.Windows.Forms.Label
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents bezInternToneIndex As System.Windows.Forms.Label
    Friend WithEvents bezExtToneIndex As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbInternRingTone As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbExtenRingTone As System.Windows.Forms.ComboBox
    Friend WithEvents bezTelType As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTelIP As System.Windows.Forms.TextBox
    Friend WithEvents rdbDHCP As System.Windows.Forms.RadioButton
    Friend WithEvents rdbStaticIP As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbModell As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMAC As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents lblConfCodecs As System.Windows.Forms.Label
    Friend WithEvents lblDisable As System.Windows.Forms.Label
    Friend WithEvents lblEnable As System.Windows.Forms.Label
    Friend WithEvents BtnEnableCodec As System.Windows.Forms.Button
    Friend WithEvents BtnDisableCodec As System.Windows.Forms.Button
    Friend WithEvents ListBoxDisableCodec As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxEnableCodec As System.Windows.Forms.ListBox
End Class
