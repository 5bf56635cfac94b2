<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDirectPBX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirectPBX))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.picPassword = New System.Windows.Forms.PictureBox
        Me.CheckBoxRegRemotePBX = New System.Windows.Forms.CheckBox
        Me.txtRemotePBX_ID = New System.Windows.Forms.TextBox
        Me.bezAktLineID = New System.Windows.Forms.Label
        Me.grdPBX_List = New System.Windows.Forms.DataGridView
        Me.lblActiveQueues = New System.Windows.Forms.Label
        Me.txtDomainRealm = New System.Windows.Forms.TextBox
        Me.lblLineIP = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPwd = New System.Windows.Forms.Label
        Me.txtAuthUser = New System.Windows.Forms.TextBox
        Me.lblAutUser = New System.Windows.Forms.Label
        Me.txtPbxName = New System.Windows.Forms.TextBox
        Me.lblLineName = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdNew = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdPBX_List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.picPassword)
        Me.GroupBox1.Controls.Add(Me.CheckBoxRegRemotePBX)
        Me.GroupBox1.Controls.Add(Me.txtRemotePBX_ID)
        Me.GroupBox1.Controls.Add(Me.bezAktLineID)
        Me.GroupBox1.Controls.Add(Me.grdPBX_List)
        Me.GroupBox1.Controls.Add(Me.lblActiveQueues)
        Me.GroupBox1.Controls.Add(Me.txtDomainRealm)
        Me.GroupBox1.Controls.Add(Me.lblLineIP)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.lblPwd)
        Me.GroupBox1.Controls.Add(Me.txtAuthUser)
        Me.GroupBox1.Controls.Add(Me.lblAutUser)
        Me.GroupBox1.Controls.Add(Me.txtPbxName)
        Me.GroupBox1.Controls.Add(Me.lblLineName)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(842, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Direct PBX"
        '
        'picPassword
        '
        Me.picPassword.Image = CType(resources.GetObject("picPassword.Image"), System.Drawing.Image)
        Me.picPassword.Location = New System.Drawing.Point(350, 142)
        Me.picPassword.Name = "picPassword"
        Me.picPassword.Size = New System.Drawing.Size(20, 19)
        Me.picPassword.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPassword.TabIndex = 141
        Me.picPassword.TabStop = False
        '
        'CheckBoxRegRemotePBX
        '
        Me.CheckBoxRegRemotePBX.AutoSize = True
        Me.CheckBoxRegRemotePBX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxRegRemotePBX.Checked = True
        Me.CheckBoxRegRemotePBX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRegRemotePBX.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxRegRemotePBX.ForeColor = System.Drawing.Color.White
        Me.CheckBoxRegRemotePBX.Location = New System.Drawing.Point(37, 220)
        Me.CheckBoxRegRemotePBX.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBoxRegRemotePBX.Name = "CheckBoxRegRemotePBX"
        Me.CheckBoxRegRemotePBX.Size = New System.Drawing.Size(145, 17)
        Me.CheckBoxRegRemotePBX.TabIndex = 140
        Me.CheckBoxRegRemotePBX.Text = "Registrarse Gateway"
        Me.CheckBoxRegRemotePBX.UseVisualStyleBackColor = True
        '
        'txtRemotePBX_ID
        '
        Me.txtRemotePBX_ID.Location = New System.Drawing.Point(198, 48)
        Me.txtRemotePBX_ID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRemotePBX_ID.MaxLength = 5
        Me.txtRemotePBX_ID.Name = "txtRemotePBX_ID"
        Me.txtRemotePBX_ID.Size = New System.Drawing.Size(61, 22)
        Me.txtRemotePBX_ID.TabIndex = 138
        Me.txtRemotePBX_ID.TabStop = False
        '
        'bezAktLineID
        '
        Me.bezAktLineID.AutoSize = True
        Me.bezAktLineID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezAktLineID.ForeColor = System.Drawing.Color.White
        Me.bezAktLineID.Location = New System.Drawing.Point(34, 53)
        Me.bezAktLineID.Name = "bezAktLineID"
        Me.bezAktLineID.Size = New System.Drawing.Size(101, 13)
        Me.bezAktLineID.TabIndex = 139
        Me.bezAktLineID.Text = "ID Remote PBX:"
        '
        'grdPBX_List
        '
        Me.grdPBX_List.AllowUserToDeleteRows = False
        Me.grdPBX_List.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdPBX_List.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPBX_List.Location = New System.Drawing.Point(396, 62)
        Me.grdPBX_List.MultiSelect = False
        Me.grdPBX_List.Name = "grdPBX_List"
        Me.grdPBX_List.Size = New System.Drawing.Size(385, 294)
        Me.grdPBX_List.TabIndex = 134
        '
        'lblActiveQueues
        '
        Me.lblActiveQueues.AutoSize = True
        Me.lblActiveQueues.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActiveQueues.Location = New System.Drawing.Point(393, 43)
        Me.lblActiveQueues.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblActiveQueues.Name = "lblActiveQueues"
        Me.lblActiveQueues.Size = New System.Drawing.Size(116, 13)
        Me.lblActiveQueues.TabIndex = 133
        Me.lblActiveQueues.Text = "Remote PBX activo"
        '
        'txtDomainRealm
        '
        Me.txtDomainRealm.Location = New System.Drawing.Point(198, 172)
        Me.txtDomainRealm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDomainRealm.MaxLength = 50
        Me.txtDomainRealm.Name = "txtDomainRealm"
        Me.txtDomainRealm.Size = New System.Drawing.Size(145, 22)
        Me.txtDomainRealm.TabIndex = 3
        '
        'lblLineIP
        '
        Me.lblLineIP.AutoSize = True
        Me.lblLineIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineIP.ForeColor = System.Drawing.Color.White
        Me.lblLineIP.Location = New System.Drawing.Point(34, 177)
        Me.lblLineIP.Name = "lblLineIP"
        Me.lblLineIP.Size = New System.Drawing.Size(142, 13)
        Me.lblLineIP.TabIndex = 72
        Me.lblLineIP.Text = "Domain/Realm: / FQDN"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(198, 139)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(145, 22)
        Me.txtPassword.TabIndex = 2
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPwd.ForeColor = System.Drawing.Color.White
        Me.lblPwd.Location = New System.Drawing.Point(34, 144)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(73, 13)
        Me.lblPwd.TabIndex = 70
        Me.lblPwd.Text = "Contraseña"
        '
        'txtAuthUser
        '
        Me.txtAuthUser.Location = New System.Drawing.Point(198, 108)
        Me.txtAuthUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthUser.MaxLength = 20
        Me.txtAuthUser.Name = "txtAuthUser"
        Me.txtAuthUser.Size = New System.Drawing.Size(145, 22)
        Me.txtAuthUser.TabIndex = 1
        '
        'lblAutUser
        '
        Me.lblAutUser.AutoSize = True
        Me.lblAutUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutUser.ForeColor = System.Drawing.Color.White
        Me.lblAutUser.Location = New System.Drawing.Point(34, 113)
        Me.lblAutUser.Name = "lblAutUser"
        Me.lblAutUser.Size = New System.Drawing.Size(119, 13)
        Me.lblAutUser.TabIndex = 69
        Me.lblAutUser.Text = "Usuario autorizado:"
        '
        'txtPbxName
        '
        Me.txtPbxName.Location = New System.Drawing.Point(198, 78)
        Me.txtPbxName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPbxName.MaxLength = 25
        Me.txtPbxName.Name = "txtPbxName"
        Me.txtPbxName.Size = New System.Drawing.Size(145, 22)
        Me.txtPbxName.TabIndex = 0
        '
        'lblLineName
        '
        Me.lblLineName.AutoSize = True
        Me.lblLineName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineName.ForeColor = System.Drawing.Color.White
        Me.lblLineName.Location = New System.Drawing.Point(34, 83)
        Me.lblLineName.Name = "lblLineName"
        Me.lblLineName.Size = New System.Drawing.Size(111, 13)
        Me.lblLineName.TabIndex = 66
        Me.lblLineName.Text = "Nombre de la PBX"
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
        'cmdDelete
        '
        Me.cmdDelete.FlatAppearance.BorderSize = 0
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(104, 5)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(40, 38)
        Me.cmdDelete.TabIndex = 182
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
        Me.cmdNew.TabIndex = 181
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'frmDirectPBX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmDirectPBX"
        Me.Text = "Direct PBX"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdPBX_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPbxName As System.Windows.Forms.TextBox
    Friend WithEvents lblLineName As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtAuthUser As System.Windows.Forms.TextBox
    Friend WithEvents lblAutUser As System.Windows.Forms.Label
    Friend WithEvents txtDomainRealm As System.Windows.Forms.TextBox
    Friend WithEvents lblLineIP As System.Windows.Forms.Label
    Friend WithEvents grdPBX_List As System.Windows.Forms.DataGridView
    Private WithEvents lblActiveQueues As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtRemotePBX_ID As System.Windows.Forms.TextBox
    Friend WithEvents bezAktLineID As System.Windows.Forms.Label
    Friend WithEvents CheckBoxRegRemotePBX As System.Windows.Forms.CheckBox
    Friend WithEvents picPassword As System.Windows.Forms.PictureBox
End Class
