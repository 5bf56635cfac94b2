''' <summary>
''' frmStart's own tools: the Telnet configuration server on TCP 4332, the system log and the
''' clear buttons, the update check against a loopback HTTP server, and the website button.
''' </summary>
Public Class ServerToolsTests
    Inherits SettingsHub
    ''' <summary>
    ''' Keeps text read past the last matched marker, so the next Upto call first sees what arrived
    ''' in the same packet. xUnit makes a new instance for each test, so each connection starts with
    ''' an empty buffer.
    ''' </summary>
    Private Buffer As String = ""

    ''' <summary>Reads from the Telnet server through the given text and returns it (Nothing at the end).</summary>
    Private Function Upto(stream As NetworkStream, text As String) As String
        ' Reads in 4096-byte chunks and decodes them as ASCII until the marker appears. A read of
        ' 0 bytes means the server closed the connection, and that is how the test sees BYE end
        ' the session.
        Dim bytes(4095) As Byte
        Do Until Buffer.Contains(text)
            Dim n = stream.Read(bytes, 0, bytes.Length)
            If n = 0 Then Return Nothing
            Buffer &= System.Text.Encoding.ASCII.GetString(bytes, 0, n)
        Loop
        ' Returns everything up to and including the marker and keeps the rest. For example, a
        ' buffer of "Login:admin" with marker "Login:" returns "Login:" and leaves "admin".
        Dim cut = Buffer.IndexOf(text) + text.Length
        Upto = Buffer.Substring(0, cut)
        Buffer = Buffer.Substring(cut)
    End Function

    Private Shared Sub Send(stream As NetworkStream, line As String)
        ' Adds CR LF so each command goes out as one complete line, ASCII-encoded like the reads.
        Dim bytes = System.Text.Encoding.ASCII.GetBytes(line & vbCrLf)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    <Fact>
    Public Sub TelnetServerRefusesWrongPasswordThenReadsAndSavesConfigAndEndsOnBye()
        UI.StartProgram()
        ' Relies on StartProgram having started the program first, so the server is already
        ' listening on 4332.
        Using client As New TcpClient("127.0.0.1", 4332)
            Dim st = client.GetStream()
            ' A 10 s read timeout makes a missing reply fail the test instead of hanging it.
            st.ReadTimeout = 10000
            ' Sends the request and discards everything through the echoed "GetServerConfig "
            ' prefix. It then returns the rest of that reply line without its trailing CR LF.
            Dim config = Function()
                             Send(st, "GetServerConfig GeneralForm")
                             Upto(st, "GetServerConfig ")
                             Return Upto(st, vbCrLf).TrimEnd()
                         End Function
            ' A wrong password must be answered with Fail!! followed by a fresh Login: prompt,
            ' which this call waits for.
            Upto(st, "Login:")
            Send(st, "admin") : Upto(st, "Password:")
            Send(st, "wrong")
            Assert.Contains("Fail!!", Upto(st, "Login:"))
            ' A backspace on an empty line, then login and password in one packet.
            Send(st, ChrW(8) & "admin" & vbCrLf & "1234") : Upto(st, "Success!!")

            ' The reply has 26 comma-separated fields. Field 0 is the form name, and fields 6 and
            ' 7 hold 5060 and 5099 in the copied settings. Fields 1 and 20 are changed here and
            ' then read back from SipServer_Table as ListenIP and CountryPrefix.
            Dim before = config()
            Dim values = before.Split(","c)
            Assert.Equal(26, values.Length)
            Assert.Equal({"GeneralForm", "5060", "5099"}, {values(0), values(6), values(7)})
            values(1) = "127.0.0.9" : values(20) = "44"
            Dim sent = String.Join(",", values)
            ' The Finally sends the original line back, so later tests see the settings unchanged
            ' even when an assertion fails.
            Try
                Send(st, "SaveServerConfig " & sent)
                Assert.Equal(sent, config())
                UI.Run(Sub()
                           Dim row = Q("select * from SipServer_Table Where DNu = 1")
                           Assert.Equal({"127.0.0.9", "44"}, {row.Fields("ListenIP").Value, row.Fields("CountryPrefix").Value})
                       End Sub)
            Finally
                Send(st, "SaveServerConfig " & before)
                Assert.Equal(before, config())
            End Try
            ' The language reply must end with the same value as config field 25.
            Send(st, "GetLanguage")
            Upto(st, "GetLanguage ")
            Assert.Equal("MainForm," & values(25), Upto(st, vbCrLf).TrimEnd())
            ' After BYE the server closes the socket, so Upto reads 0 bytes and returns Nothing
            ' for a marker that never comes.
            Send(st, "BYE")
            Assert.Null(Upto(st, "never sent"))
        End Using
    End Sub

    <Fact>
    Public Sub SavedSystemLogHoldsTheListsAndClearButtonsEmptyThem()
        UI.StartProgram()
        UI.Run(Sub()
                   Dim s = UI.Forms.frmStart
                   ' Snapshots both lists and the call grid, skipping the new-row placeholder, so
                   ' the Finally can restore what other tests left there.
                   Dim logs = s.lstLogstatus.Items.Cast(Of Object).ToArray(), sys = s.lstSystemMessages.Items.Cast(Of Object).ToArray()
                   Dim calls = s.grdCalls.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()).ToList()
                   Try
                       ' The number 7701 in the marker text makes each line easy to find in the
                       ' saved file.
                       LogStatus("log line 7701") : ShowSystemMessages("system line 7701")
                       s.grdLines.Rows.Add(9991, "Log Line", "Loaded")
                       s.cmdSaveLogStatus.PerformClick()
                       ' Saving must show exactly two message boxes, captions 45 and 46, in that
                       ' order.
                       Assert.Equal({strCaptionTexts(45), strCaptionTexts(46)}, Said())
                       Dim text = File.ReadAllText(Path.Combine(UI.Home, "pbx-sysLog.txt"))
                       ' The saved log must hold the log line, the grid row with its cells joined
                       ' by spaces, the local path line and the system line.
                       For Each part In {"log line 7701" & vbCrLf, "9991 Log Line Loaded" & vbCrLf, "garmeRo local Path " & LocalPath, "system line 7701" & vbCrLf}
                           Assert.Contains(part, text)
                       Next

                       ' Adds a row so the call-list clear button has something to remove.
                       s.grdCalls.Rows.Add()
                       s.btnClearClientStatus.PerformClick() : s.cmdClearLogStatus.PerformClick() : s.cmdClearListCalls.PerformClick()
                       Assert.Equal({0, 0, 0}, {s.lstSystemMessages.Items.Count, s.lstLogstatus.Items.Count, s.grdCalls.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)})
                   Finally
                       s.lstLogstatus.Items.Clear() : s.lstLogstatus.Items.AddRange(logs)
                       s.lstSystemMessages.Items.Clear() : s.lstSystemMessages.Items.AddRange(sys)
                       s.grdCalls.Rows.Clear()
                       For Each values In calls
                           s.grdCalls.Rows.Add(values)
                       Next
                       ' Finds the row added above by its "Log Line" text in column 1 and removes
                       ' only that row.
                       Dim added = GridRow(s.grdLines, 1, "Log Line")
                       If added IsNot Nothing Then s.grdLines.Rows.Remove(added)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheckComparesTheServerVersionAndDownloadsTheSetupFile()
        UI.StartProgram()
        Dim version = "9.9.9.9", setup = System.Text.Encoding.ASCII.GetBytes("garmeRo setup 7701")
        Dim served As New List(Of String)
        ' Binding port 0 lets the system pick a free port. The listener is stopped at once so that
        ' HttpListener can take the port for the loopback server.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim host = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Dim server As New HttpListener()
        server.Prefixes.Add(host & "/update/")
        server.Start()
        ' Serves requests until server.Stop makes GetContext throw, which the empty Catch turns
        ' into the end of the thread. Paths ending in version.txt get the version string; every
        ' other path gets the setup bytes. The lambda captures the variable version, so
        ' reassigning it below changes the next reply.
        Dim serve As New Threading.Thread(Sub()
                                              Try
                                                  Do
                                                      Dim ctx = server.GetContext()
                                                      served.Add(ctx.Request.Url.AbsolutePath)
                                                      Dim body = If(ctx.Request.Url.AbsolutePath.EndsWith("version.txt"), System.Text.Encoding.ASCII.GetBytes(version & vbCrLf), setup)
                                                      ctx.Response.OutputStream.Write(body, 0, body.Length)
                                                      ctx.Response.Close()
                                                  Loop
                                              Catch
                                              End Try
                                          End Sub) With {.IsBackground = True}
        serve.Start()
        ' Saved so the Finally can put back AktProgrammVersion and the local version.txt after the
        ' checks.
        Dim installed = UI.Run(Function() AktProgrammVersion)
        Dim versionFile = Path.Combine(UI.Home, "version.txt"), localVersion = File.ReadAllText(versionFile)
        ' The update addresses are the form's own fields: pointed at the loopback server before the
        ' button shows the form.
        Dim check = Function()
                        UI.Run(Sub()
                                   ' Rewrites two private URL fields of the default frmUpdate
                                   ' instance by reflection. The host part is swapped for the
                                   ' loopback host before each check, so requests reach the thread
                                   ' above.
                                   For Each name In {"UpdateVersionFile", "ServerUpdatePBXFile"}
                                       Dim field = GetType(frmUpdate).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
                                       field.SetValue(UI.Forms.frmUpdate, CStr(field.GetValue(UI.Forms.frmUpdate)).Replace("http://pbx-updates.example", host))
                                   Next
                               End Sub)
                        Return DirectCast(OpenModal("frmUpdate", Sub() UI.Forms.frmStart.btnUpdate.PerformClick()), frmUpdate)
                    End Function
        Try
            Dim upd = check()
            UI.Run(Sub()
                       ' A newer server version is shown as caption 558 followed by that version.
                       Assert.Equal(strCaptionTexts(558) & " " & version, upd.lblVersionServer.Text)
                       Yes(AddressOf upd.btnDownload.PerformClick)
                       ' The download must first show caption 560, then a text containing caption
                       ' 561 and the version. The served bytes must arrive unchanged in
                       ' garmeRo-setup.zip.
                       Dim msgs = Said()
                       Assert.Equal(strCaptionTexts(560), msgs(0))
                       Assert.Contains(strCaptionTexts(561) & " " & version, msgs(1))
                       Assert.Equal(setup, File.ReadAllBytes(Path.Combine(UI.Home, "garmeRo-setup.zip")))
                       upd.btnExit.PerformClick()
                   End Sub)
            CloseModal("frmUpdate")

            ' The installed version itself, or a lower one with a two-digit part: nothing to download,
            ' also on a second check in one session.
            For Each older In {installed.TrimStart("v"c), "0.99.0.0"}
                ' Changing version changes what the serving thread answers for the next
                ' version.txt request.
                version = older
                upd = check()
                UI.Run(Sub()
                           Assert.Equal(strCaptionTexts(559), upd.lblVersionServer.Text)
                           Assert.False(upd.btnDownload.Enabled)
                           upd.btnExit.PerformClick()
                       End Sub)
                CloseModal("frmUpdate")
            Next
            ' Order of served paths: one version check plus one download for the newer version,
            ' then version checks only for the two older ones, so no second download was
            ' requested.
            Assert.Equal({"/update/version.txt", "/update/garmeRo-setup.zip", "/update/version.txt", "/update/version.txt"}, served)
        Finally
            ' Stopping the listener ends the serving thread's loop.
            server.Stop()
            UI.Run(Sub() AktProgrammVersion = installed)
            File.WriteAllText(versionFile, localVersion)
            File.Delete(Path.Combine(UI.Home, "garmeRo-setup.zip"))
        End Try
    End Sub

    ''' <summary>The website button hands the vendor's address to the desktop's opener (an xdg-open on PATH here).</summary>
    <Fact>
    Public Sub WebsiteButtonHandsTheVendorAddressToTheOpener()
        UI.StartProgram()
        ' A shell script named xdg-open writes its first argument to opened.txt, so the test can
        ' read which address was handed over.
        Dim opened As String = Path.Combine(UI.Home, "opened.txt"), opener As String = Path.Combine(UI.Home, "xdg-open")
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x '" & opener & "'").WaitForExit()
        Dim searchPath = Environment.GetEnvironmentVariable("PATH")
        ' Putting Home first on PATH, with the Unix ':' separator, makes this script the xdg-open
        ' that is found.
        Environment.SetEnvironmentVariable("PATH", UI.Home & ":" & searchPath)
        Try
            UI.Run(Sub() UI.Forms.frmStart.cmdWebsite.PerformClick())
            ' The opener runs as a separate process, so the test polls until the file has content.
            UI.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllText(opened).Length > 0)
        Finally
            ' PATH is restored even when the wait times out.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
        Assert.Equal("http://www.pbxvendor.example/", File.ReadAllText(opened).Trim())
    End Sub
End Class
