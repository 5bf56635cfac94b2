<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHTTPServer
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
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.bezIP = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.chkLogProvisioning = New System.Windows.Forms.CheckBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(13, 8)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear.TabIndex = 5
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'bezIP
        '
        Me.bezIP.ForeColor = System.Drawing.Color.White
        Me.bezIP.Location = New System.Drawing.Point(13, 39)
        Me.bezIP.Name = "bezIP"
        Me.bezIP.Size = New System.Drawing.Size(549, 23)
        Me.bezIP.TabIndex = 4
        Me.bezIP.Text = "xxxxxxx"
        Me.bezIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(8, 65)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBox1.Size = New System.Drawing.Size(808, 290)
        Me.ListBox1.TabIndex = 3
        '
        'chkLogProvisioning
        '
        Me.chkLogProvisioning.AutoSize = True
        Me.chkLogProvisioning.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLogProvisioning.ForeColor = System.Drawing.Color.Blue
        Me.chkLogProvisioning.Location = New System.Drawing.Point(312, 12)
        Me.chkLogProvisioning.Name = "chkLogProvisioning"
        Me.chkLogProvisioning.Size = New System.Drawing.Size(104, 17)
        Me.chkLogProvisioning.TabIndex = 6
        Me.chkLogProvisioning.Text = "Log Provisioning"
        Me.chkLogProvisioning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkLogProvisioning.UseVisualStyleBackColor = True
        Me.chkLogProvisioning.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(108, 8)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmHTTPServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(826, 362)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.chkLogProvisioning)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.bezIP)
        Me.Controls.Add(Me.ListBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHTTPServer"
        Me.Text = "HTTP Server"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents bezIP As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents chkLogProvisioning As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
