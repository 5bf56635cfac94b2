' Hosts the gateway editing screen as a tab control that fills the form. frmAddEditGateway sits on
' the first tab and frmGatewayConfig on the second, each embedded as a borderless, docked child
' form.
Imports ADODB
Imports System.Data.SqlClient

Public Class frmGatewayMain

    Private Sub frmGatewayMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub

    Private Sub frmGatewayMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = mFormColor.mFormBackColor

        Me.TabCtrlMain.Dock = DockStyle.Fill

        ' Each child form must stop being top-level before it can be placed on a tab page.
        frmAddEditGateway.TopLevel = False
        frmAddEditGateway.Visible = True
        frmAddEditGateway.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmAddEditGateway.Dock = DockStyle.Fill

        ' frmGatewayList selects page 0 to bring this add/edit form to the front.
        TabCtrlMain.TabPages.Add("0", mLanguage.strCaptionTexts(1491))
        TabCtrlMain.TabPages(0).Controls.Add(frmAddEditGateway)

        frmGatewayConfig.TopLevel = False
        frmGatewayConfig.Visible = True
        frmGatewayConfig.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmGatewayConfig.Dock = DockStyle.Fill

        TabCtrlMain.TabPages.Add("1", mLanguage.strCaptionTexts(1492))
        TabCtrlMain.TabPages(1).Controls.Add(frmGatewayConfig)

    End Sub
End Class
