<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditLogin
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblAlias = New System.Windows.Forms.Label()
        Me.txtAlias = New System.Windows.Forms.TextBox()
        Me.lblEMail = New System.Windows.Forms.Label()
        Me.txtEMail = New System.Windows.Forms.TextBox()
        Me.chkBoxBlockAccount = New System.Windows.Forms.CheckBox()
        Me.chkRingIncomingCall = New System.Windows.Forms.CheckBox()
        Me.chkNationalCalls = New System.Windows.Forms.CheckBox()
        Me.chkInternxtNationalCalls = New System.Windows.Forms.CheckBox()
        Me.chkDivAlways = New System.Windows.Forms.CheckBox()
        Me.txtDivAlwaysNb = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblLogin)
        Me.GroupBox1.Controls.Add(Me.txtLogin)
        Me.GroupBox1.Controls.Add(Me.lblPassword)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.lblAlias)
        Me.GroupBox1.Controls.Add(Me.txtAlias)
        Me.GroupBox1.Controls.Add(Me.lblEMail)
        Me.GroupBox1.Controls.Add(Me.txtEMail)
        Me.GroupBox1.Controls.Add(Me.chkBoxBlockAccount)
        Me.GroupBox1.Controls.Add(Me.chkRingIncomingCall)
        Me.GroupBox1.Controls.Add(Me.chkNationalCalls)
        Me.GroupBox1.Controls.Add(Me.chkInternxtNationalCalls)
        Me.GroupBox1.Controls.Add(Me.chkDivAlways)
        Me.GroupBox1.Controls.Add(Me.txtDivAlwaysNb)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(830, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Extension"
        '
        'lblLogin
        '
        Me.lblLogin.AutoSize = True
        Me.lblLogin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogin.ForeColor = System.Drawing.Color.White
        Me.lblLogin.Location = New System.Drawing.Point(24, 42)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(120, 13)
        Me.lblLogin.TabIndex = 130
        Me.lblLogin.Text = "Extension:"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(197, 37)
        Me.txtLogin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLogin.MaxLength = 20
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(100, 22)
        Me.txtLogin.TabIndex = 0
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.White
        Me.lblPassword.Location = New System.Drawing.Point(24, 73)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(120, 13)
        Me.lblPassword.TabIndex = 131
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(197, 68)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.MaxLength = 30
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(145, 22)
        Me.txtPassword.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Location = New System.Drawing.Point(24, 104)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(120, 13)
        Me.lblName.TabIndex = 132
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(197, 99)
        Me.txtName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtName.MaxLength = 30
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(200, 22)
        Me.txtName.TabIndex = 2
        '
        'lblAlias
        '
        Me.lblAlias.AutoSize = True
        Me.lblAlias.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlias.ForeColor = System.Drawing.Color.White
        Me.lblAlias.Location = New System.Drawing.Point(24, 135)
        Me.lblAlias.Name = "lblAlias"
        Me.lblAlias.Size = New System.Drawing.Size(120, 13)
        Me.lblAlias.TabIndex = 133
        Me.lblAlias.Text = "Alias:"
        '
        'txtAlias
        '
        Me.txtAlias.Location = New System.Drawing.Point(197, 130)
        Me.txtAlias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAlias.MaxLength = 4
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(61, 22)
        Me.txtAlias.TabIndex = 3
        '
        'lblEMail
        '
        Me.lblEMail.AutoSize = True
        Me.lblEMail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEMail.ForeColor = System.Drawing.Color.White
        Me.lblEMail.Location = New System.Drawing.Point(24, 166)
        Me.lblEMail.Name = "lblEMail"
        Me.lblEMail.Size = New System.Drawing.Size(120, 13)
        Me.lblEMail.TabIndex = 134
        Me.lblEMail.Text = "E-Mail:"
        '
        'txtEMail
        '
        Me.txtEMail.Location = New System.Drawing.Point(197, 161)
        Me.txtEMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEMail.MaxLength = 50
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(250, 22)
        Me.txtEMail.TabIndex = 4
        '
        'chkBoxBlockAccount
        '
        Me.chkBoxBlockAccount.AutoSize = True
        Me.chkBoxBlockAccount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoxBlockAccount.ForeColor = System.Drawing.Color.White
        Me.chkBoxBlockAccount.Location = New System.Drawing.Point(26, 210)
        Me.chkBoxBlockAccount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBoxBlockAccount.Name = "chkBoxBlockAccount"
        Me.chkBoxBlockAccount.Size = New System.Drawing.Size(160, 17)
        Me.chkBoxBlockAccount.TabIndex = 5
        Me.chkBoxBlockAccount.Text = "Block account"
        Me.chkBoxBlockAccount.UseVisualStyleBackColor = True
        '
        'chkRingIncomingCall
        '
        Me.chkRingIncomingCall.AutoSize = True
        Me.chkRingIncomingCall.Checked = True
        Me.chkRingIncomingCall.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRingIncomingCall.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRingIncomingCall.ForeColor = System.Drawing.Color.White
        Me.chkRingIncomingCall.Location = New System.Drawing.Point(26, 237)
        Me.chkRingIncomingCall.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRingIncomingCall.Name = "chkRingIncomingCall"
        Me.chkRingIncomingCall.Size = New System.Drawing.Size(160, 17)
        Me.chkRingIncomingCall.TabIndex = 6
        Me.chkRingIncomingCall.Text = "Ring on incoming calls"
        Me.chkRingIncomingCall.UseVisualStyleBackColor = True
        '
        'chkNationalCalls
        '
        Me.chkNationalCalls.AutoSize = True
        Me.chkNationalCalls.Checked = True
        Me.chkNationalCalls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNationalCalls.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNationalCalls.ForeColor = System.Drawing.Color.White
        Me.chkNationalCalls.Location = New System.Drawing.Point(26, 264)
        Me.chkNationalCalls.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNationalCalls.Name = "chkNationalCalls"
        Me.chkNationalCalls.Size = New System.Drawing.Size(160, 17)
        Me.chkNationalCalls.TabIndex = 7
        Me.chkNationalCalls.Text = "National calls"
        Me.chkNationalCalls.UseVisualStyleBackColor = True
        '
        'chkInternxtNationalCalls
        '
        Me.chkInternxtNationalCalls.AutoSize = True
        Me.chkInternxtNationalCalls.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInternxtNationalCalls.ForeColor = System.Drawing.Color.White
        Me.chkInternxtNationalCalls.Location = New System.Drawing.Point(26, 291)
        Me.chkInternxtNationalCalls.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkInternxtNationalCalls.Name = "chkInternxtNationalCalls"
        Me.chkInternxtNationalCalls.Size = New System.Drawing.Size(160, 17)
        Me.chkInternxtNationalCalls.TabIndex = 8
        Me.chkInternxtNationalCalls.Text = "International calls"
        Me.chkInternxtNationalCalls.UseVisualStyleBackColor = True
        '
        'chkDivAlways
        '
        Me.chkDivAlways.AutoSize = True
        Me.chkDivAlways.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDivAlways.ForeColor = System.Drawing.Color.White
        Me.chkDivAlways.Location = New System.Drawing.Point(26, 330)
        Me.chkDivAlways.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDivAlways.Name = "chkDivAlways"
        Me.chkDivAlways.Size = New System.Drawing.Size(160, 17)
        Me.chkDivAlways.TabIndex = 9
        Me.chkDivAlways.Text = "Divert always to:"
        Me.chkDivAlways.UseVisualStyleBackColor = True
        '
        'txtDivAlwaysNb
        '
        Me.txtDivAlwaysNb.Location = New System.Drawing.Point(197, 326)
        Me.txtDivAlwaysNb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDivAlwaysNb.MaxLength = 20
        Me.txtDivAlwaysNb.Name = "txtDivAlwaysNb"
        Me.txtDivAlwaysNb.Size = New System.Drawing.Size(145, 22)
        Me.txtDivAlwaysNb.TabIndex = 10
        '
        'cmdSave
        '
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(12, 5)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(40, 38)
        Me.cmdSave.TabIndex = 184
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(104, 5)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(40, 38)
        Me.cmdDelete.TabIndex = 183
        Me.cmdDelete.Text = "Del"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNew.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.Color.White
        Me.cmdNew.Location = New System.Drawing.Point(58, 5)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(40, 38)
        Me.cmdNew.TabIndex = 182
        Me.cmdNew.Text = "New"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'frmAddEditLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 512)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmAddEditLogin"
        Me.Text = "Extension"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents lblLogin As System.Windows.Forms.Label
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblAlias As System.Windows.Forms.Label
    Friend WithEvents txtAlias As System.Windows.Forms.TextBox
    Friend WithEvents lblEMail As System.Windows.Forms.Label
    Friend WithEvents txtEMail As System.Windows.Forms.TextBox
    Friend WithEvents chkBoxBlockAccount As System.Windows.Forms.CheckBox
    Friend WithEvents chkRingIncomingCall As System.Windows.Forms.CheckBox
    Friend WithEvents chkNationalCalls As System.Windows.Forms.CheckBox
    Friend WithEvents chkInternxtNationalCalls As System.Windows.Forms.CheckBox
    Friend WithEvents chkDivAlways As System.Windows.Forms.CheckBox
    Friend WithEvents txtDivAlwaysNb As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
