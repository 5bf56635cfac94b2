<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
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
        Me.bezInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'bezInfo
        '
        Me.bezInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bezInfo.ForeColor = System.Drawing.Color.White
        Me.bezInfo.Location = New System.Drawing.Point(12, 20)
        Me.bezInfo.Name = "bezInfo"
        Me.bezInfo.Size = New System.Drawing.Size(396, 30)
        Me.bezInfo.TabIndex = 0
        Me.bezInfo.Text = "Checking Database"
        Me.bezInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(420, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.bezInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "garmeRo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bezInfo As System.Windows.Forms.Label
End Class
