<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdmin
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdmin))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.picPassword = New System.Windows.Forms.PictureBox()
        Me.bezDNu = New System.Windows.Forms.Label()
        Me.txtAdminName = New System.Windows.Forms.TextBox()
        Me.grdAdmin = New System.Windows.Forms.DataGridView()
        Me.bezPassword = New System.Windows.Forms.Label()
        Me.bezAdmin = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAdmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.picPassword)
        Me.GroupBox1.Controls.Add(Me.bezDNu)
        Me.GroupBox1.Controls.Add(Me.txtAdminName)
        Me.GroupBox1.Controls.Add(Me.grdAdmin)
        Me.GroupBox1.Controls.Add(Me.bezPassword)
        Me.GroupBox1.Controls.Add(Me.bezAdmin)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(842, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Administrar cuentas de administradores"
        '
        'picPassword
        '
        Me.picPassword.Image = CType(resources.GetObject("picPassword.Image"), System.Drawing.Image)
        Me.picPassword.Location = New System.Drawing.Point(565, 96)
        Me.picPassword.Name = "picPassword"
        Me.picPassword.Size = New System.Drawing.Size(20, 19)
        Me.picPassword.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPassword.TabIndex = 124
        Me.picPassword.TabStop = False
        '
        'bezDNu
        '
        Me.bezDNu.AutoSize = True
        Me.bezDNu.BackColor = System.Drawing.Color.Silver
        Me.bezDNu.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezDNu.ForeColor = System.Drawing.Color.White
        Me.bezDNu.Location = New System.Drawing.Point(562, 69)
        Me.bezDNu.Name = "bezDNu"
        Me.bezDNu.Size = New System.Drawing.Size(34, 16)
        Me.bezDNu.TabIndex = 69
        Me.bezDNu.Text = "DNu"
        Me.bezDNu.Visible = False
        '
        'txtAdminName
        '
        Me.txtAdminName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdminName.Location = New System.Drawing.Point(372, 68)
        Me.txtAdminName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAdminName.MaxLength = 20
        Me.txtAdminName.Name = "txtAdminName"
        Me.txtAdminName.Size = New System.Drawing.Size(184, 22)
        Me.txtAdminName.TabIndex = 0
        '
        'grdAdmin
        '
        Me.grdAdmin.AllowUserToDeleteRows = False
        Me.grdAdmin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdAdmin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAdmin.Location = New System.Drawing.Point(258, 138)
        Me.grdAdmin.MultiSelect = False
        Me.grdAdmin.Name = "grdAdmin"
        Me.grdAdmin.Size = New System.Drawing.Size(308, 195)
        Me.grdAdmin.TabIndex = 67
        '
        'bezPassword
        '
        Me.bezPassword.AutoSize = True
        Me.bezPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezPassword.ForeColor = System.Drawing.Color.White
        Me.bezPassword.Location = New System.Drawing.Point(255, 100)
        Me.bezPassword.Name = "bezPassword"
        Me.bezPassword.Size = New System.Drawing.Size(83, 16)
        Me.bezPassword.TabIndex = 66
        Me.bezPassword.Text = "Contraseña"
        '
        'bezAdmin
        '
        Me.bezAdmin.AutoSize = True
        Me.bezAdmin.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezAdmin.ForeColor = System.Drawing.Color.White
        Me.bezAdmin.Location = New System.Drawing.Point(255, 70)
        Me.bezAdmin.Name = "bezAdmin"
        Me.bezAdmin.Size = New System.Drawing.Size(97, 16)
        Me.bezAdmin.TabIndex = 65
        Me.bezAdmin.Text = "Administrador"
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(372, 96)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(184, 22)
        Me.txtPassword.TabIndex = 1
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
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(874, 522)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmAdmin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Admin"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAdmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents bezDNu As System.Windows.Forms.Label
    Friend WithEvents txtAdminName As System.Windows.Forms.TextBox
    Friend WithEvents grdAdmin As System.Windows.Forms.DataGridView
    Friend WithEvents bezPassword As System.Windows.Forms.Label
    Friend WithEvents bezAdmin As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents picPassword As System.Windows.Forms.PictureBox
End Class
