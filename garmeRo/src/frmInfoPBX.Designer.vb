<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoPBX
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
        Me.bezProgramm = New System.Windows.Forms.Label()
        Me.bezVersion = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'bezProgramm
        '
        Me.bezProgramm.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezProgramm.ForeColor = System.Drawing.Color.White
        Me.bezProgramm.Location = New System.Drawing.Point(12, 18)
        Me.bezProgramm.Name = "bezProgramm"
        Me.bezProgramm.Size = New System.Drawing.Size(296, 24)
        Me.bezProgramm.TabIndex = 0
        Me.bezProgramm.Text = "garmeRo"
        Me.bezProgramm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bezVersion
        '
        Me.bezVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezVersion.ForeColor = System.Drawing.Color.White
        Me.bezVersion.Location = New System.Drawing.Point(12, 50)
        Me.bezVersion.Name = "bezVersion"
        Me.bezVersion.Size = New System.Drawing.Size(296, 18)
        Me.bezVersion.TabIndex = 1
        Me.bezVersion.Text = "garmeRo Sip Server"
        Me.bezVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(122, 84)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 27)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'frmInfoPBX
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.CancelButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(320, 126)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.bezVersion)
        Me.Controls.Add(Me.bezProgramm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfoPBX"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bezProgramm As System.Windows.Forms.Label
    Friend WithEvents bezVersion As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
