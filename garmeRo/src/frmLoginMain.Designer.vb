<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginMain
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

        Me.TabCtrlMain = New System.Windows.Forms.TabControl()
        Me.SuspendLayout()
        '
        'TabCtrlMain
        '
        Me.TabCtrlMain.Location = New System.Drawing.Point(12, 27)
        Me.TabCtrlMain.Name = "TabCtrlMain"
        Me.TabCtrlMain.SelectedIndex = 0
        Me.TabCtrlMain.Size = New System.Drawing.Size(651, 323)
        Me.TabCtrlMain.TabIndex = 36
        '
        'frmLoginMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 390)
        Me.Controls.Add(Me.TabCtrlMain)
        Me.Name = "frmLoginMain"
        Me.Text = "frmLoginMain"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCtrlMain As System.Windows.Forms.TabControl
End Class
