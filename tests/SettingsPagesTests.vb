''' <summary>
''' The settings pages of frmMainForm's tree, worked through their own
''' controls as a user does; each test removes the rows it made.
''' </summary>
Public Class SettingsPagesTests
    Inherits SettingsHub

    ''' <summary>
    ''' Saves the general page twice. The first save has an empty listen IP and must be refused with
    ''' a single message. The second has valid values and is checked against the database row,
    ''' frmStart's listen IP box and a fresh reload of the page.
    ''' </summary>
    <Fact>
    Public Sub GeneralPageRefusesEmptyListenIpThenSavesAndReloads()
        UI.StartProgram()
        UI.Run(Sub()
                   ' The DNu = 1 row is read before anything changes, so the Finally block can
                   ' write back the original ListenIP and CountryPrefix.
                   Dim row = Q("select * from SipServer_Table Where DNu = 1")
                   Dim oldIP = row.Fields("ListenIP").Value, oldPrefix = row.Fields("CountryPrefix").Value
                   ' frmStart's Start button state and listen IP text are saved as well, because a
                   ' save on this page copies the new IP into frmStart (asserted below).
                   Dim s = UI.Forms.frmStart, oldStart = s.BtnStart.Enabled, oldText = s.txtListenIP.Text
                   Dim main = Open("General")
                   Try
                       Dim g = UI.Forms.frmGeneralForm
                       g.txtListenIP.Text = ""
                       g.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(612)}, Said())
                       g.txtListenIP.Text = "127.0.0.1" : g.txtCountryPrefix.Text = "49"
                       ' The save asks for confirmation, so it is clicked with Yes. The two
                       ' message boxes it shows are then checked in order.
                       Yes(AddressOf g.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(508), strCaptionTexts(627)}, Said())
                       ' The row is queried again instead of reusing the earlier recordset, so the
                       ' assertion sees the values as stored now.
                       row = Q("select * from SipServer_Table Where DNu = 1")
                       Assert.Equal({"127.0.0.1", "49"}, {row.Fields("ListenIP").Value, row.Fields("CountryPrefix").Value})
                       Assert.Equal("127.0.0.1", s.txtListenIP.Text)
                       ' Opening the page again reloads its text boxes from the database. This
                       ' proves the values round-trip, not just that the boxes kept what was
                       ' typed.
                       Open("General")
                       Assert.Equal({"127.0.0.1", "49"}, {UI.Forms.frmGeneralForm.txtListenIP.Text, UI.Forms.frmGeneralForm.txtCountryPrefix.Text})
                   Finally
                       ' Restores the row even when an assertion failed, so later tests start from
                       ' the previous values.
                       row = Q("select * from SipServer_Table Where DNu = 1")
                       row.Fields("ListenIP").Value = oldIP : row.Fields("CountryPrefix").Value = oldPrefix : row.Update()
                       s.txtListenIP.Text = oldText : s.BtnStart.Enabled = oldStart
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Creates a line through the add form, edits its routing from the config form, renames it and
    ''' renames it back, then deletes it. Each step is checked against ExtLine_Table and the list
    ''' grid.
    ''' </summary>
    <Fact>
    Public Sub LinePageAddsEditsRoutingAndDeletesALine()
        UI.StartProgram()
        UI.Run(Sub()
                   ' Extension 7701 is added before the page opens, so it is among the call
                   ' targets cmbConnectToUser offers.
                   AddExtensions("7701")
                   Dim main = Open("Lines")
                   Try
                       Dim l = UI.Forms.frmLinesList
                       ' A header click with nothing selected comes first, so any reaction of the
                       ' page to it would surface before the add.
                       ClickHeader(l, l.grdLines)
                       l.cmdNew.PerformClick()
                       ' frmAddEditLine holds the account fields and frmLineConfig the routing.
                       ' One save on the add form stores both, as the IncallTo assertion shows.
                       Dim a = UI.Forms.frmAddEditLine, c = UI.Forms.frmLineConfig
                       a.txtLineName.Text = "Test Line"
                       ' The name box's lost-focus handler fills txtLineID. The test only requires
                       ' an ID of 100 or more.
                       Raise(a.txtLineName, "OnLostFocus", EventArgs.Empty)
                       Assert.True(Val(a.txtLineID.Text) >= 100)
                       a.txtAuthUser.Text = "tl" : a.txtPassword.Text = "pw1" : a.txtDomainRealm.Text = "127.0.0.1"
                       c.cmbConnectToUser.SelectedItem = "7701"
                       Yes(AddressOf a.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(987), strCaptionTexts(988)}, Said())
                       Dim r = Q("select * from ExtLine_Table Where LineName = ?", "Test Line")
                       ' IncallType 1 with IncallTo 7701 comes from the selected combo item. The
                       ' test never sets the codec, so "234" must come from the page itself.
                       Assert.Equal({"Line", "1", "7701", "234"}, {r.Fields("LineType").Value, r.Fields("IncallType").Value, r.Fields("IncallTo").Value, r.Fields("Codec").Value})
                       ' The Password column does not hold the typed text for comparison; it has
                       ' to pass through mLicense.Decrypt to give back pw1.
                       Assert.Equal("pw1", mLicense.Decrypt(r.Fields("Password").Value))
                       Assert.True(l.Visible)

                       ' Column 2 of grdLines holds the line name.
                       ClickRow(l.grdLines, 2, "Test Line")
                       l.cmdEdit.PerformClick()
                       Assert.Equal("pw1", a.txtPassword.Text)
                       ' The second tab of frmLineMain is selected before the routing radio is
                       ' changed, as a user would reach it.
                       UI.Forms.frmLineMain.TabCtrlMain.SelectedIndex = 1
                       c.RadioRejectCall.Checked = True
                       ' Saving from the config form with reject checked stores IncallType 0. The
                       ' list's column 4 then shows caption 911.
                       Yes(AddressOf c.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(508), strCaptionTexts(990)}, Said())
                       Assert.Equal("0", Q("select * from ExtLine_Table Where LineName = ?", "Test Line").Fields("IncallType").Value)
                       Assert.Equal(strCaptionTexts(911), GridRow(l.grdLines, 2, "Test Line").Cells(4).Value)
                       ' A renamed line keeps its one row.
                       ClickRow(l.grdLines, 2, "Test Line")
                       l.cmdEdit.PerformClick()
                       a.txtLineName.Text = "Test Line 2"
                       Yes(AddressOf a.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(508), strCaptionTexts(990)}, Said())
                       Assert.True(Q("select * from ExtLine_Table Where LineName = ?", "Test Line").EOF)
                       ClickRow(l.grdLines, 2, "Test Line 2")
                       l.cmdEdit.PerformClick()
                       ' The name is set back so the delete and the cleanup below find the row
                       ' under its first name.
                       a.txtLineName.Text = "Test Line"
                       Yes(AddressOf a.cmdSave.PerformClick)
                       ' Drains the rename-back messages so the delete's assertion sees only its
                       ' own.
                       Said()

                       ClickRow(l.grdLines, 2, "Test Line")
                       Yes(AddressOf l.cmdDelete.PerformClick)
                       ' The delete asks a question naming the line, which Yes answers, and then
                       ' shows one more message.
                       Assert.Equal({strCaptionTexts(992) & " Test Line ?", strCaptionTexts(993)}, Said())
                       Assert.True(Q("select * from ExtLine_Table Where LineName = ?", "Test Line").EOF)
                       Assert.Null(GridRow(l.grdLines, 2, "Test Line"))
                   Finally
                       Remove("select * from ExtLine_Table Where LineName = ?", "Test Line")
                       Remove("select * from ExtLine_Table Where LineName = ?", "Test Line 2")
                       Remove("select * from Login_Table Where Login = ?", "7701")
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Adds a gateway, reopens the list and edits its routing, then deletes it from the config form
    ''' while a matching row sits in frmStart's line list.
    ''' </summary>
    <Fact>
    Public Sub GatewayPageAddsEditsAndDeletesFromItsRoutingTab()
        UI.StartProgram()
        UI.Run(Sub()
                   AddExtensions("7701")
                   Dim main = Open("Gateways")
                   Dim s = UI.Forms.frmStart
                   Try
                       ' A header click with no row selected comes first, as on the line page.
                       ClickHeader(UI.Forms.frmGatewayList, UI.Forms.frmGatewayList.grdGatewayList)
                       UI.Forms.frmGatewayList.cmdNew.PerformClick()
                       Dim a = UI.Forms.frmAddEditGateway, c = UI.Forms.frmGatewayConfig
                       ' The ID is read right after cmdNew, before any save. It must come back
                       ' unchanged as LineID and in the edit form.
                       Dim id = a.txtGatewayID.Text
                       a.txtGatewayName.Text = "Test ATA" : a.txtAuthUser.Text = "ata" : a.txtPassword.Text = "pw2" : a.txtGatewayIP.Text = "127.0.0.5"
                       c.cmbConnectToUser.SelectedItem = "7701"
                       Yes(AddressOf a.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(1451), strCaptionTexts(1512)}, Said())
                       Dim r = Q("select * from ExtLine_Table Where LineName = ?", "Test ATA")
                       ' LineID is passed through CStr so it can be compared with the text the ID
                       ' box showed.
                       Assert.Equal({id, "ATA", "1", "7701"}, {CStr(r.Fields("LineID").Value), r.Fields("LineType").Value, r.Fields("IncallType").Value, r.Fields("IncallTo").Value})

                       ' The page is opened again so the list is reloaded from the table before
                       ' the edit.
                       Open("Gateways")
                       Dim l = UI.Forms.frmGatewayList
                       ClickRow(l.grdGatewayList, 2, "Test ATA")
                       l.cmdEdit.PerformClick()
                       ' Both form references are read again after cmdEdit, so the assertions look
                       ' at the forms the edit filled.
                       a = UI.Forms.frmAddEditGateway : c = UI.Forms.frmGatewayConfig
                       Assert.Equal({id, "pw2", "127.0.0.5"}, {a.txtGatewayID.Text, a.txtPassword.Text, a.txtGatewayIP.Text})
                       ' The routing controls are reached on the second tab before the radio is
                       ' changed.
                       UI.Forms.frmGatewayMain.TabCtrlMain.SelectedIndex = 1
                       c.RadioRejectCall.Checked = True
                       Yes(AddressOf c.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(1452), strCaptionTexts(1511)}, Said())
                       Assert.Equal(strCaptionTexts(911), GridRow(l.grdGatewayList, 2, "Test ATA").Cells(4).Value)

                       ' Deleted while loaded in the running server: its row leaves frmStart's line list.
                       s.grdLines.Rows.Add(CInt(id), "Test ATA", "Loaded")
                       ' Here the delete is clicked on the config form, not on the list. It shows
                       ' the confirmation naming the gateway and then one more message.
                       Yes(AddressOf c.cmdDelete.PerformClick)
                       Assert.Equal({strCaptionTexts(1453) & " Test ATA", strCaptionTexts(1518)}, Said())
                       Assert.True(Q("select * from ExtLine_Table Where LineName = ?", "Test ATA").EOF)
                       ' Column 1 of frmStart's grdLines holds the name. The fake "Loaded" row
                       ' added above must be gone.
                       Assert.Null(GridRow(s.grdLines, 1, "Test ATA"))
                       Assert.True(l.Visible)
                       ' Delete with no gateway selected does nothing.
                       l.grdGatewayList.ClearSelection()
                       l.cmdDelete.PerformClick()
                       ' An empty message list shows that not even a confirmation question was
                       ' asked.
                       Assert.Empty(Said())
                   Finally
                       ' The fake row is removed here in case the delete failed before taking it
                       ' out, so frmStart's list is left as it was.
                       Dim left = GridRow(s.grdLines, 1, "Test ATA")
                       If left IsNot Nothing Then s.grdLines.Rows.Remove(left)
                       ' Runs even if the add failed, and deletes nothing when no row matches.
                       Remove("select * from ExtLine_Table Where LineName = ?", "Test ATA")
                       Remove("select * from Login_Table Where Login = ?", "7701")
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Saves an empty remote PBX form, then adds, updates and deletes one. The insert and update
    ''' paths are told apart by their different single messages.
    ''' </summary>
    <Fact>
    Public Sub DirectPbxPageAddsUpdatesAndDeletesARemotePbx()
        UI.StartProgram()
        UI.Run(Sub()
                   Dim main = Open("Direct_PBX")
                   Try
                       Dim p = UI.Forms.frmDirectPBX
                       ClickHeader(p, p.grdPBX_List)
                       ' A save with every box empty gives exactly one message.
                       p.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(1405)}, Said())
                       ' The ID the page proposes before the save is later compared with the
                       ' stored LineID.
                       Dim id = p.txtRemotePBX_ID.Text
                       p.txtPbxName.Text = "Test PBX" : p.txtAuthUser.Text = "px" : p.txtPassword.Text = "pw3" : p.txtDomainRealm.Text = "127.0.0.6"
                       Yes(AddressOf p.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(1409)}, Said())
                       Dim r = Q("select * from ExtLine_Table Where LineName = ?", "Test PBX")
                       ' The type is stored as "x-PBX", and the domain/realm box is written to the
                       ' Proxy column.
                       Assert.Equal({id, "x-PBX", "127.0.0.6"}, {CStr(r.Fields("LineID").Value), r.Fields("LineType").Value, r.Fields("Proxy").Value})
                       Assert.Equal("pw3", mLicense.Decrypt(r.Fields("Password").Value))

                       ' Clicking the row loads the ID and the decrypted password back into the
                       ' boxes, and turns the next save into an update.
                       ClickRow(p.grdPBX_List, 1, "Test PBX")
                       Assert.Equal({id, "pw3"}, {p.txtRemotePBX_ID.Text, p.txtPassword.Text})
                       p.txtDomainRealm.Text = "127.0.0.7"
                       Yes(AddressOf p.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(1404)}, Said())
                       ' Column 2 of the list shows the proxy, now the new address.
                       Assert.Equal("127.0.0.7", GridRow(p.grdPBX_List, 1, "Test PBX").Cells(2).Value)

                       ClickRow(p.grdPBX_List, 1, "Test PBX")
                       ' The delete shows one message naming the PBX. The row leaves both the
                       ' table and the grid.
                       Yes(AddressOf p.cmdDelete.PerformClick)
                       Assert.Equal({strCaptionTexts(1410) & " Test PBX"}, Said())
                       Assert.True(Q("select * from ExtLine_Table Where LineName = ?", "Test PBX").EOF)
                       Assert.Null(GridRow(p.grdPBX_List, 1, "Test PBX"))
                   Finally
                       ' Removes the PBX row if an assertion stopped the test before its delete.
                       Remove("select * from ExtLine_Table Where LineName = ?", "Test PBX")
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks the dial plan page's refusals for missing fields and for a repeated prefix, then
    ''' saves one prefix and deletes it through the list view.
    ''' </summary>
    <Fact>
    Public Sub DialPlanPageRefusesIncompleteOrRepeatedPrefixSavesAndDeletes()
        UI.StartProgram()
        UI.Run(Sub()
                   Dim line = Q("select * from ExtLine_Table")
                   ' A line row is inserted directly into ExtLine_Table before the page opens, so
                   ' ComboLine can offer "DP Line". Only LineID, LineName and LineType are set.
                   line.AddNew() : line.Fields("LineID").Value = 9990 : line.Fields("LineName").Value = "DP Line" : line.Fields("LineType").Value = "Line" : line.Update()
                   Dim main = Open("DialPlan")
                   Try
                       Dim d = UI.Forms.frmDialPlan
                       ' Two incomplete saves follow: first with nothing filled in, then with only
                       ' the user prefix. Each shows one message, and both are read together
                       ' below.
                       d.cmdSave.PerformClick()
                       d.txtUserPrefix.Text = "0099"
                       d.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(307), strCaptionTexts(310)}, Said())
                       d.ComboLine.SelectedItem = "DP Line" : d.txtCallPrefix.Text = "49"
                       d.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(319)}, Said())
                       ' The Prefijo column holds the user prefix. The line name and the call
                       ' prefix are stored beside it.
                       Dim r = Q("select * from DialPlan_Table Where Prefijo = ?", "0099")
                       Assert.Equal({"DP Line", "49"}, {r.Fields("LineName").Value, r.Fields("CallPrefix").Value})
                       ' The same prefix with a line chosen again is refused as a duplicate. The
                       ' message puts the prefix between two caption texts.
                       d.txtUserPrefix.Text = "0099" : d.ComboLine.SelectedItem = "DP Line"
                       d.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(308) & " 0099 " & strCaptionTexts(309)}, Said())

                       Dim item = d.ListDialPlan.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "0099")
                       item.Selected = True
                       ' The list's mouse-click handler is raised after the item is selected. The
                       ' delete question that follows names 0099.
                       Raise(d.ListDialPlan, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                       Yes(AddressOf d.cmdDelete.PerformClick)
                       Assert.Equal({strCaptionTexts(313) & " 0099 ?", strCaptionTexts(314)}, Said())
                       Assert.True(Q("select * from DialPlan_Table Where Prefijo = ?", "0099").EOF)
                       Assert.DoesNotContain("0099", d.ListDialPlan.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Finally
                       ' Cleans up both the prefix and the inserted line, even when an assertion
                       ' failed.
                       Remove("select * from DialPlan_Table Where Prefijo = ?", "0099")
                       Remove("select * from ExtLine_Table Where LineName = ?", "DP Line")
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks that a ring group needs members, that members are saved with rising priority in the
    ''' order added, and that they reload and delete cleanly.
    ''' </summary>
    <Fact>
    Public Sub RingGroupPageNeedsMembersSavesThemInOrderReloadsAndDeletes()
        UI.StartProgram()
        UI.Run(Sub()
                   AddExtensions("7701", "7702")
                   Dim main = Open("RingGroups")
                   Try
                       Dim r = UI.Forms.frmRingGroups
                       ClickHeader(r, r.grdRingGroupList)
                       r.txtRingGroupName.Text = "Test RG"
                       r.cmdSave.PerformClick()
                       ' A save with a name but no members is refused with one message.
                       Assert.Equal({strCaptionTexts(1117)}, Said())
                       ' Members are moved over one at a time in this order. The order becomes
                       ' Priority 0 for 7701 and 1 for 7702.
                       For Each ext In {"7701", "7702"}
                           r.lstAllAvailable.Items.Cast(Of ListViewItem).First(Function(i) i.Text = ext).Selected = True
                           r.cmdAdd.PerformClick()
                       Next
                       ' Process-mode index 1 is stored as ProcessMode 1 on every member row.
                       r.cmbProcessMode.SelectedIndex = 1
                       r.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(1121)}, Said())
                       Dim rows = Q("select * from RingGroups_Table Where RingGroupName = ?", "Test RG")
                       Dim saved As New List(Of String)
                       Do Until rows.EOF
                           ' Each row is flattened to Extension/Name/Priority/ProcessMode. Name
                           ' comes from the Nombre that AddExtensions set, so it reads "Name
                           ' 7701".
                           saved.Add(rows.Fields("Extension").Value & "/" & rows.Fields("Name").Value & "/" & rows.Fields("Priority").Value & "/" & rows.Fields("ProcessMode").Value)
                           rows.MoveNext()
                       Loop
                       Assert.Equal({"7701/Name 7701/0/1", "7702/Name 7702/1/1"}, saved)
                       ' Column 2 of the group list shows the caption for the chosen process mode.
                       Assert.Equal(strCaptionTexts(1113), GridRow(r.grdRingGroupList, 1, "Test RG").Cells(2).Value)

                       ClickRow(r.grdRingGroupList, 1, "Test RG")
                       Assert.Equal({"7701", "7702"}, r.lstMembers.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                       Assert.Equal(1, r.cmbProcessMode.SelectedIndex)
                       ' After the group is loaded, its members are no longer offered in
                       ' lstAllAvailable.
                       Assert.DoesNotContain("7701", r.lstAllAvailable.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                       Yes(AddressOf r.cmdDeleteRingGroup.PerformClick)
                       Assert.Equal({strCaptionTexts(1103) & " Test RG ?"}, Said())
                       Assert.True(Q("select * from RingGroups_Table Where RingGroupName = ?", "Test RG").EOF)
                       Assert.Null(GridRow(r.grdRingGroupList, 1, "Test RG"))
                   Finally
                       Remove("select * from RingGroups_Table Where RingGroupName = ?", "Test RG")
                       ' Both test extensions are removed with one query and two parameters.
                       Remove("select * from Login_Table Where Login = ? or Login = ?", "7701", "7702")
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks that the queue page refuses a music file that does not exist, then saves the queue
    ''' with one agent, reloads it and deletes it from both queue tables.
    ''' </summary>
    <Fact>
    Public Sub QueuePageRefusesMissingMusicSavesAgentsReloadsAndDeletes()
        UI.StartProgram()
        UI.Run(Sub()
                   AddExtensions("7701")
                   Dim main = Open("QueueGroups")
                   Try
                       Dim qu = UI.Forms.frmQueue
                       ' The first path names a file that is not in SystemMsg. The refusal message
                       ' ends with that path on a new line.
                       Dim missing = UI.Home & "\SystemMsg\none.wav", music = UI.Home & "\SystemMsg\Hold.wav"
                       qu.txtQueueName.Text = "Test Q" : qu.txtInboundTelNb.Text = "500" : qu.txtQueueMusic.Text = missing
                       qu.lstAllAvailable.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "7701").Selected = True
                       qu.cmdAdd.PerformClick()
                       ' Process-mode index 2 is stored as ProcessMode 2.
                       qu.cmbProcessMode.SelectedIndex = 2
                       qu.cmdSave.PerformClick()
                       Assert.Equal({strCaptionTexts(1172) & vbNewLine & missing}, Said())
                       qu.txtQueueMusic.Text = music
                       qu.cmdSave.PerformClick()
                       ' A successful save shows no message box at all. Its only trace is the
                       ' status line on frmStart.
                       Assert.Empty(Said())
                       ' The save's log line is expected at index 0, so the page must put new
                       ' entries at the top of lstLogstatus.
                       Assert.Equal("Queue Test Q updated", UI.Forms.frmStart.lstLogstatus.Items(0))
                       Dim r = Q("select * from Queue_Table Where QueueName = ?", "Test Q")
                       Assert.Equal({"500", "2", music}, {r.Fields("InboundTelNb").Value, CStr(r.Fields("ProcessMode").Value), r.Fields("QueueMusicFile").Value})
                       r = Q("select * from QueueDetail_Table Where QueueName = ?", "Test Q")
                       ' QueueAgent takes the extension's name from Login_Table.
                       Assert.Equal({"7701", "Name 7701"}, {r.Fields("Extension").Value, r.Fields("QueueAgent").Value})

                       ClickRow(qu.grdQueueList, 1, "Test Q")
                       Assert.Equal({"500", music}, {qu.txtInboundTelNb.Text, qu.txtQueueMusic.Text})
                       Assert.Equal({"7701"}, qu.lstMembers.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                       Assert.Equal(2, qu.cmbProcessMode.SelectedIndex)
                       ' On the queue form this button is named cmdDeleteRingGroup. It removes
                       ' both the Queue_Table and the QueueDetail_Table rows.
                       Yes(AddressOf qu.cmdDeleteRingGroup.PerformClick)
                       Assert.Equal({strCaptionTexts(1179) & " -> Test Q"}, Said())
                       Assert.True(Q("select * from Queue_Table Where QueueName = ?", "Test Q").EOF)
                       Assert.True(Q("select * from QueueDetail_Table Where QueueName = ?", "Test Q").EOF)
                       Assert.Null(GridRow(qu.grdQueueList, 1, "Test Q"))
                   Finally
                       ' Both tables are cleaned, because a failed delete could leave either one
                       ' behind.
                       Remove("select * from Queue_Table Where QueueName = ?", "Test Q")
                       Remove("select * from QueueDetail_Table Where QueueName = ?", "Test Q")
                       Remove("select * from Login_Table Where Login = ?", "7701")
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Schedules one answer-machine slot, checks that both kinds of overlap are refused, deletes
    ''' the slot, then activates the machine and confirms the settings reload.
    ''' </summary>
    <Fact>
    Public Sub AnswerMachinePageSchedulesRefusesOverlapDeletesAndActivates()
        UI.StartProgram()
        UI.Run(Sub()
                   Dim row = Q("select * from SipServer_Table Where DNu = 1")
                   ' The four SipServer_Table fields that the activate save writes are kept in
                   ' this order. The three module globals are kept too, so Finally can restore
                   ' both the row and the in-memory state.
                   Dim keep = {"AnswerMachine", "RecordMessage", "AnswerMachineMusic", "AnswerMachineRecordTimeout"}.Select(Function(f) row.Fields(f).Value).ToArray()
                   Dim aktive = AnswerMachineAktive, leave = AnswerMachineLeaveMessage, timeout = nRecordMessageTimeOut
                   Dim main = Open("AnswerMachine")
                   Try
                       Dim a = UI.Forms.frmAnswerMachine
                       ' A save with nothing chosen gives one message.
                       a.cmdSaveNewTime.PerformClick()
                       Assert.Equal({strCaptionTexts(164)}, Said())
                       ' Index 7 is used, and its shown text is read from the combo. That text is
                       ' stored as AktDay with DayNb 7, as asserted below.
                       a.cmbWeekDay.SelectedIndex = 7
                       Dim sunday = a.cmbWeekDay.Text
                       ' Only the time of day matters here: the slot runs from 3:00 to 3:30.
                       a.dtpStartTime.Value = New Date(2013, 3, 1, 3, 0, 0) : a.dtpEndTime.Value = New Date(2013, 3, 1, 3, 30, 0)
                       Yes(AddressOf a.cmdSaveNewTime.PerformClick)
                       ' The confirmation quotes the day and the start and end times as the
                       ' pickers format them.
                       Assert.Equal({strCaptionTexts(171) & " " & sunday & " " & a.dtpStartTime.Text & " - " & a.dtpEndTime.Text & " ?"}, Said())
                       Dim slot = GridRow(a.grdAnswerMachine, 1, sunday)
                       ' FormatDateTime with ShortTime gives the same culture format as the grid's
                       ' start column.
                       Assert.Equal(FormatDateTime(#3:00:00 AM#, DateFormat.ShortTime), slot.Cells(2).Value)
                       Assert.Equal(7, Q("select * from AnswerMachine_Table Where AktDay = ?", sunday).Fields("DayNb").Value)
                       ' A 3:15 to 4:00 slot starts inside the saved one. Single() also fails if
                       ' more than one message appears.
                       a.dtpStartTime.Value = New Date(2013, 3, 1, 3, 15, 0) : a.dtpEndTime.Value = New Date(2013, 3, 1, 4, 0, 0)
                       a.cmdSaveNewTime.PerformClick()
                       Assert.StartsWith(strCaptionTexts(168), Said().Single())
                       ' A 2:45 to 3:45 slot starts before the saved slot and encloses all of 3:00
                       ' to 3:30.
                       a.dtpStartTime.Value = New Date(2013, 3, 1, 2, 45, 0) : a.dtpEndTime.Value = New Date(2013, 3, 1, 3, 45, 0)
                       a.cmdSaveNewTime.PerformClick()
                       Assert.StartsWith(strCaptionTexts(168), Said().Single())
                       ClickRow(a.grdAnswerMachine, 1, sunday)
                       Yes(AddressOf a.cmdDeleteTime.PerformClick)
                       ' The delete question is checked only by its start, because it also carries
                       ' formatted times. The second message is checked in full.
                       Dim told = Said()
                       Assert.StartsWith(strCaptionTexts(173) & " " & sunday, told(0))
                       Assert.Equal({strCaptionTexts(174)}, told.Skip(1))
                       Assert.True(Q("select * from AnswerMachine_Table Where AktDay = ?", sunday).EOF)
                       Assert.Null(GridRow(a.grdAnswerMachine, 1, sunday))

                       a.txtAnswerMachineWave.Text = UI.Home & "\SystemMsg\Hold.wav"
                       a.chkAnswerMachine.Checked = True : a.chkLeaveMessage.Checked = True : a.txtAnswermachineTimeout.Text = "30"
                       Yes(AddressOf a.cmdSaveActivate.PerformClick)
                       Assert.Equal({strCaptionTexts(508), strCaptionTexts(162)}, Said())
                       ' Activating sets the module globals as well as the row.
                       Assert.True(AnswerMachineAktive And AnswerMachineLeaveMessage)
                       Open("AnswerMachine")
                       a = UI.Forms.frmAnswerMachine
                       Assert.True(a.chkAnswerMachine.Checked And a.chkLeaveMessage.Checked)
                       Assert.Equal({UI.Home & "\SystemMsg\Hold.wav", "30"}, {a.txtAnswerMachineWave.Text, a.txtAnswermachineTimeout.Text})
                   Finally
                       ' The slot is removed by DayNb, so it is found whatever caption the day
                       ' has.
                       Remove("select * from AnswerMachine_Table Where DayNb = ?", 7)
                       row = Q("select * from SipServer_Table Where DNu = 1")
                       ' Field names are listed in the same order as keep, so index i restores the
                       ' right field.
                       For i = 0 To 3
                           row.Fields({"AnswerMachine", "RecordMessage", "AnswerMachineMusic", "AnswerMachineRecordTimeout"}(i)).Value = keep(i)
                       Next
                       row.Update()
                       AnswerMachineAktive = aktive : AnswerMachineLeaveMessage = leave : nRecordMessageTimeOut = timeout
                       main.btnExit.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Replaces forbiddenCounties.txt with two test countries and imports them. Then it toggles a
    ''' country on the security page and adds and deletes a country through the modal dialog.
    ''' </summary>
    <Fact>
    Public Sub SecurityPageForbidsACountryAndItsDialogAddsAndDeletesCountries()
        UI.StartProgram()
        ' The shipped list is read before any change, so Finally can write it back.
        Dim list = Path.Combine(UI.Home, "forbiddenCounties.txt")
        Dim shipped = File.ReadAllLines(list)
        ' main lives outside the lambdas so Finally can close the page even after a failure.
        Dim main As frmMainForm = Nothing
        Try
            UI.Run(Sub()
                       ' Both countries sit under one continent, Zeta. The lookups below find Zeta
                       ' as a root node and Alphaland under it.
                       File.WriteAllLines(list, {"Zeta,Alphaland,991", "Zeta,Betaland,992"})
                       ' The import fills ForbiddenCountries_Table from the file. Said drains any
                       ' messages it shows.
                       mAddRecords.AddForbiddenCountries()
                       Said()
                       main = Open("Safety")
                       Dim zeta = UI.Forms.frmSecurity.TreeView1.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Zeta")
                       Dim alpha = zeta.Nodes.Cast(Of TreeNode).First(Function(n) n.Name = "Alphaland")
                       ' Checking or unchecking a node writes CallsAllowed at once, with no save
                       ' button.
                       alpha.Checked = True
                       Assert.True(CBool(Q("select * from ForbiddenCountries_Table Where Country = ?", "Alphaland").Fields("CallsAllowed").Value))
                       alpha.Checked = False
                       Assert.False(CBool(Q("select * from ForbiddenCountries_Table Where Country = ?", "Alphaland").Fields("CallsAllowed").Value))
                   End Sub)
            ' The modal dialog is opened from the test thread, because the click blocks on the
            ' program's thread until the dialog closes.
            Dim dlg = DirectCast(OpenModal("frmAddCountry", Sub() UI.Forms.frmSecurity.btnEditCountries.PerformClick()), frmAddCountry)
            UI.Run(Sub()
                       ' Adding with no continent chosen gives one message.
                       dlg.btnAddCountries.PerformClick()
                       Assert.Equal({strCaptionTexts(809)}, Said())
                       dlg.cmbContinent.SelectedItem = "Zeta"
                       ' Choosing Zeta fills the grid with the two imported countries.
                       Assert.Equal(2, dlg.grdCountry.Rows.Count)
                       dlg.txtCountry.Text = "Gammaland" : dlg.txtPrefix.Text = "999" : dlg.chkAllowCalls.Checked = True
                       dlg.btnAddCountries.PerformClick()
                       Assert.Equal({strCaptionTexts(816)}, Said())
                       Assert.True(CBool(Q("select * from ForbiddenCountries_Table Where Country = ?", "Gammaland").Fields("CallsAllowed").Value))
                       ClickRow(dlg.grdCountry, 1, "Gammaland")
                       Yes(AddressOf dlg.btnDelete.PerformClick)
                       ' The delete question lists the continent, then the country with its
                       ' prefix, each on its own line.
                       Assert.Equal({strCaptionTexts(817) & vbCrLf & "Zeta" & vbCrLf & "Gammaland 999"}, Said())
                       Assert.True(Q("select * from ForbiddenCountries_Table Where Country = ?", "Gammaland").EOF)
                       Assert.Equal(2, dlg.grdCountry.Rows.Count)
                       ' Exit closes the dialog, which lets the blocked click return so CloseModal
                       ' can finish.
                       dlg.btnExit.PerformClick()
                   End Sub)
            CloseModal("frmAddCountry")
        Finally
            ' Cleanup goes back onto the program's thread, where the SettingsHub helpers run.
            UI.Run(Sub()
                       Remove("select * from ForbiddenCountries_Table Where Continent = ?", "Zeta")
                       File.WriteAllLines(list, shipped)
                       If main IsNot Nothing Then main.btnExit.PerformClick()
                   End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the registration dialog from the license page, and checks that activation with an
    ''' empty key and with a malformed key fails with the program's own messages and leaves nothing
    ''' activated.
    ''' </summary>
    <Fact>
    Public Sub LicensePageActivationFailsWithTheProgramsOwnMessage()
        UI.StartProgram()
        Dim main As frmMainForm = Nothing
        Try
            UI.Run(Sub()
                       main = Open("License")
                       Assert.True(UI.Forms.frmLicense.cmdActivate.Visible)
                   End Sub)
            ' Said runs on the test thread right after the dialog appears, and drops messages
            ' shown while it opened.
            Dim reg = DirectCast(OpenModal("frmRegister", Sub() UI.Forms.frmLicense.cmdActivate.PerformClick()), frmRegister)
            Said()
            UI.Run(Sub()
                       ' Each attempt first requires the link to be enabled, then raises its click
                       ' with the first link.
                       Dim click = Sub()
                                       Assert.True(reg.lnkActivate.Enabled)
                                       Raise(reg.lnkActivate, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(reg.lnkActivate.Links(0)))
                                   End Sub
                       click()
                       Assert.Equal({strCaptionTexts(1331)}, Said())
                       ' The text box reports 29 characters for 25 typed, so it inserts four of
                       ' its own.
                       reg.txtRegisterKey.Text = "ABCDE12345ABCDE12345ABCDE"
                       Assert.Equal(29, reg.txtRegisterKey.TextLength)
                       click()
                       ' The malformed key produces the same message twice.
                       Assert.Equal({strCaptionTexts(1332), strCaptionTexts(1332)}, Said())
                       ' After the failed attempts, neither the bActivated flag nor that file in
                       ' the home folder may exist.
                       Assert.False(bActivated Or File.Exists(Path.Combine(UI.Home, "garmeRo.y")))
                       ' Ok shows only after an activation; the window's close box ends it.
                       reg.Close()
                   End Sub)
            CloseModal("frmRegister")
        Finally
            UI.Run(Sub() If main IsNot Nothing Then main.btnExit.PerformClick())
        End Try
    End Sub
End Class

''' <summary>
''' Opens settings pages as frmMainForm's tree does, raises the events a user's click raises, and
''' reads and cleans pbx.pck through the program's ADODB layer. Runs on the program's thread
''' unless said otherwise.
''' </summary>
Public MustInherit Class SettingsHub
    ''' <summary>
    ''' Written by the click that runs on the program's thread through BeginInvoke, and read by
    ''' CloseModal on the test thread. OpenModal resets both before each use.
    ''' </summary>
    Private Shared ModalError As Exception, ModalDone As Boolean

    ''' <summary>
    ''' Only root nodes of the tree are searched by Tag, and First throws when none matches. The
    ''' main form is shown first, and Said drops messages the page showed while loading.
    ''' </summary>
    Protected Shared Function Open(tag As String) As frmMainForm
        Dim main = UI.Forms.frmMainForm
        If Not main.Visible Then main.Show()
        Dim node = main.TreeView1.Nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = tag)
        ' Invoking the protected OnNodeMouseClick raises the NodeMouseClick event that a real
        ' click raises.
        Raise(main.TreeView1, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
        Said()
        Return main
    End Function

    Protected Shared Sub Raise(target As Object, method As String, e As EventArgs)
        ' Finds a non-public instance method by name and calls it with the one event argument. A
        ' wrong name leaves GetMethod returning Nothing, so the call fails.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>The page's click and double-click handlers of grid, for a column header with no row
    ''' selected, which the page ignores. Mono's grid raises no cell click for a header, so they are called.</summary>
    Protected Shared Sub ClickHeader(page As Form, grid As DataGridView)
        ' Selection and the current cell are cleared first, so the handlers see no row selected.
        grid.ClearSelection()
        grid.CurrentCell = Nothing
        For Each handler In {"_CellClick", "_CellDoubleClick"}
            ' Handler names are the grid's Name plus the suffix, for example grdLines_CellClick. A
            ' page that lacks either handler is skipped.
            Dim m = page.GetType().GetMethod(grid.Name & handler, BindingFlags.NonPublic Or BindingFlags.Instance)
            ' Row index -1 marks a column-header click.
            If m IsNot Nothing Then m.Invoke(page, {grid, New DataGridViewCellEventArgs(0, -1)})
        Next
    End Sub

    Protected Shared Function GridRow(grid As DataGridView, col As Integer, text As String) As DataGridViewRow
        ' Cell values are compared as text through CStr. The first match wins, and Nothing is
        ' returned when no row matches.
        Return grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(col).Value) = text)
    End Function

    Protected Shared Sub ClickRow(grid As DataGridView, col As Integer, text As String)
        Dim row = GridRow(grid, col, text)
        ' The current cell and the selection are set before the event, because page handlers read
        ' them. An unknown text makes row Nothing and throws here.
        grid.CurrentCell = row.Cells(col)
        row.Selected = True
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(col, row.Index))
    End Sub

    ''' <summary>Message boxes shown since the last call.</summary>
    Protected Shared Function Said() As String()
        Return UI.TakeMessages().ToArray()
    End Function

    ''' <summary>Clicks with the message boxes answered Yes.</summary>
    Protected Shared Sub Yes(click As Action)
        ' Answer is Yes only for this click. Finally restores OK even when the click throws.
        UI.Answer = DialogResult.Yes
        Try
            click()
        Finally
            UI.Answer = DialogResult.OK
        End Try
    End Sub

    Protected Shared Function Q(sql As String, ParamArray args() As Object) As ADODB.Recordset
        ' Runs on the program's connection oConn.
        Dim cmd As New ADODB.Command With {.ActiveConnection = oConn, .CommandText = sql}
        For Each a In args
            ' Each argument is bound in order to a ? placeholder as a wide-text input of size 255.
            ' Numbers such as 7 are sent this way too.
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, a))
        Next
        Dim rs As New ADODB.Recordset
        ' A dynamic cursor with optimistic locking lets callers edit, add and delete through the
        ' returned recordset with Update, AddNew and Delete.
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Return rs
    End Function

    Protected Shared Sub Remove(sql As String, ParamArray args() As Object)
        ' args is passed on as the array, so Q receives the same parameters.
        Dim rs = Q(sql, args)
        Do Until rs.EOF
            ' Each matching row is deleted in turn, and MoveNext steps past it until EOF.
            rs.Delete()
            rs.MoveNext()
        Loop
    End Sub

    ''' <summary>Extensions (Login_Table rows) the pages offer as call targets and members.</summary>
    Protected Shared Sub AddExtensions(ParamArray logins() As String)
        ' Every row is opened only to get an updatable recordset for AddNew.
        Dim rs = Q("select * from Login_Table")
        For Each ext In logins
            ' Each login gets the Nombre "Name " plus the login, which the ring-group and queue
            ' tests expect back.
            rs.AddNew() : rs.Fields("Login").Value = ext : rs.Fields("Nombre").Value = "Name " & ext : rs.Update()
        Next
    End Sub

    ''' <summary>
    ''' From the test thread: clicks (from the message loop, as a user does) what opens a modal
    ''' form and returns that form once its Load has finished.
    ''' </summary>
    Protected Shared Function OpenModal(name As String, click As Action) As Form
        ' Both flags are reset so an earlier modal's result cannot leak into this one.
        ModalError = Nothing : ModalDone = False
        ' BeginInvoke posts the click so UI.Run returns at once. A direct call would block inside
        ' ShowDialog until the form closed. Exceptions are caught into ModalError, because nothing
        ' else on that thread would report them.
        UI.Run(Sub() UI.Forms.frmStart.BeginInvoke(New Action(Sub()
                                                                   Try
                                                                       click()
                                                                   Catch ex As Exception
                                                                       ModalError = ex
                                                                   End Try
                                                                   ' This is set only once the click returns, which is
                                                                   ' after the modal form has closed.
                                                                   ModalDone = True
                                                               End Sub)))
        Dim found As Form = Nothing
        UI.WaitFor(Function()
                       Dim open = Application.OpenForms.Cast(Of Form).ToList()
                       found = open.FirstOrDefault(Function(f) f.Name = name AndAlso f.Visible)
                       ' It waits until the named form is visible and no message box is open, so a
                       ' message shown during Load is handled before the form is handed back.
                       Return found IsNot Nothing AndAlso Not open.Any(Function(f) f.GetType().Name = "MessageBoxForm")
                   End Function)
        Return found
    End Function

    ''' <summary>From the test thread: waits until the modal form is gone and its click ended well.</summary>
    Protected Shared Sub CloseModal(name As String)
        ' Both conditions are needed: the form must be gone, and the posted click must have
        ' returned.
        UI.WaitFor(Function() ModalDone AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = name))
        ' Rethrows on the test thread and keeps the original exception as the inner one, with its
        ' stack.
        If ModalError IsNot Nothing Then Throw New Exception(ModalError.Message, ModalError)
    End Sub
End Class
