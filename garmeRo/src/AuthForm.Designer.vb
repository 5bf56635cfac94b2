<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AuthForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AuthForm))
        Me.EditLogin = New System.Windows.Forms.TextBox()
        Me.bezName = New System.Windows.Forms.Label()
        Me.EditPassword = New System.Windows.Forms.TextBox()
        Me.bezPassword = New System.Windows.Forms.Label()
        Me.BtnConnect = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.bezTitle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'EditLogin
        '
        Me.EditLogin.AcceptsReturn = True
        Me.EditLogin.AcceptsTab = True
        Me.EditLogin.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditLogin.Location = New System.Drawing.Point(176, 51)
        Me.EditLogin.Name = "EditLogin"
        Me.EditLogin.Size = New System.Drawing.Size(187, 23)
        Me.EditLogin.TabIndex = 0
        '
        'bezName
        '
        Me.bezName.AutoSize = True
        Me.bezName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezName.ForeColor = System.Drawing.Color.White
        Me.bezName.Location = New System.Drawing.Point(10, 54)
        Me.bezName.Name = "bezName"
        Me.bezName.Size = New System.Drawing.Size(166, 16)
        Me.bezName.TabIndex = 11
        Me.bezName.Text = "Nombre Usuario (Admin)"
        '
        'EditPassword
        '
        Me.EditPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditPassword.Location = New System.Drawing.Point(176, 80)
        Me.EditPassword.Name = "EditPassword"
        Me.EditPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.EditPassword.Size = New System.Drawing.Size(187, 23)
        Me.EditPassword.TabIndex = 1
        '
        'bezPassword
        '
        Me.bezPassword.AutoSize = True
        Me.bezPassword.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezPassword.ForeColor = System.Drawing.Color.White
        Me.bezPassword.Location = New System.Drawing.Point(81, 83)
        Me.bezPassword.Name = "bezPassword"
        Me.bezPassword.Size = New System.Drawing.Size(89, 16)
        Me.bezPassword.TabIndex = 15
        Me.bezPassword.Text = "Contraseña:"
        '
        'BtnConnect
        '
        Me.BtnConnect.Location = New System.Drawing.Point(104, 121)
        Me.BtnConnect.Name = "BtnConnect"
        Me.BtnConnect.Size = New System.Drawing.Size(130, 38)
        Me.BtnConnect.TabIndex = 2
        Me.BtnConnect.TabStop = False
        Me.BtnConnect.Text = "Conectar"
        Me.BtnConnect.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(240, 121)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(130, 38)
        Me.btnExit.TabIndex = 3
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "Salir"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'bezTitle
        '
        Me.bezTitle.AutoSize = True
        Me.bezTitle.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezTitle.ForeColor = System.Drawing.Color.White
        Me.bezTitle.Location = New System.Drawing.Point(112, 23)
        Me.bezTitle.Name = "bezTitle"
        Me.bezTitle.Size = New System.Drawing.Size(185, 16)
        Me.bezTitle.TabIndex = 17
        Me.bezTitle.Text = "garmeRo Config Manager"
        '
        'AuthForm
        '
        Me.AcceptButton = Me.BtnConnect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ClientSize = New System.Drawing.Size(409, 189)
        Me.Controls.Add(Me.bezTitle)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.BtnConnect)
        Me.Controls.Add(Me.EditPassword)
        Me.Controls.Add(Me.bezPassword)
        Me.Controls.Add(Me.EditLogin)
        Me.Controls.Add(Me.bezName)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "AuthForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Autenticación"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EditLogin As System.Windows.Forms.TextBox
    Friend WithEvents bezName As System.Windows.Forms.Label
    Friend WithEvents EditPassword As System.Windows.Forms.TextBox
    Friend WithEvents bezPassword As System.Windows.Forms.Label
    Friend WithEvents BtnConnect As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents bezTitle As System.Windows.Forms.Label
End Class
