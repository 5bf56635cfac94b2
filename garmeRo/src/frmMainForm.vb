''' <summary>
''' Hosts the main configuration window. On load it opens an ADODB connection to the Jet database
''' file pbx.pck in LocalPath and keeps it in the shared oConn. It then builds a fourteen-entry tree
''' whose node Tag strings choose which page is shown. Each page is a default form instance turned
''' into a borderless child docked into the right panel of SplitContainer1. Every tree click and the
''' exit button first run CloseAllForms, which closes and disposes the page forms, so the next
''' access to a default instance yields a fresh form. All captions come from
''' mLanguage.strCaptionTexts by index.
''' </summary>
Public Class frmMainForm

    Dim SQL As String = ""

    Private Sub frmMainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close of this form, including the one started by btnExit_Click, and
        ' releases the form right after closing.
        Me.Dispose()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Formfärbung / Workaraound
        Me.BackColor = mFormColor.mFormBackColor

        'Form-Text setzen
        Me.Text = mLanguage.strCaptionTexts(651)

        ToolTip1.SetToolTip(btnExit, mLanguage.strCaptionTexts(511))

        'Verbindung zur DB herstellen
        Try
            ' The connection is kept in the shared oConn, so any code that uses oConn relies on
            ' this Load having opened it first.
            oConn = New ADODB.Connection
            oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + LocalPath + "\pbx.pck;Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
            m = oConn.State
            ' If the state still reads closed after the first Open, Open is called again with no
            ' arguments, reusing the connection string the first call set.
            If oConn.State = ADODB.ObjectStateEnum.adStateClosed Then
                oConn.Open()
            End If
        Catch ex As Exception
            ' On any failure the exception text is shown, the form closes and Load leaves early,
            ' so neither the first page nor the tree is built.
            MsgBox(ex.Message)
            Me.Close()
            Exit Sub
        End Try

        '**** Erstes Fenster anzeigen
        frmGeneralForm.TopLevel = False
        frmGeneralForm.Visible = True
        frmGeneralForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmGeneralForm.Dock = DockStyle.Fill
        ' Adding the form works only because TopLevel was set to False above, since WinForms
        ' throws when a top-level form is put into a control collection. Removing the border and
        ' docking with Fill make the form look like part of the right pane.
        SplitContainer1.Panel2.Controls.Add(frmGeneralForm)

        '*** TreeViewScreen ***
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(652))
        ' Nodes are addressed by position, so each Tag line must follow its own Add in this order.
        ' The Tag strings must match the ones tested in TreeView1_NodeMouseClick exactly.
        TreeView1.Nodes(0).Tag = "General"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(653))
        TreeView1.Nodes(1).Tag = "Logins"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(654))
        TreeView1.Nodes(2).Tag = "Lines"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(664))
        TreeView1.Nodes(3).Tag = "Gateways"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(663))
        TreeView1.Nodes(4).Tag = "Direct_PBX"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(656))
        TreeView1.Nodes(5).Tag = "DialPlan"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(655))
        TreeView1.Nodes(6).Tag = "RingGroups"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(662))
        TreeView1.Nodes(7).Tag = "QueueGroups"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(657))
        TreeView1.Nodes(8).Tag = "AutOperator"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(658))
        TreeView1.Nodes(9).Tag = "AnswerMachine"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(659))
        TreeView1.Nodes(10).Tag = "Safety"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(660))
        TreeView1.Nodes(11).Tag = "Admin"
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(661))
        TreeView1.Nodes(12).Tag = "PhoneBook"

        ' The License entry is index 13 and uses caption 1252 rather than the 65x range; the click
        ' handler reuses the same index for the header.
        TreeView1.Nodes.Add(mLanguage.strCaptionTexts(1252))
        TreeView1.Nodes(13).Tag = "License"


        '** Setze Head
        bezHead.Text = mLanguage.strCaptionTexts(652)

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Pages are closed and disposed before the main form closes, after which
        ' frmMainForm_FormClosed disposes the main form itself.
        CloseAllForms()
        Me.Close()
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Disposing the current page also removes it from Panel2, so the page added below appears
        ' alone. If the clicked node's Tag matches none of the tests, the panel stays empty.
        Call CloseAllForms()

        ' Tag is an Object, so each = test is a late-bound string comparison. Because
        ' CloseAllForms just disposed the previous instance, reading the default instance here
        ' creates a new form, so a page always starts freshly loaded.
        If e.Node.Tag = "General" Then
            frmGeneralForm.TopLevel = False
            frmGeneralForm.Visible = True
            frmGeneralForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmGeneralForm.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmGeneralForm)
            ' Each header uses the same caption index as its tree node, for example 652 for
            ' General, so the header repeats the node label.
            bezHead.Text = mLanguage.strCaptionTexts(652)
        End If

        If e.Node.Tag = "Logins" Then
            frmLoginList.TopLevel = False
            frmLoginList.Visible = True
            frmLoginList.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmLoginList.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmLoginList)
            bezHead.Text = mLanguage.strCaptionTexts(653)
        End If

        If e.Node.Tag = "Lines" Then
            frmLinesList.TopLevel = False
            frmLinesList.Visible = True
            frmLinesList.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmLinesList.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmLinesList)
            bezHead.Text = mLanguage.strCaptionTexts(654)
        End If

        If e.Node.Tag = "Gateways" Then
            frmGatewayList.TopLevel = False
            frmGatewayList.Visible = True
            frmGatewayList.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmGatewayList.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmGatewayList)
            bezHead.Text = mLanguage.strCaptionTexts(664)
        End If

        If e.Node.Tag = "Direct_PBX" Then
            frmDirectPBX.TopLevel = False
            frmDirectPBX.Visible = True
            frmDirectPBX.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmDirectPBX.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmDirectPBX)
            bezHead.Text = mLanguage.strCaptionTexts(663)
        End If

        If e.Node.Tag = "DialPlan" Then
            frmDialPlan.TopLevel = False
            frmDialPlan.Visible = True
            frmDialPlan.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmDialPlan.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmDialPlan)
            bezHead.Text = mLanguage.strCaptionTexts(656)
        End If

        If e.Node.Tag = "RingGroups" Then
            frmRingGroups.TopLevel = False
            frmRingGroups.Visible = True
            frmRingGroups.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmRingGroups.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmRingGroups)
            bezHead.Text = mLanguage.strCaptionTexts(655)
        End If

        If e.Node.Tag = "QueueGroups" Then
            frmQueue.TopLevel = False
            frmQueue.Visible = True
            frmQueue.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmQueue.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmQueue)
            bezHead.Text = mLanguage.strCaptionTexts(662)
        End If

        If e.Node.Tag = "AutOperator" Then
            frmAutOperator.TopLevel = False
            frmAutOperator.Visible = True
            frmAutOperator.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmAutOperator.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmAutOperator)
            bezHead.Text = mLanguage.strCaptionTexts(657)
        End If

        If e.Node.Tag = "AnswerMachine" Then
            frmAnswerMachine.TopLevel = False
            frmAnswerMachine.Visible = True
            frmAnswerMachine.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmAnswerMachine.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmAnswerMachine)
            bezHead.Text = mLanguage.strCaptionTexts(658)
        End If

        If e.Node.Tag = "Safety" Then
            frmSecurity.TopLevel = False
            frmSecurity.Visible = True
            frmSecurity.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmSecurity.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmSecurity)
            bezHead.Text = mLanguage.strCaptionTexts(659)
        End If

        If e.Node.Tag = "Admin" Then
            frmAdmin.TopLevel = False
            frmAdmin.Visible = True
            frmAdmin.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmAdmin.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmAdmin)
            bezHead.Text = mLanguage.strCaptionTexts(660)
        End If

        If e.Node.Tag = "PhoneBook" Then
            frmPhoneBook.TopLevel = False
            frmPhoneBook.Visible = True
            frmPhoneBook.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmPhoneBook.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmPhoneBook)
            bezHead.Text = mLanguage.strCaptionTexts(661)
        End If

        If e.Node.Tag = "License" Then
            frmLicense.TopLevel = False
            frmLicense.Visible = True
            frmLicense.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmLicense.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(frmLicense)
            bezHead.Text = mLanguage.strCaptionTexts(1252)
        End If

        If My.Application.OpenForms.Cast(Of Form).Contains(frmLoginMain) Then

        End If
    End Sub

    ''' <summary>
    ''' The layout is kept in code rather than by anchors. The split area fills the client area from
    ''' its position to the right and bottom edges, and the menu bar spans the full form width.
    ''' </summary>
    Private Sub frmMainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' For example, with a client width of 800 and the container at Left 12, the width becomes
        ' 788. The height follows the same rule from Top.
        SplitContainer1.Width = Me.ClientSize.Width - SplitContainer1.Left
        SplitContainer1.Height = Me.ClientSize.Height - SplitContainer1.Top
        ' The menu panel uses the outer form width, which includes the window border, rather than
        ' ClientSize.
        pnlMenue.Width = Me.Width

        ' The tree is sized to Panel1 after the container changes, so it tracks the left pane.
        ' Moving the splitter alone does not raise this form's Resize event.
        TreeView1.Width = SplitContainer1.Panel1.Width
        TreeView1.Height = SplitContainer1.Panel1.Height
    End Sub

    ''' <summary>
    ''' Closes and disposes every default page instance, including editors and sub-pages that are
    ''' not reachable from the tree, such as frmAddEditLogin or frmLineConfig. No page opened from a
    ''' list therefore survives a change of section. Each Close and Dispose pair stands alone, so
    ''' their order does not matter.
    ''' </summary>
    Private Sub CloseAllForms()

        frmGeneralForm.Close()
        frmGeneralForm.Dispose()

        frmLoginMain.Close()
        frmLoginMain.Dispose()

        frmLoginList.Close()
        frmLoginList.Dispose()

        frmAddEditLogin.Close()
        frmAddEditLogin.Dispose()

        frmProvisioning.Close()
        frmProvisioning.Dispose()

        frmLineMain.Close()
        frmLineMain.Dispose()

        frmLinesList.Close()
        frmLinesList.Dispose()

        frmAddEditLine.Close()
        frmAddEditLine.Dispose()

        frmLineConfig.Close()
        frmLineConfig.Dispose()

        frmGatewayMain.Close()
        frmGatewayMain.Dispose()

        frmGatewayList.Close()
        frmGatewayList.Dispose()

        frmAddEditGateway.Close()
        frmAddEditGateway.Dispose()

        frmGatewayConfig.Close()
        frmGatewayConfig.Dispose()

        frmDirectPBX.Close()
        frmDirectPBX.Dispose()

        frmDialPlan.Close()
        frmDialPlan.Dispose()

        frmRingGroups.Close()
        frmRingGroups.Dispose()

        frmQueue.Close()
        frmQueue.Dispose()

        frmAutOperator.Close()
        frmAutOperator.Dispose()

        frmAnswerMachine.Close()
        frmAnswerMachine.Dispose()

        frmSecurity.Close()
        frmSecurity.Dispose()

        frmAdmin.Close()
        frmAdmin.Dispose()

        frmPhoneBook.Close()
        frmPhoneBook.Dispose()

        frmLicense.Close()
        frmLicense.Dispose()

        If My.Application.OpenForms.Cast(Of Form).Contains(frmLoginMain) Then
        End If
    End Sub
End Class
