''' <summary>
''' Turns two separate forms into tabs of one screen. On load it takes the shared background colour
''' and fills itself with the tab control. It then makes frmAddEditLine and frmLineConfig
''' borderless, non-top-level and docked, and places them in pages 0 and 1 with captions from the
''' language table. Page 0 is the tab the lines list selects when it opens a line. Closing the form
''' disposes it.
''' </summary>
Public Class frmLineMain

    Private Sub frmLineMain_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()
    End Sub

    Private Sub frmLineMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Me.BackColor = mFormColor.mFormBackColor

        TabCtrlMain.Dock = DockStyle.Fill

        ' Caption Line
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        frmAddEditLine.TopLevel = False
        frmAddEditLine.Visible = True
        frmAddEditLine.FormBorderStyle = FormBorderStyle.None
        frmAddEditLine.Dock = DockStyle.Fill
        Me.TabCtrlMain.TabPages.Add("0", mLanguage.strCaptionTexts(921))
        Me.TabCtrlMain.TabPages.Item(0).Controls.Add(frmAddEditLine)

        frmLineConfig.TopLevel = False
        frmLineConfig.Visible = True
        frmLineConfig.FormBorderStyle = FormBorderStyle.None
        frmLineConfig.Dock = DockStyle.Fill
        Me.TabCtrlMain.TabPages.Add("1", mLanguage.strCaptionTexts(922))
        Me.TabCtrlMain.TabPages.Item(1).Controls.Add(frmLineConfig)

    End Sub
End Class
