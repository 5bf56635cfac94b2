''' <summary>
''' The start, the first run, a later start's database check and the language switch, run
''' through frmStart and the program's own database routines.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartBehindFailingKeyReachesEnglishWindowStartRefused_NoKeyCloses()
        UI.StartProgram()
        Assert.Contains("The key file is not valid.", UI.StartMessages)
        Dim steps As New List(Of String)
        UI.Run(Sub()
            Dim s = UI.Forms.frmStart
            Assert.True(s.Visible)
            Assert.Equal("English", s.cmbLanguage.Text)
            Assert.Equal("Available memory (K):", s.bezAvailableMemory.Text)
            ' Start stays disabled while the listen IP is empty; a later start with one leaves it enabled.
            UI.TakeMessages()
            Dim was = s.BtnStart.Enabled
            s.BtnStart.Enabled = True
            s.BtnStart.PerformClick()
            s.BtnStart.Enabled = was
            Assert.Equal({strCaptionTexts(723)}, UI.TakeMessages())
        End Sub)
        ' The start's database check on an existing pbx.pck: frmInfo shows each step, rows stay as they were.
        Db.OnPbx(True, Sub()
            Dim counts = Db.SeedCounts()
            Dim info = UI.Forms.frmInfo
            AddHandler info.bezInfo.TextChanged, Sub() If info.Visible Then steps.Add(info.bezInfo.Text)
            Db.CheckAsStart()
            Db.ReopenAsStart()
            Assert.Equal(counts, Db.SeedCounts())
            Assert.Empty(UI.TakeMessages())
        End Sub)
        For Each t In {"Admin", "AnswerMachine", "Login", "SipServer", "TelModell", "WeekDays"}
            Assert.Contains("Checking " & t & " Table", steps)
        Next
        Assert.Equal(18, steps.Count)

        ' No key file: the program says so and closes (a second frmStart, so the started one stays).
        UI.Run(Sub()
            Dim key = Directory.GetFiles(UI.Home, "*.key")(0)
            Dim exitCalled As Boolean = False
            Dim guard As FormClosingEventHandler = Sub(o, e)
                If e.CloseReason = CloseReason.ApplicationExitCall Then exitCalled = True : e.Cancel = True
            End Sub
            Dim others = Application.OpenForms.Cast(Of Form).ToList()
            Dim telnet = cTelnetServer.m_objTelnetServer, command = cGetCommand.m_objGetCommand
            File.Move(key, key & ".off")
            Try
                others.ForEach(Sub(f) AddHandler f.FormClosing, guard)
                Dim second As New frmStart
                second.Show()
                Assert.True(second.IsDisposed)
                Assert.True(exitCalled)
            Finally
                others.ForEach(Sub(f) RemoveHandler f.FormClosing, guard)
                cTelnetServer.m_objTelnetServer = telnet
                cGetCommand.m_objGetCommand = command
                File.Move(key & ".off", key)
            End Try
            Assert.Equal({"Key File does not exist." & vbCrLf & "Programm cannot continue"}, UI.TakeMessages())
            Assert.True(UI.Forms.frmStart.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub FirstRunAsksLanguageAndBuildsAllTablesWithSeedRows()
        UI.StartProgram()
        Dim listed As New List(Of String)
        ' A fresh process shows the dialog for the first time (Mono loads a closed modal form again).
        UI.Run(Sub() UI.Forms.frmChooseLanguage = Nothing)
        Db.OnPbx(False, Sub()
            UI.Dialogs("frmChooseLanguage") = Sub(f)
                Dim d = UI.Forms.frmChooseLanguage
                listed.AddRange(d.cmbLanguage.Items.Cast(Of Object).Select(Function(x) x.ToString()))
                UI.Answer = DialogResult.Yes
                d.cmbLanguage.SelectedIndex = 0
                d.cmdOk.PerformClick()
                UI.Answer = DialogResult.OK
            End Sub
            Db.CheckAsStart()
            Db.ReopenAsStart()
            Dim cat As New ADOX.Catalog
            cat.ActiveConnection = oConn
            Dim names As New List(Of String)
            For Each t In cat.Tables
                names.Add(t.Name)
            Next
            names.Sort()
            Assert.Equal({"Admin_Table", "AnswerMachine_Table", "AntiHacking_Table", "AutOperator_Table", "AutOperatorDetail_Table",
                          "BlockedIP_Table", "ConfRoom_Table", "DialPlan_Table", "ExtLine_Table", "ForbiddenCountries_Table",
                          "Login_Table", "Proxy_Table", "Queue_Table", "QueueDetail_Table", "RecordAllCalls_Table",
                          "RingGroups_Table", "SipServer_Table", "TelModell_Table", "WeekDays_Table"}, names)
            ' The seeded admin is the one the Telnet login accepts.
            Assert.True(cTelnetServer.m_objTelnetServer.IsAuth("admin", "1234"))
            Assert.Equal("5", Db.Value("select Requests from AntiHacking_Table", "Requests"))
            Assert.Equal("English", Db.Value("select * FROM SipServer_Table Where Val(DNu) = '1'", "Language"))
            Assert.Equal("5060", Db.Value("select * from SipServer_Table Where DNu = 1", "SipListenPort"))
            Assert.Equal("Monday", Db.Value("select * from WeekDays_Table Where AktLang = 'English'", "Monday"))
            Assert.Equal(4, Db.Count("select * from WeekDays_Table"))
            Assert.Equal(File.ReadAllLines(Path.Combine(UI.Home, "modell.txt")).Length, Db.Count("select * from TelModell_Table"))
            Assert.Equal("gxp2100", Db.Value("select * from TelModell_Table Where Modell = 'GXP2100'", "Type"))
            ' The country list beside the exe: a row a line, every country forbidden, offered by continent.
            Dim countries = File.ReadAllLines(Path.Combine(UI.Home, "forbiddenCounties.txt"))
            Assert.Equal(countries.Length, Db.Count("select * from ForbiddenCountries_Table"))
            Assert.Equal(0, Db.Count("select * from ForbiddenCountries_Table Where CallsAllowed = True"))
            Assert.Equal("49", Db.Value("select * from ForbiddenCountries_Table Where Country = 'Germany'", "Prefix"))
            Using d As New frmAddCountry
                d.Show()
                Assert.Equal({strCaptionTexts(809)}.Concat(countries.Select(Function(l) l.Split(","c)(0)).Distinct().OrderBy(Function(c) c, StringComparer.Ordinal)),
                             d.cmbContinent.Items.Cast(Of Object).Select(Function(x) x.ToString()))
            End Using
        End Sub)
        Assert.Equal({"English"}, listed)
        Dim shown = UI.TakeMessages()
        Assert.Equal(strCaptionTexts(701), shown(0))
        Assert.Contains(strCaptionTexts(711), shown)
        Assert.Contains("Tel Modells updatet", shown)
    End Sub

    <Fact>
    Public Sub LaterStartAppendsMissingColumnKeepingRowsAndRebuildsMissingTable()
        UI.StartProgram()
        Db.OnPbx(True, Sub()
            ' An older pbx.pck: Login_Table without EMail, holding a login; no SipServer_Table.
            Dim rs As New ADODB.Recordset
            rs.Open("select * from Login_Table", oConn, 2, 3)
            rs.AddNew()
            rs.Fields("Login").Value = "100"
            rs.Fields("Nombre").Value = "Anna"
            rs.Update()
            oConn.Execute("ALTER TABLE Login_Table DROP COLUMN EMail")
            oConn.Execute("DROP TABLE SipServer_Table")
            UI.TakeMessages()
            AktLang = "" ' a start reads the language only after the check
            Try
                Db.CheckAsStart()
                Db.ReopenAsStart()
                Assert.Equal("Anna", Db.Value("select * from Login_Table Where Login = '100'", "Nombre"))
                Assert.True(IsDBNull(Db.Value("select * from Login_Table Where Login = '100'", "EMail")))
                Dim row = "select * FROM SipServer_Table Where Val(DNu) = '1'"
                Assert.Equal(UI.Home & "\SystemMsg\Hold.wav", Db.Value(row, "TransferBlindMusic"))
                Assert.Equal("55", Db.Value(row, "PickUpCallKey"))
                ' No language stored: frmStart_Load loads English then, with AktLang still empty.
                Assert.Equal("", Db.Value(row, "Language"))
                strCaptionTexts(7) = ""
                ChangeLanguage("English")
                Assert.Equal("Available memory (K):", strCaptionTexts(7))
            Finally
                AktLang = "English"
            End Try
            Assert.Empty(UI.TakeMessages())
            ' A forced TelModell rebuild on a file without that table builds it afresh from modell.txt.
            oConn.Execute("DROP TABLE TelModell_Table")
            Check_TelModell_Table(True)
            Db.ReopenAsStart()
            Assert.Equal(File.ReadAllLines(Path.Combine(UI.Home, "modell.txt")).Length, Db.Count("select * from TelModell_Table"))
            Assert.Equal({"Tel Modells updatet"}, UI.TakeMessages())
        End Sub)
    End Sub

    <Fact>
    Public Sub LaterStartKeepsStoredSettingsFillsEmptyOnesAndFollowsModellTxt()
        UI.StartProgram()
        Dim models As String = Path.Combine(UI.Home, "modell.txt")
        Dim shipped = File.ReadAllLines(models)
        Db.OnPbx(True, Sub()
            Dim rs As New ADODB.Recordset
            rs.Open("select * from SipServer_Table Where DNu = 1", oConn, 2, 3)
            rs.Fields("ListenIP").Value = "127.0.0.1"
            rs.Fields("TelnetPort").Value = DBNull.Value
            rs.Fields("DTMFTimeout").Value = "7"
            rs.Update()
            File.WriteAllLines(models, shipped.Select(Function(l) If(l = "GXP2100,gxp2100", "GXP2100,gxp1405", l)).Concat({"GXP9999,gxp280"}))
            Try
                UI.TakeMessages()
                Db.CheckAsStart()
            Finally
                File.WriteAllLines(models, shipped)
            End Try
            Db.ReopenAsStart()
            Dim row = "select * from SipServer_Table Where DNu = 1"
            Assert.Equal("127.0.0.1", Db.Value(row, "ListenIP"))
            Assert.Equal("5099", Db.Value(row, "TelnetPort"))
            Assert.Equal(7S, Db.Value(row, "DTMFTimeout"))
            Assert.Equal("gxp1405", Db.Value("select * from TelModell_Table Where Modell = 'GXP2100'", "Type"))
            Assert.Equal("gxp280", Db.Value("select * from TelModell_Table Where Modell = 'GXP9999'", "Type"))
            Assert.Equal(shipped.Length + 1, Db.Count("select * from TelModell_Table"))
            Assert.Equal({"Tel Modells updatet"}, UI.TakeMessages())
        End Sub)
    End Sub

    <Fact>
    Public Sub LanguageComboStoresChoiceAndReloadsCaptions()
        UI.StartProgram()
        UI.Run(Sub()
            ' A second language in lng.pck, as LangName_Table and its caption column.
            LangConn.Execute("INSERT INTO LangName_Table VALUES ('Deutsch')")
            LangConn.Execute("ALTER TABLE Language_Table ADD COLUMN Deutsch TEXT")
            LangConn.Execute("UPDATE Language_Table SET Deutsch = 'Freier Speicher (K):' WHERE ID = 7")
            Dim s = UI.Forms.frmStart
            s.cmbLanguage.Items.Add("Deutsch")
            Try
                s.cmbLanguage.SelectedItem = "Deutsch"
                Assert.Equal("Deutsch", Db.Value("select * from SipServer_Table Where DNu = 1", "Language"))
                Assert.Equal("Freier Speicher (K):", s.bezAvailableMemory.Text)
                s.cmbLanguage.SelectedItem = "English"
                Assert.Equal("English", Db.Value("select * from SipServer_Table Where DNu = 1", "Language"))
                Assert.Equal("Available memory (K):", s.bezAvailableMemory.Text)
            Finally
                ' Removing the item raises the combo's events under Mono; choose English afresh after it.
                s.cmbLanguage.Items.Remove("Deutsch")
                s.cmbLanguage.SelectedIndex = -1
                s.cmbLanguage.SelectedItem = "English"
                LangConn.Execute("DELETE FROM LangName_Table WHERE LangName = 'Deutsch'")
                LangConn.Execute("ALTER TABLE Language_Table DROP COLUMN Deutsch")
            End Try
        End Sub)
    End Sub
End Class

''' <summary>Reads pbx.pck as the program does, and sets the started program's pbx.pck aside for one test.</summary>
Friend Module Db
    Function Count(sql As String) As Integer
        Dim rs As New ADODB.Recordset
        rs.Open(sql, oConn, 2, 3)
        Do Until rs.EOF
            Count += 1
            rs.MoveNext()
        Loop
    End Function

    Function Value(sql As String, field As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open(sql, oConn, 2, 3)
        Assert.False(rs.EOF, sql)
        Return rs.Fields(field).Value
    End Function

    Function SeedCounts() As Integer()
        Return {"Admin", "AntiHacking", "SipServer", "TelModell", "WeekDays"}.Select(Function(t) Count("select * from " & t & "_Table")).ToArray()
    End Function

    ''' <summary>The database check as frmStart_Load runs it, with the key file it found.</summary>
    Sub CheckAsStart()
        aktKeyFile = Directory.GetFiles(LocalPath, "*.key")(0)
        UI.Forms.frmInfo.Show()
        CheckgarmeRoDB()
        UI.Forms.frmInfo.Close()
    End Sub

    ''' <summary>Opens oConn and LangConn as frmStart_Load does after the database check.</summary>
    Sub ReopenAsStart()
        oConn = New ADODB.Connection
        oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & LocalPath & "\pbx.pck")
        LangConn = New ADODB.Connection
        LangConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & LocalPath & "\lng.pck")
    End Sub

    ''' <summary>
    ''' Runs the action on the program's thread with the started program's pbx.pck set aside (a copy
    ''' of it in its place, or none), then puts it back and reopens the connections.
    ''' </summary>
    Sub OnPbx(copy As Boolean, action As Action)
        UI.Run(Sub()
            Dim db As String = Path.Combine(UI.Home, "pbx.pck")
            File.Move(db, db & ".keep")
            Try
                If copy Then
                    File.Copy(db & ".keep", db)
                    ReopenAsStart()
                End If
                action()
            Finally
                If File.Exists(db) Then File.Delete(db)
                File.Move(db & ".keep", db)
                ReopenAsStart()
            End Try
        End Sub)
    End Sub
End Module
