''' <summary>
''' Starts the PBX as frmStart does once the licence has let it (listen IP and SIP port stored in
''' SipServer_Table and shown in frmStart, then StartPBX on the program's thread) with the rows a
''' test adds, and on Dispose stops it and takes the rows and settings back.
''' </summary>
Friend Class Pbx
    Implements IDisposable
    Public ReadOnly Port As Integer
    Private ReadOnly Rows As New List(Of ADODB.Recordset)
    Private ReadOnly Phones As New List(Of SipPhone)
    Private ReadOnly Saved As New Dictionary(Of String, Object)

    Public Sub New()
        UI.StartProgram()
        Dim u As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
        Port = CType(u.Client.LocalEndPoint, IPEndPoint).Port
        u.Close()
        Setting("ListenIP", "127.0.0.1")
        Setting("SipListenPort", CStr(Port))
    End Sub

    ''' <summary>The program's engine wrapper (frmStart.m_objServerExCOM); on the program's thread only.</summary>
    Public Shared ReadOnly Property Ex As cServerExCOM
        Get
            Return CType(GetType(frmStart).GetField("m_objServerExCOM", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(UI.Forms.frmStart), cServerExCOM)
        End Get
    End Property

    ''' <summary>The program's call records (cCallList), read on its thread.</summary>
    Public Shared Function Calls() As List(Of cCallData)
        Return UI.Run(Function() Ex.m_objCallsession.m_objCallList.m_objCallList.Values.Cast(Of cCallData).ToList())
    End Function

    ''' <summary>Column 0 and 3 (call id, state) of grdCalls.</summary>
    Public Shared Function Grid() As List(Of String)
        Return UI.Run(Function() UI.Forms.frmStart.grdCalls.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString() & " " & CStr(r.Cells(3).Value)).ToList())
    End Function

    ''' <summary>Writes a SipServer_Table (DNu = 1) value, keeping the old one for Dispose.</summary>
    Public Sub Setting(name As String, value As Object)
        UI.Run(Sub()
                   Dim rs As New ADODB.Recordset
                   rs.Open("select * from SipServer_Table Where DNu = 1", oConn, 2, 3)
                   If Not Saved.ContainsKey(name) Then Saved(name) = rs.Fields(name).Value
                   rs.Fields(name).Value = value
                   rs.Update()
               End Sub)
    End Sub

    ''' <summary>Adds a row through a recordset's AddNew/Update, as the settings pages write them.</summary>
    Public Sub Row(table As String, ParamArray values() As Object)
        UI.Run(Sub()
                   Dim rs As New ADODB.Recordset
                   rs.Open("select * from " & table, oConn, 2, 3)
                   rs.AddNew()
                   For i = 0 To values.Length - 1 Step 2
                       rs.Fields(values(i)).Value = values(i + 1)
                   Next
                   rs.Update()
                   Rows.Add(rs)
               End Sub)
    End Sub

    Public Sub Extension(ParamArray logins() As String)
        For Each l In logins
            Row("Login_Table", "Login", l, "Password", "pw", "Nombre", "Name " & l, "Alias", "A" & l, "Codec", "324")
        Next
    End Sub

    ''' <summary>A line (LineType 'Line') whose proxy is the phone given, routing incoming calls by IncallType/IncallTo.</summary>
    Public Sub Line(id As Integer, name As String, proxy As SipPhone, incallType As String, incallTo As String, Optional type As String = "Line")
        Row("ExtLine_Table", "LineID", id, "LineName", name, "UserName", "u" & id, "AuthUser", "u" & id, "Password", "", "Codec", "324",
            "DisplayName", name, "IncallTo", incallTo, "IncallType", incallType, "Proxy", "127.0.0.1:" & proxy.Port,
            "DomainRealm", If(type = "Line", "127.0.0.1", "127.0.0.1:" & proxy.Port), "RegOnStartUp", True, "LineType", type)
    End Sub

    Public Function Phone(user As String) As SipPhone
        Dim p As New SipPhone(user, Port)
        Phones.Add(p)
        Return p
    End Function

    ''' <summary>A phone registered as the extension user.</summary>
    Public Function Registered(user As String) As SipPhone
        Dim p = Phone(user)
        p.Register()
        p.Expect("200")
        Return p
    End Function

    Public Sub Start()
        UI.Run(Sub()
                   PBX_ListenIP = "127.0.0.1"
                   UI.Forms.frmStart.txtListenIP.Text = "127.0.0.1"
                   UI.Forms.frmStart.txtSipPort.Text = CStr(Port)
                   UI.Forms.frmStart.StartPBX()
               End Sub)
    End Sub

    Public Sub [Stop]()
        UI.Run(Sub() UI.Forms.frmStart.StopPBX())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
        For Each p In Phones
            p.Dispose()
        Next
        UI.Run(Sub()
                   For Each rs In Rows
                       rs.Delete()
                   Next
                   Ex.m_objCallsession.m_objCallList.m_objCallList.Clear()   ' calls a failed test left behind
                   UI.Forms.frmStart.txtListenIP.Text = ""
                   UI.Forms.frmStart.txtSipPort.Text = ""
               End Sub)
        For Each kv In Saved
            Setting(kv.Key, kv.Value)
        Next
    End Sub
End Class

''' <summary>
''' The call flows through the SIP engine as phones and lines drive them: SIP over UDP on
''' 127.0.0.1, seen in the program's own state (users, grids, call records, files) and the replies.
''' </summary>
Public Class CallFlowTests
    Inherits SettingsHub

    Private Shared Function GridHas(grid As Func(Of frmStart, DataGridView), col0 As String, Optional state As String = Nothing) As Boolean
        Return UI.Run(Function() grid(UI.Forms.frmStart).Rows.Cast(Of DataGridViewRow).Any(
                          Function(r) CStr(r.Cells(0).Value) = col0 AndAlso (state Is Nothing OrElse CStr(r.Cells(2).Value) = state)))
    End Function

    ''' <summary>The start loads prompts, extensions, lines, gateways and queues; the stop ends it all.</summary>
    <Fact>
    Public Sub StartLoadsEverythingAndStopEndsIt()
        Using p As New Pbx
            p.Extension("201", "202")
            Dim provider = p.Phone("provider"), ata = p.Phone("ata")
            p.Line(7, "Provider", provider, "4", "Sales")
            p.Line(8, "Ata", ata, "1", "201", "ATA")
            p.Row("Queue_Table", "QueueName", "Sales", "QueueMusicFile", UI.Home & "\SystemMsg\Hold.wav")
            p.Row("QueueDetail_Table", "QueueName", "Sales", "Extension", "202")
            p.Start()
            provider.Expect("REGISTER")   ' the line registers with its proxy (answered 200)
            UI.WaitFor(Function() GridHas(Function(f) f.grdLines, "7", "Registered") AndAlso GridHas(Function(f) f.grdLines, "8", "Loaded"))
            UI.Run(Sub()
                       Assert.True(bStatusRun)
                       Assert.True(wavThanks_For_CallingID > 0 AndAlso wav32 > 0 AndAlso aktHoldToneID > 0)
                       Dim users As New ArrayList
                       Pbx.Ex.GetUserAll(users)
                       Assert.Subset(New HashSet(Of String)(users.Cast(Of String)), New HashSet(Of String)({"201", "202", "u8"}))
                       Assert.NotNull(Pbx.Ex.m_objQueueList.FindQueue("sales"))
                   End Sub)
            p.Stop()
            UI.Run(Sub()
                       Assert.False(bStatusRun)
                       Assert.True(UI.Forms.frmStart.BtnStart.Enabled)
                       Assert.Equal(0, UI.Forms.frmStart.grdLines.RowCount)
                       Dim users As New ArrayList
                       Pbx.Ex.GetUserAll(users)
                       Assert.Empty(users)
                   End Sub)
            Dim phone = p.Phone("201")
            phone.Register()
            Assert.Throws(Of TimeoutException)(Sub() phone.Expect("200", seconds:=1))

            ' A line routed to a queue that does not exist stops the start: no gateway follows.
            p.Line(9, "NoQueue", provider, "4", "Nobody")
            p.Start()
            UI.Run(Sub()
                       Assert.Contains(strCaptionTexts(48), Said())
                       Assert.True(UI.Forms.frmStart.BtnStart.Enabled)
                       Assert.Equal(0, UI.Forms.frmStart.grdLines.RowCount)
                   End Sub)
        End Using
    End Sub

    ''' <summary>A known extension registers and is listed; an unknown login is refused and not listed.</summary>
    <Fact>
    Public Sub ExtensionRegistersUnknownLoginDoesNot()
        Using p As New Pbx
            p.Extension("201")
            p.Start()
            For Each run In {1, 2}   ' the count starts again after a stop
                p.Registered("201")
                UI.WaitFor(Function() GridHas(Function(f) f.grdUser, "201"))
                Assert.Equal("1", UI.Run(Function() UI.Forms.frmStart.bezRegisteredUser.Text))
                If run = 1 Then p.Stop() : p.Start()
            Next
            Dim stranger = p.Phone("999")
            stranger.Register()
            stranger.Expect("404")
            Assert.False(GridHas(Function(f) f.grdUser, "999"))
        End Using
    End Sub

    ''' <summary>Answers a call the PBX offers the phone and waits for the ACK.</summary>
    Private Shared Function Answer(phone As SipPhone) As SipCall
        Dim inv = phone.Expect("INVITE")
        Dim c = phone.Reply(inv, 200)
        phone.Expect("ACK")
        Return c
    End Function

    ''' <summary>Waits for the 200 to the phone's INVITE and acknowledges it.</summary>
    Private Shared Sub Connected(phone As SipPhone, c As SipCall)
        phone.Expect("200", c)
        phone.InDialog(c, "ACK")
    End Sub

    ''' <summary>Both records of the calls bound to each other, connected, in one session.</summary>
    Private Shared Function Bridged(idA As Integer, idB As Integer) As Boolean
        Dim a = Pbx.Calls().FirstOrDefault(Function(c) c.m_nCallId = idA), b = Pbx.Calls().FirstOrDefault(Function(c) c.m_nCallId = idB)
        Return a IsNot Nothing AndAlso b IsNot Nothing AndAlso a.m_objBindCallData Is b AndAlso b.m_objBindCallData Is a AndAlso
            a.m_bConnected AndAlso b.m_bConnected AndAlso a.m_nSessionId = b.m_nSessionId AndAlso a.m_nSessionId <> -1 AndAlso
            UI.Run(Function() Pbx.Ex.GetCallSession(idA) = a.m_nSessionId AndAlso Pbx.Ex.GetCallSession(idB) = a.m_nSessionId)
    End Function

    ''' <summary>Ringing reaches the caller, the answer bridges both legs, hold and unhold, hang-up closes both.</summary>
    <Fact>
    Public Sub ExtensionCallsExtension()
        Using p As New Pbx
            p.Extension("201", "202")
            p.Start()
            Dim a = p.Registered("201"), b = p.Registered("202")
            Dim ca = a.Invite("202")
            Dim inv = b.Expect("INVITE")
            b.Reply(inv, 180)
            a.Expect("180", ca)
            Dim ids = Pbx.Calls().Select(Function(c) c.m_nCallId).OrderBy(Function(i) i).ToArray()
            Assert.Equal({ids(0) & " Calling"}, Pbx.Grid())
            Dim cb = b.Reply(inv, 200)
            Connected(a, ca)
            b.Expect("ACK")
            UI.WaitFor(Function() Bridged(ids(0), ids(1)) AndAlso Pbx.Grid().SequenceEqual({ids(0) & " Connected"}))
            a.Hold(ca, True)
            a.Expect("200", ca)
            UI.WaitFor(Function() Pbx.Grid()(0) = ids(0) & " OnHold" AndAlso Pbx.Ex.GetCallSession(ids(1)) = aktHoldToneID)
            a.Hold(ca, False)
            a.Expect("200", ca)
            UI.WaitFor(Function() Pbx.Grid()(0) = ids(0) & " OffHold" AndAlso Bridged(ids(0), ids(1)))
            a.InDialog(ca, "BYE")
            a.Expect("200", ca)
            b.Expect("BYE", cb)
            UI.WaitFor(Function() Pbx.Calls().Count = 0 AndAlso Pbx.Grid().Count = 0)
        End Using
    End Sub

    ''' <summary>A dial-plan prefix sends the number through its line's proxy; an x-PBX route dials the remote PBX's URI.</summary>
    <Fact>
    Public Sub ExtensionDialsOutByPrefix()
        Using p As New Pbx
            p.Extension("201")
            Dim provider = p.Phone("provider"), remote = p.Phone("remote")
            p.Line(7, "Provider", provider, "1", "201")
            p.Line(9, "Remote", remote, "1", "201", "x-PBX")
            p.Row("DialPlan_Table", "Prefijo", "9", "CallPrefix", "", "LineName", "Provider")
            p.Row("DialPlan_Table", "Prefijo", "8", "CallPrefix", "", "LineName", "Remote")
            p.Start()
            Dim a = p.Registered("201")
            Dim c1 = a.Invite("95551234")
            Dim inv = provider.Expect("INVITE")
            Assert.StartsWith("INVITE sip:5551234@127.0.0.1 ", inv.Text)
            provider.Reply(inv, 200)
            Connected(a, c1)
            a.InDialog(c1, "BYE")
            provider.Expect("BYE")
            Dim c2 = a.Invite("8300")
            inv = remote.Expect("INVITE")
            Assert.StartsWith("INVITE sip:8300@127.0.0.1:" & remote.Port & " ", inv.Text)
            Assert.Contains("<sip:201@127.0.0.1>", inv("From"))
            remote.Reply(inv, 200)
            Connected(a, c2)
            a.InDialog(c2, "BYE")
            remote.Expect("BYE")
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
        End Using
    End Sub

    ''' <summary>The call record whose user or caller id is the one given.</summary>
    Private Shared Function Leg(user As String) As cCallData
        Return Pbx.Calls().First(Function(c) c.m_sUserId = user OrElse c.m_sCallerId = user)
    End Function

    ''' <summary>A call from a line reaches the user, ring group, queue or automatic operator its line names; reject refuses it.</summary>
    <Fact>
    Public Sub LineCallReachesItsTarget()
        Using p As New Pbx
            p.Extension("201", "202")
            Dim toUser = p.Phone("5550001"), toGroup = p.Phone("5550002"), toQueue = p.Phone("5550003"), toMenu = p.Phone("5550004"), refused = p.Phone("5550005")
            p.Line(11, "L11", toUser, "1", "201")
            p.Line(12, "L12", toGroup, "2", "Team")
            p.Line(13, "L13", toQueue, "4", "Sales")
            p.Line(14, "L14", toMenu, "5", "Menu")
            p.Line(15, "L15", refused, "0", "")
            p.Row("RingGroups_Table", "RingGroupName", "Team", "Extension", "201")
            p.Row("RingGroups_Table", "RingGroupName", "Team", "Extension", "202")
            p.Row("Queue_Table", "QueueName", "Sales", "QueueMusicFile", UI.Home & "\SystemMsg\Hold.wav")
            p.Row("QueueDetail_Table", "QueueName", "Sales", "Extension", "202")
            p.Row("AutOperator_Table", "AutOperatorName", "Menu", "DigitPlayWave", UI.Home & "\SystemMsg\English\ActivateAutAttent.wav")
            p.Row("AutOperatorDetail_Table", "AutOperatorName", "Menu", "Digit", "1", "DigitUser", "202")
            p.Start()
            Dim e201 = p.Registered("201"), e202 = p.Registered("202")

            ' Connect to user: 201 rings with the caller's number behind a 0.
            Dim c = toUser.Invite("u11")
            Dim inv = e201.Expect("INVITE")
            Assert.Contains("<sip:05550001@", inv("From"))
            e201.Reply(inv, 200)
            Connected(toUser, c)
            toUser.InDialog(c, "BYE")
            e201.Expect("BYE")

            ' Ring group: both members ring, the first to answer gets the call, the other is cancelled.
            c = toGroup.Invite("u12")
            e201.Expect("INVITE")
            e202.Reply(e202.Expect("INVITE"), 200)
            Connected(toGroup, c)
            e201.Expect("CANCEL")
            toGroup.InDialog(c, "BYE")
            e202.Expect("BYE")

            ' Queue: the caller is answered and waits, the agent rings.
            c = toQueue.Invite("u13")
            Connected(toQueue, c)
            e202.Expect("INVITE")
            toQueue.InDialog(c, "BYE")
            e202.Expect("CANCEL")

            ' Automatic operator: the caller is answered with the menu; digit 1 rings 202.
            c = toMenu.Invite("u14")
            Connected(toMenu, c)
            toMenu.Digit(c, "1")
            Answer(e202)
            UI.WaitFor(Function() Bridged(Leg("05550004").m_nCallId, Leg("202").m_nCallId))
            toMenu.InDialog(c, "BYE")
            e202.Expect("BYE")

            ' Reject: refused at once.
            c = refused.Invite("u15")
            refused.Expect("486", c)
            UI.WaitFor(Function() Pbx.Calls().Count = 0 AndAlso Pbx.Grid().Count = 0)

            ' A member's ringing reaches its own caller, not a later caller waiting in the queue; the
            ' member declining then ends the group's call and the other member's ringing.
            c = toGroup.Invite("u12")
            Dim ring = e201.Expect("INVITE")
            e202.Expect("INVITE")
            Dim waiting = toQueue.Invite("u13")
            Connected(toQueue, waiting)
            e201.Reply(ring, 180)
            toGroup.Expect("180", c)
            e201.Reply(ring, 486)
            toGroup.Expect("486", c)
            e202.Expect("CANCEL")
            toQueue.InDialog(waiting, "BYE")
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
            ' A member the engine can no longer reach: the caller is refused and the member already
            ' ringing is cancelled.
            e202.Register(0)
            c = toGroup.Invite("u12")
            e201.Expect("INVITE")
            toGroup.Expect("486", c)
            e201.Expect("CANCEL")
            UI.WaitFor(Function() Pbx.Calls().Count = 0 AndAlso Pbx.Grid().Count = 0)
        End Using
    End Sub

    ''' <summary>A line switched on the Lines page, while the server runs, to an operator not loaded at start
    ''' hands the operator on: its greeting is loaded for the call and a digit rings its extension.
    ''' A gateway saved with that operator afterwards replaces it.</summary>
    <Fact>
    Public Sub LineSwitchedWhileRunningReachesANewAutomaticOperator()
        Using p As New Pbx
            p.Extension("203")
            Dim provider = p.Phone("5550006")
            p.Line(16, "L16", provider, "1", "203")
            p.Row("AutOperator_Table", "AutOperatorName", "Menu3", "DigitPlayWave", UI.Home & "\SystemMsg\beep.wav")
            p.Row("AutOperatorDetail_Table", "AutOperatorName", "Menu3", "Digit", "2", "DigitUser", "203")
            p.Start()
            Dim e203 = p.Registered("203")
            UI.Run(Sub()
                       Dim main = Open("Lines")
                       ClickRow(UI.Forms.frmLinesList.grdLines, 2, "L16")
                       UI.Forms.frmLinesList.cmdEdit.PerformClick()
                       UI.Forms.frmAddEditLine.txtPassword.Text = "pw"
                       UI.Forms.frmAddEditLine.txtDomainRealm.Text = "127.0.0.1:" & provider.Port
                       UI.Forms.frmLineMain.TabCtrlMain.SelectedIndex = 1
                       UI.Forms.frmLineConfig.RadioAutomaticOperator.PerformClick()
                       UI.Forms.frmLineConfig.cmbAutOperator.SelectedItem = "Menu3"
                       Yes(AddressOf UI.Forms.frmLineConfig.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(508), strCaptionTexts(990)}, Said())
                       ' A gateway saved with the operator now loaded replaces it rather than adding it twice.
                       Open("Gateways")
                       UI.Forms.frmGatewayList.cmdNew.PerformClick()
                       Dim g = UI.Forms.frmAddEditGateway
                       g.txtGatewayName.Text = "GW Menu3" : g.txtAuthUser.Text = "gw3" : g.txtPassword.Text = "pw" : g.txtGatewayIP.Text = "127.0.0.7"
                       UI.Forms.frmGatewayConfig.RadioAutomaticOperator.PerformClick()
                       UI.Forms.frmGatewayConfig.cmbAutOperator.SelectedItem = "Menu3"
                       Yes(AddressOf g.cmdSave.PerformClick)
                       Assert.Equal({strCaptionTexts(1451), strCaptionTexts(1512)}, Said())
                       Remove("select * from ExtLine_Table Where LineName = ?", "GW Menu3")
                       main.btnExit.PerformClick()
                   End Sub)
            Dim c = provider.Invite("u16")
            Connected(provider, c)
            Assert.True(UI.Run(Function() Pbx.Ex.objAutOpList.FindAutOp("Menu3").m_nAutOpPlayWaveID > 0))
            provider.Digit(c, "2")
            Answer(e203)
            UI.WaitFor(Function() Bridged(Leg("05550006").m_nCallId, Leg("203").m_nCallId))
            provider.InDialog(c, "BYE")
            e203.Expect("BYE")
        End Using
    End Sub

    ''' <summary>*11 records the greeting, *10 switches the answer machine on, a line call hears it and
    ''' leaves a message in AnswerMachine\, *1 plays it and 7 deletes it, *10 switches it off.</summary>
    <Fact>
    Public Sub AnswerMachine()
        Dim greeting = Path.Combine(UI.Home, "SystemMsg/AnswerMachine/answermachine.wav"), message = Path.Combine(UI.Home, "AnswerMachine/0001.wav")
        Using p As New Pbx
            p.Extension("201", "202")
            Dim provider = p.Phone("5550007")
            p.Line(7, "Provider", provider, "1", "201")
            p.Row("AnswerMachine_Table", "DayNb", CInt(Now.DayOfWeek + 6) Mod 7 + 1, "AktDay", Now.DayOfWeek.ToString(), "StartHour", "00:00", "EndHour", "23:59")
            p.Setting("AnswerMachine", False)
            p.Setting("AnswerMachineMusic", "")
            p.Setting("RecordMessage", True)
            p.Start()
            Dim a = p.Registered("201"), b = p.Registered("202")

            Dim c = a.Invite("*11")
            Connected(a, c)
            UI.WaitFor(Function() File.Exists(greeting))   ' prompt, beep, then the recording starts
            a.Digit(c, "3")   ' no code: "*" starts the digits afresh, then 5 saves
            a.Digit(c, "*")
            Dim other = b.Invite("*99")   ' another call's digit stays out of 201's
            Connected(b, other)
            b.Digit(other, "3")
            a.Digit(c, "5")
            a.Expect("BYE", c)
            Assert.Equal(UI.Home & "\SystemMsg\AnswerMachine\answermachine.wav", UI.Run(Function() Setting("AnswerMachineMusic")))
            Assert.True(New FileInfo(greeting).Length > 44)
            b.InDialog(other, "BYE")
            UI.WaitFor(Function() Pbx.Calls().Count = 0)

            p.Stop()
            p.Start()
            a = p.Registered("201")
            c = a.Invite("*10")
            Connected(a, c)
            a.Expect("BYE", c)
            Assert.True(UI.Run(Function() AnswerMachineAktive AndAlso CBool(Setting("AnswerMachine")) AndAlso
                                   UI.Forms.frmStart.lstSystemMessages.Items.Cast(Of String).Any(Function(m) m.StartsWith("201 Activate Answermachine"))))

            c = provider.Invite("u7")
            Connected(provider, c)
            UI.WaitFor(Function() File.Exists(message))   ' greeting, beep, then the caller's message is recorded
            provider.InDialog(c, "BYE")
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
            Assert.False(a.Has("INVITE"))
            Assert.True(New FileInfo(message).Length > 44)

            c = a.Invite("*1")
            Connected(a, c)
            UI.WaitFor(Function() UI.Forms.frmStart.grdCalls.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(2).Value) = "Listen Answermachine"), 15)
            a.Digit(c, "7")
            a.Expect("BYE", c, 15)
            Assert.False(File.Exists(message))

            Dim seven = Enumerable.Range(1, 7).Select(Function(i) Path.Combine(UI.Home, "AnswerMachine/000" & i & ".wav")).ToList()
            seven.ForEach(Sub(f) File.Copy(greeting, f, True))   ' above six messages the first plays without a count prompt
            c = a.Invite("*1")
            Connected(a, c)
            UI.WaitFor(Function() UI.Forms.frmStart.grdCalls.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(2).Value) = "Listen Answermachine"))
            a.InDialog(c, "BYE")
            a.Expect("200", c)
            seven.ForEach(AddressOf File.Delete)

            c = a.Invite("*10")
            Connected(a, c)
            a.Expect("BYE", c)
            Assert.False(UI.Run(Function() AnswerMachineAktive OrElse CBool(Setting("AnswerMachine"))))
        End Using
        File.Delete(greeting)

        ' With messages 0010, 0001 and 0009 kept, the next message is 0011, whatever the folder's order.
        Dim kept = {10, 1, 9}.Select(Function(n) Path.Combine(UI.Home, "AnswerMachine", n.ToString("0000") & ".wav")).ToArray()
        Array.ForEach(kept, Sub(f) File.WriteAllText(f, ""))
        Try
            Assert.Equal(11, CInt(UI.Run(Function() AnswerMachineFileName(0))))
        Finally
            Array.ForEach(kept, AddressOf File.Delete)
        End Try
    End Sub

    ''' <summary>A queue caller is answered and waits, the free agent is dialled; a caller who finds the agent
    ''' busy waits until the queue tick dials the agent again.</summary>
    <Fact>
    Public Sub QueueServesCallersInTurn()
        Using p As New Pbx
            p.Extension("202")
            Dim provider = p.Phone("5550003")
            p.Line(13, "L13", provider, "4", "Sales")
            p.Row("Queue_Table", "QueueName", "Sales", "QueueMusicFile", UI.Home & "\SystemMsg\Hold.wav")
            p.Row("QueueDetail_Table", "QueueName", "Sales", "Extension", "202")
            p.Start()
            Dim agent = p.Registered("202")
            Dim first = provider.Invite("u13")
            Connected(provider, first)
            Dim a1 = Answer(agent)
            UI.WaitFor(Function() Bridged(Leg("05550003").m_nCallId, Leg("202").m_nCallId))
            Dim second = provider.Invite("u13")
            Connected(provider, second)
            Dim waiting = UI.Run(Function() Pbx.Ex.m_objQueueList.FindQueue("Sales").m_objQueueCallList)
            UI.WaitFor(Function() waiting.Count = 1)
            Thread.Sleep(2100)   ' a tick (every 2 s) passes: the agent is busy, the caller keeps waiting
            Assert.Equal(1, UI.Run(Function() waiting.Count))
            Assert.False(agent.Has("INVITE"))
            provider.InDialog(first, "BYE")
            agent.Expect("BYE", a1)
            Answer(agent)   ' the next tick dials the agent for the second caller
            UI.WaitFor(Function() waiting.Count = 0 AndAlso Pbx.Calls().Count = 2 AndAlso Bridged(Pbx.Calls()(0).m_nCallId, Pbx.Calls()(1).m_nCallId) AndAlso
                           Pbx.Grid().SequenceEqual({Leg("05550003").m_nCallId & " connected"}))
            provider.InDialog(second, "BYE")
            agent.Expect("BYE")
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
        End Using
    End Sub

    ''' <summary>Blind transfer (REFER) and attended transfer (REFER with Replaces) leave the other two parties bridged.</summary>
    <Fact>
    Public Sub BlindAndAttendedTransfer()
        Using p As New Pbx
            p.Extension("201", "202", "203")
            p.Start()
            Dim a = p.Registered("201"), b = p.Registered("202"), c = p.Registered("203")
            ' Blind: 202 sends 201 on to 203.
            Dim ab = a.Invite("202")
            Dim ba = Answer(b)
            Connected(a, ab)
            b.InDialog(ba, "REFER", "Refer-To: <sip:203@127.0.0.1>" & vbCrLf & "Referred-By: <sip:202@127.0.0.1>" & vbCrLf)
            b.Expect("202", ba)
            b.Expect("NOTIFY")
            b.Expect("BYE", ba)
            Dim ca = Answer(c)
            UI.WaitFor(Function() Pbx.Calls().Count = 2 AndAlso Bridged(Leg("201").m_nCallId, Leg("203").m_nCallId))
            a.InDialog(ab, "BYE")
            c.Expect("BYE", ca)
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
            ' Blind to a target that cannot be dialled: 201 is hung up rather than left alone.
            ab = a.Invite("202")
            ba = Answer(b)
            Connected(a, ab)
            b.InDialog(ba, "REFER", "Refer-To: <sip:204@127.0.0.1>" & vbCrLf & "Referred-By: <sip:202@127.0.0.1>" & vbCrLf)
            b.Expect("BYE", ba)
            a.Expect("BYE", ab)
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
            ' Attended: 201 calls 202, 202 calls 203 and then joins 201 to 203.
            ab = a.Invite("202")
            ba = Answer(b)
            Connected(a, ab)
            Dim bc = b.Invite("203")
            ca = Answer(c)
            Connected(b, bc)
            UI.WaitFor(Function() Pbx.Calls().Count = 4)
            b.InDialog(ba, "REFER", "Refer-To: <sip:203@127.0.0.1?Replaces=" & bc.CallId & "%3Bto-tag%3D" & bc.RemoteTag & "%3Bfrom-tag%3D" & bc.LocalTag & ">" & vbCrLf)
            b.Expect("202", ba)
            b.Expect("BYE", ba)
            b.Expect("BYE", bc)
            UI.WaitFor(Function() Pbx.Calls().Count = 2 AndAlso Bridged(Leg("201").m_nCallId, Leg("203").m_nCallId))
            c.InDialog(ca, "BYE")
            a.Expect("BYE", ab)
            UI.WaitFor(Function() Pbx.Calls().Count = 0 AndAlso Pbx.Grid().Count = 0)
        End Using
    End Sub

    ''' <summary>Star codes that carry a number: *13 stores the extension's redirect number and *12 switches the
    ''' redirect, so calls to the extension go to that number by the dial plan; *15 stores the PBX redirect number.</summary>
    <Fact>
    Public Sub RedirectCodesKeepTheirNumber()
        Using p As New Pbx
            p.Extension("201", "202")
            Dim provider = p.Phone("provider")
            p.Line(7, "Provider", provider, "1", "201")
            p.Row("DialPlan_Table", "Prefijo", "9", "CallPrefix", "0", "LineName", "Provider")
            p.Setting("RedirectNb", "")
            p.Start()
            Dim a = p.Registered("201"), b = p.Registered("202")
            For Each code In {"*1395551234", "*12", "*1595550000"}
                Dim c = a.Invite(code)
                Connected(a, c)
                a.Expect("BYE", c)
            Next
            For Each code In {"*13", "*15"}   ' no number: the not-saved prompt plays and the stored number stays
                Dim c = a.Invite(code)
                Connected(a, c)
                a.InDialog(c, "BYE")
                a.Expect("200", c)
            Next
            Assert.Equal("95550000", UI.Run(Function() Setting("RedirectNb")))
            Dim ba = b.Invite("201")
            Dim inv = provider.Expect("INVITE")
            Assert.StartsWith("INVITE sip:05551234@127.0.0.1 ", inv.Text)
            provider.Reply(inv, 486)
            b.Expect("486", ba)
            Dim off = a.Invite("*12")
            Connected(a, off)
            a.Expect("BYE", off)
            ba = b.Invite("201")
            a.Reply(a.Expect("INVITE"), 486)
            b.Expect("486", ba)
            UI.WaitFor(Function() Pbx.Calls().Count = 0)
        End Using
    End Sub

    ''' <summary>Calls that do not connect: busy, unknown extension, no answer in IncommingCallTimeout,
    ''' and a national number for an extension without national calls (forbidden prompt, then hung up).</summary>
    <Fact>
    Public Sub CallsThatDoNotConnectEndOnBothSides()
        Using p As New Pbx
            p.Extension("201", "202")
            p.Setting("IncommingCallTimeout", "1")
            p.Start()
            Dim a = p.Registered("201"), b = p.Registered("202")
            Dim c = a.Invite("202")
            b.Reply(b.Expect("INVITE"), 486)
            a.Expect("486", c)
            c = a.Invite("299")
            a.Expect("486", c)
            c = a.Invite("202")
            b.Expect("INVITE")
            b.Expect("CANCEL", seconds:=3)
            a.Expect("486", c, 3)
            c = a.Invite("0301234")
            Connected(a, c)
            a.Expect("BYE", c)
            UI.WaitFor(Function() Pbx.Calls().Count = 0 AndAlso Pbx.Grid().Count = 0)
        End Using
    End Sub

    Private Shared Function Setting(name As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open("select * from SipServer_Table Where DNu = 1", oConn, 2, 3)
        Return rs.Fields(name).Value
    End Function
End Class
