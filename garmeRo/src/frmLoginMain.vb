''' <summary>
''' The edit host of the extension pages: tab 0 holds frmAddEditLogin, tab 1 frmProvisioning (phone
''' model, MAC, network, codecs). cLoginConfig selects TabPages(1) when a provisioning field needs
''' attention, and hides this form again after a save or delete.
''' </summary>
Public Class frmLoginMain

    Private Sub frmLoginMain_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub

    Private Sub frmLoginMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.BackColor = mFormColor.mFormBackColor

        Me.TabCtrlMain.Dock = DockStyle.Fill

        ' A form must stop being top-level before it can be placed inside another control. The
        ' provisioning form below follows the same steps.
        frmAddEditLogin.TopLevel = False
        frmAddEditLogin.Visible = True
        frmAddEditLogin.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmAddEditLogin.Dock = DockStyle.Fill

        ' The extension page is tab 0, and frmLoginList selects the edit tab by that index.
        TabCtrlMain.TabPages.Add("0", mLanguage.strCaptionTexts(653))
        TabCtrlMain.TabPages(0).Controls.Add(frmAddEditLogin)

        frmProvisioning.TopLevel = False
        frmProvisioning.Visible = True
        frmProvisioning.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmProvisioning.Dock = DockStyle.Fill

        ' cLoginConfig addresses the provisioning page as TabPages(1).
        TabCtrlMain.TabPages.Add("1", mLanguage.strCaptionTexts(431))
        TabCtrlMain.TabPages(1).Controls.Add(frmProvisioning)

        ' A form on a tab page that was never shown is not loaded yet. cLoginConfig.ClearLogin needs
        ' frmProvisioning's model list (filled in its Load), so tab 1 is shown once here.
        TabCtrlMain.SelectedIndex = 1
        TabCtrlMain.SelectedIndex = 0

    End Sub
End Class
