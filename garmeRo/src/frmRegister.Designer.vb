<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegister))
        Me.bezConnectToServer = New System.Windows.Forms.Label()
        Me.lnkActivate = New System.Windows.Forms.LinkLabel()
        Me.txtRegisterKey = New System.Windows.Forms.TextBox()
        Me.bezPBX_Activeated = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'bezConnectToServer
        '
        Me.bezConnectToServer.AutoSize = True
        Me.bezConnectToServer.Location = New System.Drawing.Point(12, 37)
        Me.bezConnectToServer.Name = "bezConnectToServer"
        Me.bezConnectToServer.Size = New System.Drawing.Size(93, 13)
        Me.bezConnectToServer.TabIndex = 0
        Me.bezConnectToServer.Text = "Connect to Server"
        Me.bezConnectToServer.Visible = False
        '
        'lnkActivate
        '
        Me.lnkActivate.AutoSize = True
        Me.lnkActivate.Location = New System.Drawing.Point(112, 137)
        Me.lnkActivate.Name = "lnkActivate"
        Me.lnkActivate.Size = New System.Drawing.Size(90, 13)
        Me.lnkActivate.TabIndex = 1
        Me.lnkActivate.TabStop = True
        Me.lnkActivate.Text = "Activate garmeRo"
        '
        'txtRegisterKey
        '
        Me.txtRegisterKey.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegisterKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisterKey.Location = New System.Drawing.Point(12, 67)
        Me.txtRegisterKey.MaxLength = 29
        Me.txtRegisterKey.Name = "txtRegisterKey"
        Me.txtRegisterKey.Size = New System.Drawing.Size(302, 23)
        Me.txtRegisterKey.TabIndex = 3
        '
        'bezPBX_Activeated
        '
        Me.bezPBX_Activeated.Location = New System.Drawing.Point(15, 79)
        Me.bezPBX_Activeated.Name = "bezPBX_Activeated"
        Me.bezPBX_Activeated.Size = New System.Drawing.Size(299, 23)
        Me.bezPBX_Activeated.TabIndex = 4
        Me.bezPBX_Activeated.Text = "xx"
        Me.bezPBX_Activeated.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.bezPBX_Activeated.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(127, 132)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "Acceptar"
        Me.cmdOk.UseVisualStyleBackColor = True
        Me.cmdOk.Visible = False
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 198)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.bezPBX_Activeated)
        Me.Controls.Add(Me.txtRegisterKey)
        Me.Controls.Add(Me.lnkActivate)
        Me.Controls.Add(Me.bezConnectToServer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegister"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Register garmeRo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bezConnectToServer As System.Windows.Forms.Label
    Friend WithEvents lnkActivate As System.Windows.Forms.LinkLabel
    Friend WithEvents txtRegisterKey As System.Windows.Forms.TextBox
    Friend WithEvents bezPBX_Activeated As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
