''' <summary>
''' The info dialog, the extension and automatic-operator pages of the settings hub and
''' the provisioning HTTP server, each reached from frmStart as a user reaches it.
''' </summary>
Public Class FormsTests
    Inherits SettingsHub

    ''' <summary>Opens the settings hub with frmStart's Settings button (modal, so the click is queued) and clicks a tree node.</summary>
    Private Shared Sub OpenHubPage(tag As String)
        UI.StartProgram()
        ' A direct PerformClick would block inside the modal hub until it closed, so the wait
        ' below could never run.
        UI.Run(Sub() UI.Forms.frmStart.BeginInvoke(New Action(Sub() UI.Forms.frmStart.btnSettings.PerformClick())))
        ' The queued click opens the hub later, so the test waits until a visible frmMainForm
        ' exists before it picks a page.
        UI.WaitFor(Function() Application.OpenForms.OfType(Of frmMainForm)().Any(Function(f) f.Visible))
        UI.Run(Sub() Open(tag))
    End Sub

    ''' <summary>The rows the query gives, one text per row (the fields joined by spaces).</summary>
    Private Shared Function Rows(sql As String, ParamArray fields() As String) As List(Of String)
        ' Each row's named fields are turned into text with ToString and joined by spaces, so
        ' Nombre, DivAlways and DivAlwaysNb give "Hall 7301 True 7399"; with no fields each row
        ' gives an empty string, so the list still counts rows, and a query with no rows gives an
        ' empty list.
        Return UI.Run(Function()
                          Dim rs As New ADODB.Recordset, found As New List(Of String)
                          rs.Open(sql, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                          Do While Not rs.EOF
                              found.Add(String.Join(" ", fields.Select(Function(f) rs.Fields(f).Value.ToString())))
                              rs.MoveNext()
                          Loop
                          Return found
                      End Function)
    End Function

    ''' <summary>
    ''' The wait until no frmMainForm is open keeps a leftover hub from satisfying the next
    ''' OpenHubPage wait at once.
    ''' </summary>
    Private Shared Sub CloseHub()
        UI.Run(Sub() UI.Forms.frmMainForm.btnExit.PerformClick())
        UI.WaitFor(Function() Not Application.OpenForms.OfType(Of frmMainForm)().Any())
    End Sub

    <Fact>
    Public Sub InfoDialogOpensAndCloses()
        UI.StartProgram()
        Dim shown As String = Nothing
        ' The handler reads the version label and clicks OK; if the dialog never opens, shown
        ' stays Nothing and the comparison below fails.
        UI.Dialogs("frmInfoPBX") = Sub(f)
                                       shown = CType(f, frmInfoPBX).bezVersion.Text
                                       CType(f, frmInfoPBX).cmdOk.PerformClick()
                                   End Sub
        UI.Run(Sub() UI.Forms.frmStart.cmdInfo.PerformClick())
        Assert.Equal("garmeRo Sip Server " & mMain.AktProgrammVersion, shown)
        ' After OK, no frmInfoPBX may remain among the open forms.
        Assert.False(UI.Run(Function() Application.OpenForms.OfType(Of frmInfoPBX)().Any()))
    End Sub

    <Fact>
    Public Sub ExtensionAddEditDeleteWithPhoneFileWhileServerRuns()
        Dim pbx As New Pbx()
        Dim phone As SipPhone = pbx.Phone("7301")
        ' The file name is "cfg" followed by the MAC entered below, in the Provisioning folder.
        Dim cfg As String = UI.Home & "\Provisioning\cfg000B82AB7301.xml"
        Try
            pbx.Start()
            ' The server must report itself running before the extension is created, so the
            ' phone's registrations below reach a running engine.
            Assert.True(UI.Run(Function() bStatusRun))
            UI.TakeMessages()
            OpenHubPage("Logins")
            UI.Run(Sub()
                       Dim f = UI.Forms
                       f.frmLoginList.cmdNew.PerformClick()
                       ' Empty login, from either tab; then a login without a password.
                       f.frmAddEditLogin.cmdSave.PerformClick()
                       f.frmLoginMain.TabCtrlMain.SelectedIndex = 1
                       f.frmProvisioning.cmdSave.PerformClick()
                       f.frmLoginMain.TabCtrlMain.SelectedIndex = 0
                       f.frmAddEditLogin.txtLogin.Text = "7301"
                       f.frmAddEditLogin.cmdSave.PerformClick()
                   End Sub)
            ' The empty login gives text 457 once from the login tab and once from the
            ' provisioning tab, then the login without a password gives text 459, in that order.
            Assert.Equal({strCaptionTexts(457), strCaptionTexts(457), strCaptionTexts(459)}, UI.TakeMessages())

            ' Yes stays the answer through the save here and the delete further down; Finally sets
            ' it back to OK.
            UI.Answer = DialogResult.Yes
            UI.Run(Sub()
                       Dim f = UI.Forms
                       f.frmAddEditLogin.txtPassword.Text = "pw7301"
                       f.frmAddEditLogin.txtName.Text = "Desk 7301"
                       f.frmProvisioning.txtMAC.Text = "000B82AB7301"
                       ' The model is chosen by its list index; a name missing from the list gives
                       ' -1 and leaves no model selected.
                       f.frmProvisioning.cmbModell.SelectedIndex = f.frmProvisioning.cmbModell.Items.IndexOf("GXP1620")
                       f.frmProvisioning.rdbDHCP.Checked = True
                       f.frmAddEditLogin.cmdSave.PerformClick()
                   End Sub)
            Assert.Contains(strCaptionTexts(456), UI.TakeMessages())
            ' The phone's file, from its template, with the extension's account.
            Dim doc As New XmlDocument
            ' Backslashes are turned into forward slashes before loading, which on Windows names
            ' the same file.
            doc.Load(cfg.Replace("\", "/"))
            Assert.Equal("000B82AB7301", doc.SelectSingleNode("/gs_provision/mac").InnerText)
            ' Nodes P35, P34 and P3 are compared with the login, the password and the name, in
            ' that order.
            Assert.Equal({"7301", "pw7301", "Desk 7301"}, {"P35", "P34", "P3"}.Select(Function(p) doc.SelectSingleNode("/gs_provision/config/" & p).InnerText))
            ' Registration is expected to answer 200 while the extension exists, and 404 once it
            ' is deleted.
            phone.Register()
            phone.Expect("200")

            ' Edit: the row loads back; a changed name is stored.
            UI.Run(Sub()
                       Dim f = UI.Forms
                       ' First throws if no row holds "7301"; the index it finds is used again for
                       ' each later click on that row.
                       Dim row = f.frmLoginList.grdUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "7301").Index
                       Raise(f.frmLoginList.grdUsers, "OnCellClick", New DataGridViewCellEventArgs(0, row))
                       f.frmLoginList.cmdEdit.PerformClick()
                       Assert.Equal({"Desk 7301", "pw7301", "000B82AB7301", "GXP1620"},
                                    {f.frmAddEditLogin.txtName.Text, f.frmAddEditLogin.txtPassword.Text, f.frmProvisioning.txtMAC.Text, f.frmProvisioning.cmbModell.Text})
                       f.frmAddEditLogin.txtName.Text = "Hall 7301"
                       f.frmAddEditLogin.chkDivAlways.Checked = True
                       f.frmAddEditLogin.txtDivAlwaysNb.Text = "7399"
                       ' Saved from another working directory, the file is still rewritten under LocalPath.
                       Environment.CurrentDirectory = UI.Home & "/Templates"
                       f.frmAddEditLogin.cmdSave.PerformClick()
                       Environment.CurrentDirectory = UI.Home
                       ' DivAlways is stored as a Boolean, so its text reads "True".
                       Assert.Equal({"Hall 7301 True 7399"}, Rows("select * from Login_Table where Login = '7301'", "Nombre", "DivAlways", "DivAlwaysNb"))
                       Dim edited As New XmlDocument
                       edited.Load(cfg.Replace("\", "/"))
                       Assert.Equal("Hall 7301", edited.SelectSingleNode("/gs_provision/config/P3").InnerText)
                       ' A static address of three parts writes no new file, but the phone keeps its old one.
                       Raise(f.frmLoginList.grdUsers, "OnCellClick", New DataGridViewCellEventArgs(0, row))
                       f.frmLoginList.cmdEdit.PerformClick()
                       f.frmProvisioning.cmbModell.SelectedIndex = f.frmProvisioning.cmbModell.Items.IndexOf("GXP2130")
                       f.frmProvisioning.rdbStaticIP.Checked = True
                       f.frmProvisioning.txtTelIP.Text = "192.168.1"
                       ' The save must throw on the three-part address, and the file written by
                       ' the previous save must still be on disk afterwards.
                       Assert.ThrowsAny(Of Exception)(Sub() f.frmAddEditLogin.cmdSave.PerformClick())
                       Assert.True(File.Exists(cfg.Replace("\", "/")))
                       ' Because the save threw, the list is brought back by hand before the next
                       ' New click.
                       f.frmLoginMain.Visible = False
                       f.frmLoginList.Visible = True
                       ' A new extension starts without the forwarding of the one edited before.
                       f.frmLoginList.cmdNew.PerformClick()
                       ' The forwarding set on 7301 just before must not carry over into the blank
                       ' form.
                       Assert.False(f.frmAddEditLogin.chkDivAlways.Checked)
                       f.frmLoginMain.Visible = False
                       f.frmLoginList.Visible = True

                       ' Delete: the row, the phone's file and the engine's user go.
                       Raise(f.frmLoginList.grdUsers, "OnCellClick", New DataGridViewCellEventArgs(0, row))
                       f.frmLoginList.cmdDelete.PerformClick()
                       ' The deleted login must be gone from the grid's first column.
                       Assert.DoesNotContain("7301", f.frmLoginList.grdUsers.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   End Sub)
            Assert.Contains(strCaptionTexts(471), UI.TakeMessages())
            ' Deleting the extension must also remove its provisioning file.
            Assert.False(File.Exists(cfg.Replace("\", "/")))
            phone.Register()
            phone.Expect("404")
        Finally
            UI.Answer = DialogResult.OK
            Environment.CurrentDirectory = UI.Home
            ' The hub is closed before the engine is disposed and the row removed, so a failure at
            ' any step above still leaves no open hub for the next test.
            CloseHub()
            pbx.Dispose()
            UI.Run(Sub() Remove("select * from Login_Table where Login = '7301'"))
        End Try
    End Sub

    <Fact>
    Public Sub AutomaticOperatorAddEditDeleteAndLineListsItsDigits()
        UI.StartProgram()
        UI.Run(Sub() AddExtensions("7401"))
        Dim wave As String = UI.Home & "\SystemMsg\beep.wav"
        ' Replacing "_Table" gives the digits query on AutOperatorDetail_Table with the same
        ' filter on AutOperatorName = 'Menu1'.
        Dim head = "select * from AutOperator_Table where AutOperatorName = 'Menu1'", digits = head.Replace("_Table", "Detail_Table")
        Try
            OpenHubPage("AutOperator")
            UI.Run(Sub()
                       Dim f = UI.Forms.frmAutOperator
                       f.txtAutOperatorName.Text = "Menu1"
                       f.txtInboundTelNb.Text = "5550"
                       f.txtDigitPlayWave.Text = wave
                       ' Each entry is split at its space into a digit and a description, so "2
                       ' Support" adds digit "2" for user 7401 with description "Support".
                       For Each d In {"1 Sales", "2 Support"}
                           f.txtDigit.Text = d.Split(" "c)(0)
                           f.cmbDigitUser.SelectedItem = "7401"
                           f.txtDescription.Text = d.Split(" "c)(1)
                           f.cmdAddDigit.PerformClick()
                       Next
                       f.cmdSave.PerformClick()
                   End Sub)
            Assert.Equal({"5550 " & wave}, Rows(head, "InboundTelNb", "DigitPlayWave"))
            ' The query gives the digits in no fixed order, so they are sorted before comparing.
            Assert.Equal({"1 7401 Sales", "2 7401 Support"}, Rows(digits, "Digit", "DigitUser", "Description").OrderBy(Function(x) x))

            ' Edit: the operator loads back from the list; one digit removed, the number changed.
            UI.Run(Sub()
                       Dim f = UI.Forms.frmAutOperator
                       ' The operator's name is in column 1 of the list, so that column is both
                       ' searched and clicked.
                       Dim row = f.grdAutOperatorList.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "Menu1").Index
                       Raise(f.grdAutOperatorList, "OnCellClick", New DataGridViewCellEventArgs(1, row))
                       ' The loaded form must show the number, the wave and both digits before one
                       ' is removed.
                       Assert.Equal({"5550", wave, "2"}, {f.txtInboundTelNb.Text, f.txtDigitPlayWave.Text, CStr(f.lstDigits.Items.Count)})
                       f.lstDigits.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "2").Selected = True
                       f.cmdRemoveDigit.PerformClick()
                       f.txtInboundTelNb.Text = "5551"
                       f.cmdSave.PerformClick()
                   End Sub)
            Assert.Equal({"5551 " & wave}, Rows(head, "InboundTelNb", "DigitPlayWave"))
            Assert.Equal({"1 7401 Sales"}, Rows(digits, "Digit", "DigitUser", "Description"))

            ' A line set to the automatic operator offers it and lists its digits.
            UI.Run(Sub()
                       Open("Lines")
                       UI.Forms.frmLinesList.cmdNew.PerformClick()
                       ' Tab index 1 holds the line's configuration page with the automatic
                       ' operator controls.
                       UI.Forms.frmLineMain.TabCtrlMain.SelectedIndex = 1
                       Dim c = UI.Forms.frmLineConfig
                       c.RadioAutomaticOperator.PerformClick()
                       c.cmbAutOperator.SelectedItem = "Menu1"
                       c.cmbAutOperator.DroppedDown = False
                       ' Setting SelectedItem from code does not raise the drop-down's closed
                       ' event a user would cause, so it is raised by hand to fill the digit list.
                       Raise(c.cmbAutOperator, "OnDropDownClosed", EventArgs.Empty)
                       ' The single remaining digit's columns read digit, user and description.
                       Assert.Equal({"1", "7401", "Sales"}, c.ListDigitDTMF.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(i) i.Text))
                       Assert.Equal(1, c.ListDigitDTMF.Items.Count)
                   End Sub)

            ' Delete, from the automatic operator page again.
            UI.Answer = DialogResult.Yes
            UI.Run(Sub()
                       Open("AutOperator")
                       Dim f = UI.Forms.frmAutOperator
                       Raise(f.grdAutOperatorList, "OnCellClick", New DataGridViewCellEventArgs(1, f.grdAutOperatorList.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "Menu1").Index))
                       f.cmdDelete.PerformClick()
                       Assert.DoesNotContain("Menu1", f.grdAutOperatorList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
                   End Sub)
            ' The delete confirmation is text 1190 followed by the operator's name and a question
            ' mark.
            Assert.Contains(strCaptionTexts(1190) & " Menu1 ?", UI.TakeMessages())
            ' Rows with no fields still gives one entry per row, so Empty here means that no
            ' header row and no digit rows are left.
            Assert.Empty(Rows(head))
            Assert.Empty(Rows(digits))
        Finally
            UI.Answer = DialogResult.OK
            CloseHub()
            UI.Run(Sub()
                       ' Each query is passed to Remove in turn, including the login for 7401 that
                       ' AddExtensions created.
                       For Each query In {head, digits, "select * from Login_Table where Login = '7401'"}
                           Remove(query)
                       Next
                   End Sub)
        End Try
    End Sub

    ''' <summary>Sends "GET path" to 127.0.0.1:80 and returns the status line and the body.</summary>
    Private Shared Function HttpGet(path As String) As String()
        ' ReadToEnd returns only when the server closes the connection, and a refused connection
        ' throws the SocketException the first server test expects after closing.
        Using c As New TcpClient("127.0.0.1", 80)
            ' The path is sent as given, so encoded and dotted paths reach the server exactly as
            ' written.
            Dim req = Text.Encoding.ASCII.GetBytes("GET " & path & " HTTP/1.1" & vbCrLf & "Host: 127.0.0.1" & vbCrLf & vbCrLf)
            c.GetStream().Write(req, 0, req.Length)
            Dim answer = New StreamReader(c.GetStream()).ReadToEnd()
            ' The status line runs up to the first CR and the body starts after the first blank
            ' line; "HTTP/1.1 200 OK", headers, a blank line and "<gs_provision/>" give {"HTTP/1.1
            ' 200 OK", "<gs_provision/>"}, and an answer without a CR makes Substring throw.
            Return {answer.Substring(0, answer.IndexOf(vbCr)), answer.Substring(answer.IndexOf(vbCrLf & vbCrLf) + 4)}
        End Using
    End Function

    ''' <summary>Runs the provisioning HTTP server as BtnStart does (shown, then hidden) on 127.0.0.1, then closes it.</summary>
    Private Shared Sub WithHttpServer(body As Action)
        UI.StartProgram()
        ' The listen address shown on frmStart is saved so Finally can restore it whatever the
        ' body does.
        Dim saved = UI.Run(Function() UI.Forms.frmStart.txtListenIP.Text)
        Try
            UI.Run(Sub()
                       ' The address is changed before the server form is shown and put back only
                       ' after it is closed.
                       UI.Forms.frmStart.txtListenIP.Text = "127.0.0.1"
                       UI.Forms.frmHTTPServer.Show()
                       UI.Forms.frmHTTPServer.Visible = False
                   End Sub)
            body()
        Finally
            UI.Run(Sub()
                       UI.Forms.frmHTTPServer.Close()
                       UI.Forms.frmStart.txtListenIP.Text = saved
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub HttpServerServesPhoneFileAnswers404AndLogsEachRequest()
        ' The file name is lower case, and the request below uses the same spelling.
        Dim cfg As String = UI.Home & "/Provisioning/cfg000b82ab7501.xml"
        WithHttpServer(Sub()
                           File.WriteAllText(cfg, "<gs_provision/>")
                           Try
                               Assert.Equal({"HTTP/1.1 200 OK", "<gs_provision/>"}, HttpGet("/cfg000b82ab7501.xml"))
                               Assert.Equal("HTTP/1.1 404 Not Found", HttpGet("/cfg000b82ab7502.xml")(0))
                               ' The log is read only once it holds at least three entries, so the
                               ' asserted lines are present when the list is read.
                               UI.WaitFor(Function() UI.Forms.frmHTTPServer.ListBox1.Items.Count >= 3)
                               Dim log = UI.Run(Function() UI.Forms.frmHTTPServer.ListBox1.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList())
                               ' The 404 request was sent last yet is at index 0, so the log puts
                               ' the newest entry first.
                               Assert.EndsWith("GET /cfg000b82ab7502.xml -> 404", log(0))
                               Assert.EndsWith("GET /cfg000b82ab7501.xml -> 200", log(1))
                           Finally
                               ' The phone's file is deleted even when an assertion fails, while
                               ' the server is still open.
                               File.Delete(cfg)
                           End Try
                       End Sub)
        ' Closed, the server takes no more requests.
        Assert.ThrowsAny(Of SocketException)(Function() HttpGet("/cfg000b82ab7501.xml"))
    End Sub

    <Fact>
    Public Sub HttpServerKeepsToProvisioningAndServesPhoneBookFolder()
        Dim book As String = UI.Home & "/Provisioning/PhoneBook/phonebook.xml"
        ' A phone book that already exists is served as it is and kept; only one written by this
        ' test is deleted afterwards.
        Dim hadBook As Boolean = File.Exists(book)
        WithHttpServer(Sub()
                           If Not hadBook Then File.WriteAllText(book, "<AddressBook/>")
                           Try
                               ' Files beside the program (modell.txt, pbx.pck) stay out of reach, and so does the phone book database.
                               For Each outside In {"/../modell.txt", "/%2e%2e%5cmodell.txt", "/PhoneBook/../../pbx.pck", "/PhoneBook/PhoneBook.pck", "/"}
                                   Assert.Equal("HTTP/1.1 404 Not Found", HttpGet(outside)(0))
                               Next
                               ' The phone book address the phones are given (P331 = listen IP & "/PhoneBook").
                               Assert.Equal(Text.Encoding.UTF8.GetString(File.ReadAllBytes(book)), HttpGet("/PhoneBook/phonebook.xml")(1))
                           Finally
                               If Not hadBook Then File.Delete(book)
                           End Try
                       End Sub)
    End Sub
End Class
