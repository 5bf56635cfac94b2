''' <summary>
''' Main window of a SIP PBX server. Loading checks for a key file, opens the main, phone-book and
''' language Jet databases, fills the form from the single settings row, applies the language,
''' checks the license and builds the grids. Start validates settings, logins and license, then
''' StartPBX initializes m_objServerExCOM, loads the prompt waves into global IDs and registers
''' extensions, lines, gateways and remote PBXs, listing each line in grdLines by ID, name and
''' status. Other forms change the running server through the public Add, Remove and Reset methods,
''' which keep grdLines in step; timers refresh statistics, clock and external address and retry
''' failed lines.
''' </summary>
Public Class frmStart
    ''' <summary>
    ''' The one server-engine instance for the form's lifetime. StartPBX initializes it, StopPBX
    ''' uninitializes it, and every public Add, Remove and Reset method below forwards to it, so
    ''' runtime changes to users, lines, gateways, queues and auto operators all pass through this
    ''' form.
    ''' </summary>
    Private m_objServerExCOM As New cServerExCOM
    Private m_objGetCommand As New cGetCommand
    ''' <summary>
    ''' Started at the end of a successful load, whether or not the SIP server itself is started at
    ''' that point.
    ''' </summary>
    Private objTelnetServer As New cTelnetServer
    ''' <summary>
    ''' Used only by the Start button's license checks, through CheckTrialLicenseRegister and
    ''' RegisterPBX.
    ''' </summary>
    Private objLicenseRegister As New cLicenseRegister

    ''' <summary>
    ''' Query text shared by every method in the form; each method rebuilds it completely before
    ''' opening a recordset, so none depends on what an earlier call left in it.
    ''' </summary>
    Private SQL As String
    ''' <summary>
    ''' Counts tmrCallSession ticks; with the five-minute interval set at load, a value of 12 means
    ''' about one hour of running.
    ''' </summary>
    Private nTimeCounter As Integer = 0

    ''' <summary>
    ''' Adjusts the window class before the window is created, so the change applies from the moment
    ''' the form appears.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' The window class style that removes the close command from the window menu and
            ' disables the title-bar close box, so the user leaves through btnExit, which StartPBX
            ' disables while the server runs.
            Const CP_NOCLOSE_BUTTON As Integer = &H200
            Dim myCp As CreateParams = MyBase.CreateParams
            ' OR keeps every class style the base form already set and only adds the flag.
            myCp.ClassStyle = myCp.ClassStyle Or CP_NOCLOSE_BUTTON
            Return myCp
        End Get
    End Property

    ''' <summary>
    ''' Closing this form ends the whole process: the HTTP provisioning form is closed first and
    ''' Application.Exit follows, so every close path, including the early Me.Close calls during
    ''' loading, terminates the program.
    ''' </summary>
    Private Sub frmStart_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmHTTPServer.Close()
        bezHTTPStatus.Text = "Provisioning stopped"
        Application.Exit()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Startup runs in a fixed order: key file, main database, phone book, settings row, language,
    ''' folders, license, then grids. A failing step shows a message and leaves before later steps,
    ''' which rely on the connections and values the earlier ones set up.
    ''' </summary>
    Private Sub frmStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor
        Dim sPublicIP As String
        Dim bRegOnStartup As Boolean = False
        ' Paths of the main and the language database under LocalPath; the phone-book path comes
        ' from PhoneBookDBFileNamePath instead.
        Dim s_PBX_DBFile As String = LocalPath & "\pbx.pck"
        Dim s_Lang_DBFile As String = LocalPath & "\lng.pck"
        ' The license type starts empty on every load; BtnStart_Click refuses to start while it is
        ' still empty.
        m_LicenseType = ""

        Dim keyFiles() As String

        'Version
        Dim AktVerionInfo As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()

        Dim MajorVersion As String = AktVerionInfo.Version.Major.ToString()
        Dim MinorVersion As String = AktVerionInfo.Version.Minor.ToString()
        Dim BuildNumber As String = AktVerionInfo.Version.Build.ToString()
        Dim RevisionNumber As String = AktVerionInfo.Version.Revision.ToString()
        AktProgrammVersion = "v" & MajorVersion & "." & MinorVersion & "." & BuildNumber & "." & RevisionNumber
        bezServerInfo.Text = "garmeRo Sip Server " & AktProgrammVersion
        SaveVersion(MajorVersion & "." & MinorVersion & "." & BuildNumber & "." & RevisionNumber)

        ' Only the presence of a *.key file in LocalPath is tested here; the first entry returned
        ' is remembered in aktKeyFile for the license reading later on.
        keyFiles = IO.Directory.GetFiles(LocalPath, "*.key")
        If keyFiles.Length = 0 Then
            m = "Key File does not exist." & vbCrLf
            m = m & "Programm cannot continue"
            MsgBox(m, 0, "Attention")
            Me.Close()
        Else
            aktKeyFile = keyFiles(0)
            ' frmInfo is shown while CheckgarmeRoDB runs and is closed right after.
            frmInfo.Show()
            CheckgarmeRoDB()
            frmInfo.Close()

            'Ckeck DB
            If IO.File.Exists(s_PBX_DBFile) = True Then
                ' The main database is opened with the Jet 4.0 OLE DB provider and a database
                ' password; a second Open with an empty string is tried only when the state still
                ' reads Closed. Any exception shows its message and ends the program.
                Try
                    oConn = New ADODB.Connection
                    oConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" _
                                 & LocalPath & "\pbx.pck" & ";Jet OLEDB:Database Password=<DATABASE_PASSWORD>")
                    m = oConn.State
                    If oConn.State = ConnectionState.Closed Then oConn.Open("")
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Application.Exit()
                    Exit Sub
                End Try
            Else
                ' When the main database is missing, the message names the expected path so the
                ' user can see where it was looked for.
                m = strCaptionTexts(36) & vbCrLf
                m = m & s_PBX_DBFile
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                Application.Exit()
                Exit Sub
            End If

            ' The phone-book database is opened with the same provider but without a password.
            If IO.File.Exists(PhoneBookDBFileNamePath) = True Then
                PhoneBookConn = New ADODB.Connection
                PhoneBookConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                        "Data Source=" & PhoneBookDBFileNamePath)
                m = PhoneBookConn.State
                If PhoneBookConn.State = ConnectionState.Closed Then PhoneBookConn.Open("")
            Else
                m = strCaptionTexts(37) & vbCrLf
                m = m & PhoneBookDBFileNamePath
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                Application.Exit()
                Exit Sub
            End If

            'Get Server IP Address
            SipServer = New ADODB.Recordset
            ' Settings live in the single SipServer_Table row with DNu = 1. If that row is
            ' missing, the text boxes keep their designer values and the later checks on an empty
            ' listen IP and an empty language take over.
            SQL = "select * from SipServer_Table Where DNu = 1"
            SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If SipServer.EOF = False Then
                ' ListenIP is kept both in the text box, which StartPBX later passes to
                ' Initialize, and in the global PBX_ListenIP for other code.
                txtListenIP.Text = SipServer.Fields("ListenIP").Value.ToString
                PBX_ListenIP = SipServer.Fields("ListenIP").Value.ToString
                txtRealm.Text = SipServer.Fields("DomainRealm").Value.ToString
                txtSipPort.Text = Trim(SipServer.Fields("SipListenPort").Value.ToString)
                txtTelnetPort.Text = Trim(SipServer.Fields("TelnetPort").Value)
                txtRTPStartPort.Text = Trim(SipServer.Fields("RTPStartPort").Value.ToString)
                txtRTPEndPort.Text = Trim(SipServer.Fields("RTPEndPort").Value.ToString)
                AktServerVoiceCodec = Trim(SipServer.Fields("Codec").Value.ToString)
                txtCodecs.Text = AktServerVoiceCodec
                ' Auto-start is only noted here; the Start button is clicked near the end of
                ' loading, once the grids exist.
                If SipServer.Fields("RegOnStartup").Value = True Then bRegOnStartup = True
                ' bStartHTTPServer is read later by BtnStart_Click and bezHTTPStatus_Click.
                bStartHTTPServer = SipServer.Fields("StartHTTPServer").Value
                AktLang = SipServer.Fields("Language").Value
            End If

            'Language
            If IO.File.Exists(s_Lang_DBFile) = True Then
                LangConn = New ADODB.Connection
                LangConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" _
                                      & LocalPath & "\lng.pck;Jet OLEDB:Database Password=<DATABASE_PASSWORD>")

                ' The combo is filled with every LangName in alphabetical order before any
                ' selection is made, so FindString below can locate the stored language.
                Dim AktLanguage As ADODB.Recordset
                AktLanguage = New ADODB.Recordset
                SQL = "select LangName from LangName_Table"
                SQL = SQL & " Order by LangName"
                AktLanguage.Open(SQL, LangConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If AktLanguage.EOF = False Then
                    Do While AktLanguage.EOF = False
                        cmbLanguage.Items.Add(AktLanguage.Fields("LangName").Value.ToString)
                        AktLanguage.MoveNext()
                    Loop
                End If
                ' With no stored language, English is used. The label is set before the combo text
                ' so the combo's change handler finds both equal and does not write to the
                ' settings row.
                If AktLang = Trim("") Then
                    bezLanguage.Text = "English"
                    ChangeLanguage("English")
                    cmbLanguage.Text = "English"
                Else
                    ' FindString returns the index of the first item starting with the stored
                    ' name, or -1 when none does, which clears the selection. Setting
                    ' SelectedIndex raises SelectedIndexChanged before the label is updated, so
                    ' when the label still differs the handler already writes the language back
                    ' and calls ChangeLanguage; the next lines then set the label and text to
                    ' match.
                    Dim nLangDX As Integer = cmbLanguage.FindString(AktLang)
                    cmbLanguage.SelectedIndex = nLangDX
                    bezLanguage.Text = AktLang
                    ChangeLanguage(AktLang)
                    cmbLanguage.Text = AktLang
                End If
            Else
                ' Missing language database: the message shows the expected path and the program
                ' ends.
                m = strCaptionTexts(38)
                m = m & s_Lang_DBFile
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                Application.Exit()
                Exit Sub
            End If

            'Check Folder
            If IO.Directory.Exists(LocalPath & "\AnswerMachine") = False Then
                IO.Directory.CreateDirectory(LocalPath & "\AnswerMachine")
            End If
            If IO.Directory.Exists(LocalPath & "\Provisioning\PhoneBook") = False Then
                IO.Directory.CreateDirectory(LocalPath & "\Provisioning\PhoneBook")
            End If
            If IO.Directory.Exists(LocalPath & "\SoundFiles") = False Then
                IO.Directory.CreateDirectory(LocalPath & "\SoundFiles")
            End If
            If IO.Directory.Exists(LocalPath & "\Templates") = False Then
                IO.Directory.CreateDirectory(LocalPath & "\Templates")
            End If
            If IO.Directory.Exists(LocalPath & "\SystemMsg") = False Then
                m = strCaptionTexts(47)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                Me.Close()
                Exit Sub
            End If

            'Check License
            OpenLicenseKeyFile()
            If m_CancelReadKeyFile = True Then
                m = strCaptionTexts(723) & vbCrLf & vbCrLf & strCaptionTexts(729) & vbCrLf
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                If m_ServerKey = "" Then
                    BtnStart.Enabled = False
                End If
            Else
                'Get Server Public IP Address
                sPublicIP = GetExternalIP()
                sOldPubliclIP = sPublicIP
                txtPublicIP.Text = sPublicIP

                ' 5 * 60000 ms = 300000 ms, so tmrCallSession fires every five minutes.
                tmrCallSession.Interval = 5 * 60000
                tmrCallSession.Enabled = True


                ' Without a listen IP the server cannot be initialized, so Start is disabled and
                ' the settings dialog opens modally; loading carries on after the dialog closes.
                If txtListenIP.TextLength = 0 Then
                    BtnStart.Enabled = False
                    m = strCaptionTexts(50) & vbCrLf
                    m = m & strCaptionTexts(51) & vbCrLf
                    m = m & strCaptionTexts(52) & vbCrLf
                    m = m & strCaptionTexts(54) & vbCrLf
                    MsgBox(m, 0, strCaptionTexts(509))
                    frmMainForm.ShowDialog()
                End If
                ' Grid styles and columns must exist before StartPBX adds rows: the loaders add
                ' three values per row to grdLines, matching the ID, name and status columns built
                ' by LoadListLinesColumns.
                LoadDridViewListUser()
                LoadListUserColumns()
                LoadDridViewListCalls()
                LoadListCallsColumns()
                LoadDridViewLines()
                LoadListLinesColumns()
                ' Auto-start goes through the same click handler as a manual start, so every
                ' settings, login and license check still applies.
                If bRegOnStartup = True Then
                    BtnStart.PerformClick()
                End If
                objTelnetServer.StartServer()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Closing leads to frmStart_FormClosed, which ends the application; btnExit is disabled while
    ''' the server runs.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order: license type loaded, required settings present, at least one login,
    ''' then license type and trial period. Any failure returns before StartPBX, so the server stays
    ''' stopped.
    ''' </summary>
    Private Sub BtnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        Dim keyFiles() As String
        Dim myFile() As String
        Dim MM As String
        Dim sListenIP As String
        Dim sDomainRealm As String
        Dim sServerCodec As String
        Dim sPrefix As String
        Dim sMask As String
        Dim sGateWay As String
        Dim sDNS As String


        ' The load clears the license type, so an empty value here means nothing has set it since
        ' then.
        If m_LicenseType = Trim("") Then
            m = strCaptionTexts(723)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            Exit Sub
        Else
            SipServer = New ADODB.Recordset
            ' Same settings row as the load uses, matched here through Val(DNu).
            SQL = "select * FROM SipServer_Table Where Val(DNu) = '1'"
            SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If SipServer.EOF = False Then
                sListenIP = SipServer.Fields("ListenIP").Value.ToString
                sDomainRealm = SipServer.Fields("DomainRealm").Value.ToString
                Dim sSipPort = SipServer.Fields("SipListenPort").Value.ToString
                Dim sRTPStartPort = SipServer.Fields("RTPStartPort").Value.ToString
                Dim sRTPEndPort = SipServer.Fields("RTPEndPort").Value.ToString
                sServerCodec = SipServer.Fields("Codec").Value.ToString
                sPrefix = SipServer.Fields("CountryPrefix").Value.ToString
                sMask = SipServer.Fields("SubNetMask").Value.ToString
                sGateWay = SipServer.Fields("Gateway").Value.ToString
                sDNS = SipServer.Fields("DNS").Value.ToString

                ' Any of these six fields empty stops the start: the user is sent to the settings
                ' dialog and has to press Start again afterwards.
                If sListenIP = "" Or sSipPort = "" Or
                    sRTPStartPort = "" Or sRTPEndPort = "" Or
                    sServerCodec = "" Or sPrefix = "" Then

                    m = strCaptionTexts(50) & vbCrLf
                    m = m & strCaptionTexts(51) & vbCrLf
                    m = m & strCaptionTexts(52) & vbCrLf
                    m = m & strCaptionTexts(54) & vbCrLf
                    MsgBox(m, 0, strCaptionTexts(509))
                    frmMainForm.ShowDialog()
                    Exit Sub
                End If
            End If
            ' At least one extension must exist in Login_Table; otherwise the settings dialog
            ' opens and the start is abandoned.
            Login = New ADODB.Recordset
            SQL = "select Login FROM Login_Table"
            SQL = SQL & " Order By Login"
            Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Login.EOF = True Then
                m = strCaptionTexts(39) & vbCrLf
                m = m & strCaptionTexts(40)
                MsgBox(m, 0, strCaptionTexts(509))
                frmMainForm.ShowDialog()
                Exit Sub
            End If

            'Check License expiration
            keyFiles = IO.Directory.GetFiles(LocalPath, "*.key")
            aktKeyFile = keyFiles(0)
            myFile = IO.File.ReadAllLines(aktKeyFile)

            '14	Type
            m_LicenseType = myFile(13)
            MM = ""
            MM = m_LicenseType
            m_LicenseType = Decrypt(MM)

            'Check if Trial-License
            If m_LicenseType <> "Full-License" Then
                Dim nd As Date = CDate(FormatDateTime(Now, DateFormat.ShortDate))
                Dim dTempRegDate As Date
                Dim nReminderDay As Integer = 0
                Dim DateTempReminder As Date
                ' With a recorded registration date the trial lasts 30 days from it. Example:
                ' registered on day 0 and checked on day 10 gives a reminder date of day 30 and
                ' nReminderDay = 20, so the remaining-days message shows and the start goes on;
                ' checked on day 30 or later gives 0 or less and the start ends.
                If objLicenseRegister.CheckTrialLicenseRegister(dTempRegDate) Then
                    DateTempReminder = dTempRegDate.AddDays(30)
                    nReminderDay = DateDiff(DateInterval.Day, nd, DateTempReminder)
                    ' A today earlier than the registration date shows the expiry message and
                    ' requires RegisterPBX to succeed; after that the day count still decides, and
                    ' since it exceeds 30 in this case the start goes on.
                    If nd < dTempRegDate Then
                        m = strCaptionTexts(1301) & vbCrLf
                        m = m & strCaptionTexts(1302) & vbCrLf
                        m = m & "info@pbxvendor.example" & vbCrLf
                        m = m & vbCrLf
                        m = m & "Web pbxvendor.example"
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
                        If Not objLicenseRegister.RegisterPBX() Then
                            m = strCaptionTexts(1303) & vbCrLf
                            m = m & strCaptionTexts(1302) & vbCrLf
                            m = m & "info@pbxvendor.example" & vbCrLf
                            m = m & vbCrLf
                            m = m & "http://www.pbxvendor.example"
                            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
                            Exit Sub
                        End If
                    End If
                    ' Expired trial: RegisterPBX is offered, but the start ends here whether it
                    ' succeeds or not, so the user has to press Start again.
                    If nReminderDay <= 0 Then
                        m = strCaptionTexts(1301) & vbCrLf
                        m = m & strCaptionTexts(1302) & vbCrLf
                        m = m & "info@pbxvendor.example" & vbCrLf
                        m = m & vbCrLf
                        m = m & "http://www.pbxvendor.example"
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
                        If Not objLicenseRegister.RegisterPBX() Then
                            m = strCaptionTexts(1303) & vbCrLf
                            m = m & strCaptionTexts(1302) & vbCrLf
                            m = m & "info@pbxvendor.example" & vbCrLf
                            m = m & vbCrLf
                            m = m & "http://www.pbxvendor.example"
                            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
                            Exit Sub
                        End If
                        Exit Sub
                    Else
                        m = strCaptionTexts(1304) & " " & nReminderDay & " " & strCaptionTexts(1305) & vbCrLf
                        m = m & "Trial Version" & vbCrLf
                        m = m & "info@pbxvendor.example" & vbCrLf
                        m = m & "http://www.pbxvendor.example"
                        MsgBox(m, 0, strCaptionTexts(509))
                    End If
                Else
                    m = strCaptionTexts(1301) & vbCrLf
                    m = m & strCaptionTexts(1302) & vbCrLf
                    m = m & "info@pbxvendor.example" & vbCrLf
                    m = m & vbCrLf
                    m = m & "http://www.pbxvendor.example"
                    MsgBox(m, 0, strCaptionTexts(509))
                    If Not objLicenseRegister.RegisterPBX() Then
                        m = strCaptionTexts(1303) & vbCrLf
                        m = m & strCaptionTexts(1302) & vbCrLf
                        m = m & "info@pbxvendor.example" & vbCrLf
                        m = m & vbCrLf
                        m = m & "http://www.pbxvendor.example"
                        MsgBox(m, 0, strCaptionTexts(509))
                        Exit Sub
                    End If
                    Exit Sub
                End If
            Else
                If Not objLicenseRegister.RegisterPBX() Then
                    m = strCaptionTexts(1303) & vbCrLf
                    m = m & strCaptionTexts(1302) & vbCrLf
                    m = m & "info@pbxvendor.example" & vbCrLf
                    m = m & vbCrLf
                    m = m & "http://www.pbxvendor.example"
                    MsgBox(m, 0, strCaptionTexts(509))
                    Exit Sub
                End If
            End If

            'Start HTTP Server
            If bStartHTTPServer Then
                frmHTTPServer.Show()
                frmHTTPServer.Visible = False
            End If
            StartPBX()
        End If
    End Sub

    Private Sub BtnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnStop.Click
        ' Stopping needs a Yes answer to a confirmation box built from two caption texts.
        m = strCaptionTexts(41)
        m = m & vbCrLf
        m = m & strCaptionTexts(42)
        jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
        ' Any other answer leaves the server running.
        If jn = vbYes Then StopPBX()
    End Sub

    ''' <summary>
    ''' Opens the settings modally, so this window waits until they are closed.
    ''' </summary>
    Private Sub btnSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        frmMainForm.ShowDialog()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        frmUpdate.ShowDialog()
    End Sub

    Private Sub cmdInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInfo.Click
        frmInfoPBX.ShowDialog()
    End Sub

    Private Sub cmdWebsite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWebsite.Click
        ' The browser is only launched when a network is available; otherwise caption text 53 is
        ' shown.
        If My.Computer.Network.IsAvailable Then
            Dim sWebsite As String = "http://www.pbxvendor.example/"
            ' Mono no longer hands an address to the desktop's opener by itself.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", sWebsite) Else Process.Start(sWebsite)
        Else
            m = strCaptionTexts(53)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
        End If
    End Sub

    Private Sub cmdSaveLogStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveLogStatus.Click
        SaveLogStatus()
    End Sub

    Private Sub btnClearClientStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearClientStatus.Click
        lstSystemMessages.Items.Clear()
    End Sub

    Private Sub cmdClearLogStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearLogStatus.Click
        lstLogstatus.Items.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the rows shown in the calls grid.
    ''' </summary>
    Private Sub cmdClearListCalls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearListCalls.Click
        grdCalls.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Both TextChanged and SelectedIndexChanged arrive here, so picking an item runs it twice; the
    ''' first run updates the label, and the second finds label and combo equal and does nothing. A
    ''' real change is written to the Language field of the settings row before ChangeLanguage
    ''' applies it; empty text only updates the label.
    ''' </summary>
    Private Sub cmbLanguage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLanguage.TextChanged, cmbLanguage.SelectedIndexChanged
        AktLang = cmbLanguage.Text
        If bezLanguage.Text <> cmbLanguage.Text Then
            bezLanguage.Text = AktLang
            If AktLang <> Trim("") Then
                SipServer = New ADODB.Recordset
                SQL = "select * from SipServer_Table Where DNu = 1"
                SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If SipServer.EOF = False Then
                    SipServer.Update()
                    SipServer.Fields("Language").Value = AktLang
                    SipServer.Update()
                End If
                ChangeLanguage(AktLang)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The HTTP server form can only be shown when the settings row enabled it; otherwise caption
    ''' text 49 explains why nothing opens.
    ''' </summary>
    Private Sub bezHTTPStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bezHTTPStatus.Click
        If bStartHTTPServer Then
            frmHTTPServer.Show()
        Else
            m = strCaptionTexts(49)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
        End If
    End Sub

    ''' <summary>
    ''' VB's relaxed delegate conversion lets the parameterless StartPBX bind to this one-argument
    ''' delegate; the argument passed through Invoke is dropped.
    ''' </summary>
    Private Delegate Sub AddStartPBX(ByVal BtnStart As Object)

    ''' <summary>
    ''' Can be called from any thread: off the UI thread it re-invokes itself on the form's thread,
    ''' because it updates controls throughout. On the UI thread it initializes the server, reads
    ''' settings, loads prompts and adds every peer, in that order.
    ''' </summary>
    Public Sub StartPBX()
        If BtnStart.InvokeRequired Then
            Dim d As New AddStartPBX(AddressOf StartPBX)
            Me.Invoke(d, New Object() {BtnStop})
        Else
            LogStatus("Initializing garmeRo SIP Server.")
            ' The key is passed in before Initialize, which binds to the listen IP and the SIP
            ' port parsed from the text box; a non-numeric port makes Convert.ToInt32 throw.
            m_objServerExCOM.SetLicenseKey(m_ServerKey)
            bStatusRun = m_objServerExCOM.Initialize(txtListenIP.Text, txtListenIP.Text, Convert.ToInt32(txtSipPort.Text), txtListenIP.Text, -1)
            ' On failure the buttons return to the stopped state and nothing else is loaded.
            If bStatusRun = False Then
                bezServerStatus.Text = "Unable to start SIP Server"
                BtnStop.Enabled = False
                BtnStart.Enabled = True
                btnExit.Enabled = True
                LogStatus("Unable to start SIP Server.")
                ShowSystemMessages("Unable to start SIP Server.")
                Exit Sub
            End If
            bezServerStatus.BackColor = Color.GreenYellow
            bezServerStatus.ForeColor = Color.Blue
            bezServerStatus.Text = "solmevik PBX SIP Server is running.  " & FormatDateTime(Now, DateFormat.ShortDate) & _
                " " & FormatDateTime(Now, DateFormat.LongTime)
            ' Once running, Start and Exit are disabled and only Stop is available, so the program
            ' cannot be left while the server runs.
            BtnStop.Enabled = True
            BtnStart.Enabled = False
            btnExit.Enabled = False
            LogStatus("garmeRo SIP Server initialized successfully.")

            'Prepare Phone Call Monitoring
            SipServer = New ADODB.Recordset
            SQL = "select * from SipServer_Table Where DNu = 1"
            SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If SipServer.EOF = False Then

                ' Dial tone and queue dial tone both come from the DialToneMusic column; they are
                ' loaded separately below and receive two wave IDs.
                AktDialToneMusic = Trim(SipServer.Fields("DialToneMusic").Value.ToString)
                AktQueueDialToneMusic = Trim(SipServer.Fields("DialToneMusic").Value.ToString)

                AktHoldMusic = Trim(SipServer.Fields("HoldMusic").Value.ToString)
                TransferBlindMusicFile = Trim(SipServer.Fields("TransferBlindMusic").Value.ToString)
                AktAnswerMachineMusic = Trim(SipServer.Fields("AnswerMachineMusic").Value.ToString)
                AktPickUpCallKey = Trim(SipServer.Fields("PickUpCallKey").Value.ToString)

                ' Timeouts are stored in seconds and kept in milliseconds: a DTMFTimeout of 5
                ' becomes 5000. The redirect and record-message timeouts are scaled the same way,
                ' while TransferBlindTimeout and IncommingCallTimeout are kept as stored.
                nDTMFTimeOut = SipServer.Fields("DTMFTimeout").Value
                nDTMFTimeOut = nDTMFTimeOut * 1000

                nSetRedirectExtToNumberTimeOut = SipServer.Fields("RedirectExtTimeOut").Value
                nSetRedirectExtToNumberTimeOut = nSetRedirectExtToNumberTimeOut * 1000

                sRecordAllCalls = SipServer.Fields("RecordAllCalls").Value
                AnswerMachineAktive = SipServer.Fields("AnswerMachine").Value
                AnswerMachineLeaveMessage = SipServer.Fields("RecordMessage").Value

                nRecordMessageTimeOut = SipServer.Fields("AnswerMachineRecordTimeout").Value
                nRecordMessageTimeOut = nRecordMessageTimeOut * 1000
                sCountryPrefix = SipServer.Fields("CountryPrefix").Value
                bRedirectPBX = SipServer.Fields("RedirectPBX").Value
                sRedirectPBXNb = SipServer.Fields("RedirectNb").Value.ToString
                nTransferBlindTimeOut = SipServer.Fields("TransferBlindTimeout").Value
                nOnDialCallTimeOut = SipServer.Fields("IncommingCallTimeout").Value.ToString

            End If
            Dim UseVoiceAllCodecs As Boolean = False
            Dim initCodec As Integer = 0
            LogStatus("")
            LogStatus("Loading System Voice")
            ' Each load call returns an ID that later call handling uses to play the file, so
            ' these globals hold valid IDs only after a start. The beep file is loaded twice,
            ' giving separate IDs for the general beep and the answer-machine beep.
            aktDialToneID = m_objServerExCOM.LoadSystemWaveFile(AktDialToneMusic)
            ShowSystemMessages("DialToneID " & aktDialToneID)
            aktQueueDialToneID = m_objServerExCOM.LoadSystemWaveFile(AktQueueDialToneMusic)
            ShowSystemMessages("Queue DialToneID " & aktQueueDialToneID)
            aktHoldToneID = m_objServerExCOM.LoadSystemWaveFile(LocalPath & "\SystemMsg\Hold.wav")
            wavBeepID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\beep.wav")
            wavBeepAM_MsgID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\beep.wav")
            wavTransferBlindMusicID = m_objServerExCOM.PlayWaveLoadFile(TransferBlindMusicFile)

            'Othe Voices
            LogStatus("")
            LogStatus("Loading Extra Voice")
            ' An empty answer-machine music setting leaves AktAnswerMachineMusicID untouched and
            ' is only logged.
            If AktAnswerMachineMusic = Trim("") Then
                LogStatus("Loading [ Answer machine ] --> No Answer machine wave File")
            Else
                AktAnswerMachineMusicID = m_objServerExCOM.PlayWaveLoadFile(AktAnswerMachineMusic)
            End If

            ' Language prompts come from a folder named after AktLang; with language "English",
            ' forbidden.wav is read from LocalPath\SystemMsg\English\forbidden.wav, so each name
            ' in the language database needs a matching folder.
            wavForbiddenNbID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\forbidden.wav")
            wavNoValidToneDetectedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\NoValidDTMFdetected.wav")
            wavCannot_Delete_MsgID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Cannot_Delete_Msg.wav")
            wavNo_External_LineID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\No_External_Line.wav")
            wavYouHaveID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\You_have.wav")
            wavNewMessagesID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\new_message.wav")

            wavNoMoreMessagesID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\NoMoreMessages.wav")
            wavDeleteMessageID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\DeleteMessage.wav")
            wavNoNewMessagesID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\no_new_messages.wav")
            wavMessageID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\message.wav")
            wavMessagesID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\messages.wav")
            wavAnsweMachineActivatedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\AnswerMachineActivated.wav")
            wavAnsweMachineDeactivatedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\AnswerMachineDeactivated.wav")
            wavActivateRingAllPhonesID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\RingAllPhonesActivate.wav")
            wavDeactivateRingAllPhonesID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\RingAllPhonesDeactivate.wav")
            wavSetToAutOperatorID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\ActivateAutAttent.wav")
            wavRediect_Ext_To_NumberID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\rediect_Ext_To_Number.wav")
            wavThanks_For_CallingID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\thanks.wav")
            wavSetExtRedirectPBX_ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\SetRedirect_PBX_Nb.wav")
            wavRedirect_PBX_ActivatedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\redirect_pbx_activated.wav")
            wavRedirect_PBX_DeactivatedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\redirect_pbx_Deactivated.wav")
            wavRedirectNbNotSavedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\RedirectNbNotSaved.wav")

            wavDialedExtNoExisteID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\DialedExtNoExiste.wav")

            wavRecord_AM_MsgID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\rec_answermachine_msg.wav")
            wavMessage_saved = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\message_saved.wav")

            wavNo_AM_Msg_DetectedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\no_am_msg_detected.wav")
            wavNo_AM_Days_SavedID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\no_am_days_saved.wav")

            'Load Numbers
            wav1ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\1.wav")
            wav1nID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\1n.wav")
            wav2ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\2.wav")
            wav3ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\3.wav")
            wav4ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\4.wav")
            wav5ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\5.wav")
            wav6ID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\Numbers\6.wav")

            wavForbiddenCountryID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\security.wav")

            wavSetExtRedirectNbID = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\SetExtRedirectNb.wav")
            wav31 = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\31.wav")
            wav31a = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\31a.wav")
            wav32 = m_objServerExCOM.PlayWaveLoadFile(LocalPath & "\SystemMsg\" & AktLang & "\32.wav")

            'Anti Hacking
            AntiHacking = New ADODB.Recordset
            SQL = "select * FROM AntiHacking_Table"
            SQL = SQL & " Where ID = 1"
            AntiHacking.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If AntiHacking.EOF = False Then
                UserRegisterRequestNb = AntiHacking.Fields("Requests").Value.ToString
                RegisterInterval = AntiHacking.Fields("Interval").Value
            End If

            'Load Logins
            LogStatus("")
            LogStatus("Adding Extensions")
            ' Extensions are added before any line or gateway.
            AddLogins()

            'Load Normal Lines
            LogStatus("")
            LogStatus("Loading Lines")
            AddLines()
            ' AddLines calls StopPBX when a line's queue is missing, and StopPBX disables BtnStop;
            ' checking it here ends the rest of the loading. A failed AddLine only leaves AddLines
            ' early and does not stop the loading.
            If BtnStop.Enabled = False Then Exit Sub

            'Load Gateway Lines
            LogStatus("Loading Gateways / ATA's")
            AddGateways()
            ' Same check after gateways, which stop the server on a missing queue in the same way.
            If BtnStop.Enabled = False Then Exit Sub

            'Load Remote x-PBX Lines
            LogStatus("Loading Remote PBX")
            AddRemotePBXs()
            'Start Show Messages
            TimerGeneral.Enabled = True
            tmrCallSession.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Delegate for StopPBX, bound through the same relaxed conversion as AddStartPBX.
    ''' </summary>
    Private Delegate Sub AddItemCallBack(ByVal BtnStop As Object)

    ''' <summary>
    ''' Like StartPBX, re-invokes itself on the UI thread when needed, then uninitializes the server
    ''' and puts buttons, grids and the status label into the stopped state.
    ''' </summary>
    Public Sub StopPBX()
        If BtnStart.InvokeRequired Then
            Dim d As New AddItemCallBack(AddressOf StopPBX)
            Me.Invoke(d, New Object() {BtnStop})
        Else
            m = m
            ' The server is uninitialized before bStatusRun is cleared.
            m_objServerExCOM.UnInitialize()
            bStatusRun = False
            LogStatus("garmeRo stopped")
            LogStatus("Delete all Blocked IPs")
            ' Start and Exit are enabled again, so leaving the program becomes possible only after
            ' a stop.
            BtnStart.Enabled = True
            BtnStop.Enabled = False
            btnExit.Enabled = True

            ' DataSource is cleared before Rows.Clear because a bound DataGridView does not allow
            ' clearing its rows directly. The columns stay, so a later StartPBX can add rows
            ' again.
            grdUser.DataSource = Nothing
            grdUser.Rows.Clear()
            grdLines.DataSource = Nothing
            grdLines.Rows.Clear()
            grdCalls.DataSource = Nothing
            grdCalls.Rows.Clear()

            bezServerStatus.BackColor = Color.Red
            bezServerStatus.ForeColor = Color.White
            bezServerStatus.Text = strCaptionTexts(43)
        End If
    End Sub


    ''' <summary>
    ''' Registers every row of Login_Table with the server in login order. Passwords are stored
    ''' encrypted and decrypted per row; the display name is the Alias column, falling back to the
    ''' login when Alias is NULL. Each user gets the fixed codec string "32014", the user peer type
    ''' and an unblocked flag; one exception ends the loop and leaves the remaining logins unloaded.
    ''' </summary>
    Private Sub AddLogins()
        Dim nFlag As Boolean = False
        Dim sLogin As String = ""
        Dim sPassword As String = ""
        Dim sAlias As String = ""
        Dim sDisplayName As String = ""
        Dim sCodec As String = ""
        Dim sTempWord As String
        Dim bReturn As Boolean = False
        Login = New ADODB.Recordset
        SQL = "select Login, Password, Nombre, Codec, Stealth, Blocked, Alias FROM Login_Table"
        SQL = SQL & " Order By Login"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Login.EOF = False Then
            Try
                Do While Login.EOF = False
                    sTempWord = Trim(Login.Fields("Password").Value.ToString)
                    sTempWord = Decrypt(sTempWord)
                    sPassword = sTempWord
                    sLogin = Login.Fields("Login").Value.ToString
                    sAlias = Login.Fields("Nombre").Value.ToString
                    If Not IsDBNull(Login.Fields("Alias").Value) Then
                        sDisplayName = Login.Fields("Alias").Value
                    Else
                        sDisplayName = sLogin
                    End If
                    sCodec = Login.Fields("Codec").Value.ToString
                    bReturn = m_objServerExCOM.AddUser(sLogin, sPassword, "32014", nFlag, PEER_TYPE_USER, sDisplayName)
                    If bReturn Then
                        LogStatus("User " & sLogin & " added")
                    Else
                        LogStatus("User " & sLogin & " cannot be added")
                    End If
                    Login.MoveNext()
                Loop
            Catch ex As Exception
                LogStatus("Error ReadUserLogin " & ex.ToString)
            End Try
        Else
            LogStatus("No Lines activated to load")
        End If
    End Sub

    ''' <summary>
    ''' Registers each ExtLine_Table row of type Line marked RegOnStartUp (-1 is how Jet stores
    ''' True). For each row a grid row marked "registering" is added, then AddLine, then its
    ''' incoming target is set up. A failed AddLine leaves the method, so the lines after it are not
    ''' loaded.
    ''' </summary>
    Private Sub AddLines()
        Dim bReturn As Boolean = False
        Dim bResetRowCount As Boolean = False
        Dim nID As Integer
        Dim sLineName As String
        Dim sLinePassword As String
        Dim sRealm As String
        Dim sAuthUser As String
        Dim sUserName As String
        Dim sDisplayName As String
        Dim sIncallType As String
        Dim sIncallTo As String
        Dim sTempWord As String
        Dim sCodec As String
        Dim sProxy As String
        Dim nIncallTo As Integer
        Dim sIncallOperatorName As String
        Dim bRegistered As Boolean = False
        Dim bBlocked As Boolean = False
        Dim nFlag As Boolean = False

        ' AddLines is the first of the three line loaders, so clearing here also empties gateway
        ' and remote-PBX rows from a previous start before they are reloaded.
        grdLines.Rows.Clear()

        nID = 0
        sLineName = ""
        sAuthUser = ""
        sUserName = ""
        sLinePassword = ""
        sCodec = ""
        sRealm = ""
        sProxy = ""
        nIncallTo = -1
        sIncallOperatorName = ""
        bRegistered = False
        bBlocked = False
        nFlag = False
        sDisplayName = ""
        sIncallType = ""
        sIncallTo = ""
        Dim sAutOPName As String = ""
        Dim sQueueName As String = ""

        'Registered Lines
        ExtLine = New ADODB.Recordset
        SQL = "select LineID, LineName, DisplayName, UserName,"
        SQL = SQL & " AuthUser, Password, DomainRealm, Proxy, Codec,"
        SQL = SQL & " IncallTo, IncallType"
        SQL = SQL & " FROM ExtLine_Table"
        SQL = SQL & " Where RegOnStartUp = -1"
        SQL = SQL & " And LineType = 'Line'"
        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If ExtLine.EOF = False Then
            ExtLine.MoveFirst()
            Do While ExtLine.EOF = False
                ' Reset per row so a target type from the previous line does not carry over; -1
                ' means no group, queue or auto operator.
                nIncallTo = -1
                nID = ExtLine.Fields("LineID").Value
                sLineName = Trim(ExtLine.Fields("LineName").Value.ToString)
                sUserName = Trim(ExtLine.Fields("UserName").Value.ToString)
                sAuthUser = Trim(ExtLine.Fields("AuthUser").Value.ToString)
                sTempWord = Trim(ExtLine.Fields("Password").Value.ToString)
                sTempWord = Decrypt(sTempWord)
                sLinePassword = sTempWord
                sCodec = Trim(ExtLine.Fields("Codec").Value.ToString)
                sDisplayName = Trim(ExtLine.Fields("DisplayName").Value.ToString)
                sRealm = Trim(ExtLine.Fields("DomainRealm").Value.ToString)
                sProxy = Trim(ExtLine.Fields("Proxy").Value.ToString)
                sIncallType = Trim(ExtLine.Fields("IncallType").Value.ToString)
                sIncallTo = Trim(ExtLine.Fields("IncallTo").Value.ToString)

                ' The stored IncallType text is compared with the eIncallType values to choose the
                ' peer type; text matching none leaves -1 and no extra setup.
                If sIncallType = eIncallType.eGroup Then
                    nIncallTo = PEER_TYPE_RING_GROUP
                    sIncallOperatorName = sIncallTo
                End If
                If sIncallType = eIncallType.eQueue Then
                    nIncallTo = PEER_TYPE_QUEUE
                    sIncallOperatorName = sIncallTo
                End If
                If sIncallType = eIncallType.eAutOperator Then
                    nIncallTo = PEER_TYPE_AUTOPERATOR
                    sIncallOperatorName = sIncallTo
                End If
                grdLines.Rows.Add(nID, sLineName, "registering")
                grdLines.Refresh()
                bReturn = m_objServerExCOM.AddLine(nID, sLineName, sDisplayName, sUserName, sAuthUser, sLinePassword, sRealm, sProxy, sCodec)
                If bReturn = False Then
                    LogStatus(sLineName & " not Added")
                    Exit Sub
                Else
                    LogStatus(sLineName & " Successfull Added")
                    ' Auto operator: its digit prompt wave is loaded, and ResetAutOperator
                    ' replaces any entry of that name with one using the new wave ID.
                    If nIncallTo = PEER_TYPE_AUTOPERATOR Then
                        AutOperator = New ADODB.Recordset
                        SQL = "select * from AutOperator_Table"
                        ' Doubling single quotes keeps the name inside the SQL literal: Sales'Desk
                        ' becomes 'Sales''Desk'.
                        SQL = SQL & " Where AutOperatorName = '" & Replace(sIncallOperatorName, "'", "''") & "'"
                        AutOperator.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If AutOperator.EOF = False Then
                            Dim sDigitPlayWave As String = Trim(AutOperator.Fields("DigitPlayWave").Value.ToString)
                            Dim nTempPlayWavID As Integer
                            nTempPlayWavID = m_objServerExCOM.PlayWaveLoadFile(sDigitPlayWave)
                            Dim sLoadAutOpName As String = AutOperator.Fields("AutOperatorName").Value
                            ResetAutOperator(sLoadAutOpName, nTempPlayWavID)
                        End If
                    End If

                    ' Queue: the server's queue entry is rebuilt from Queue_Table and
                    ' QueueDetail_Table. The old entry is removed before LoadQueueName, so loading
                    ' the same queue for a second line replaces the entry instead of adding
                    ' another.
                    If nIncallTo = PEER_TYPE_QUEUE Then
                        sQueueName = sIncallOperatorName
                        Dim objQueueData As cQueueReg
                        objQueueData = New cQueueReg
                        objQueueData.m_objQueueOPList = New ArrayList
                        Queue = New ADODB.Recordset
                        SQL = "select * from Queue_Table"
                        SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
                        Queue.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If Queue.EOF = False Then
                            Dim sQueueMusicFile As String
                            sQueueMusicFile = Trim(Queue.Fields("QueueMusicFile").Value.ToString)
                            wavAktQueueMusicID = m_objServerExCOM.PlayWaveLoadFile(sQueueMusicFile)
                            m_objServerExCOM.m_objQueueList.Remove(sQueueName)
                            m_objServerExCOM.m_objQueueList.LoadQueueName(sQueueName, wavAktQueueMusicID, objQueueData)
                        Else
                            m = strCaptionTexts(48)
                            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                            StopPBX()
                            lstLogstatus.Items.Clear()
                            lstSystemMessages.Items.Clear()
                            Exit Sub
                        End If
                        Dim sQueueAgent As String = ""
                        QueueDetail = New ADODB.Recordset
                        SQL = "select * from QueueDetail_Table"
                        SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
                        QueueDetail.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        If QueueDetail.EOF = False Then
                            ' Each agent extension is passed together with objQueueData to
                            ' GetQueue; LoadQueue then receives objQueueData with its
                            ' m_objQueueOPList.
                            Do While QueueDetail.EOF = False
                                sQueueAgent = QueueDetail.Fields("Extension").Value.ToString
                                m_objServerExCOM.m_objQueueList.GetQueue(sQueueAgent, objQueueData)
                                QueueDetail.MoveNext()
                            Loop
                        End If
                        m_objServerExCOM.m_objQueueList.LoadQueue(objQueueData, objQueueData.m_objQueueOPList)
                        ' The queue tick is started again with 2000 after every queue load.
                        m_objServerExCOM.SetVaxTeleTick(TICK_ID_QUEUE, 2000)
                    End If
                    ' Moving to the next row happens only on the success path, since the failure
                    ' path has already left the method.
                    ExtLine.MoveNext()
                End If
            Loop
        Else
            LogStatus("No Lines activated to load")
        End If
    End Sub

    ''' <summary>
    ''' Same flow for rows of type ATA, with two differences: each gateway's AuthUser is also added
    ''' as a user with the gateway password, and only queue and auto-operator targets are handled,
    ''' not ring groups. A gateway whose AddGateway fails is still processed for its incoming
    ''' target.
    ''' </summary>
    Private Sub AddGateways()
        Dim nGatewayID As Integer = 0
        Dim sGateway As String = ""
        Dim sLinePassword As String = ""
        Dim sCodec As String = ""
        Dim sIncallType As String = ""
        Dim sIncallTo As String = ""
        Dim sDomainRealm As String = ""
        Dim nIncallTo As Integer = -1
        Dim sIncallOperatorName As String = ""
        Dim sAuthUser As String = ""
        Dim sQueueName As String = ""
        Dim sTempWord As String

        'Registered Gateways
        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        SQL = SQL & " Where RegOnStartUp = -1"
        SQL = SQL & " And LineType = 'ATA'"
        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If ExtLine.EOF = False Then
            Do While ExtLine.EOF = False
                nIncallTo = -1
                nGatewayID = ExtLine.Fields("LineID").Value.ToString
                sGateway = ExtLine.Fields("LineName").Value.ToString
                sDomainRealm = ExtLine.Fields("DomainRealm").Value.ToString
                sAuthUser = Trim(ExtLine.Fields("AuthUser").Value.ToString)
                sIncallType = Trim(ExtLine.Fields("IncallType").Value.ToString)
                sIncallTo = Trim(ExtLine.Fields("IncallTo").Value.ToString)
                sTempWord = Trim(ExtLine.Fields("Password").Value.ToString)
                sTempWord = Decrypt(sTempWord)
                sLinePassword = sTempWord
                sCodec = Trim(ExtLine.Fields("Codec").Value.ToString)

                grdLines.Rows.Add(nGatewayID, sGateway, "registering")
                grdLines.Refresh()

                ' A failed user add is only logged; the gateway itself is still added.
                Dim bReturn = m_objServerExCOM.AddUser(sAuthUser, sLinePassword, "32014", False, PEER_TYPE_USER, "")
                If bReturn = False Then
                    LogStatus("User " & sAuthUser & " cannot be added")
                Else
                    LogStatus("User " & sAuthUser & " added")
                End If
                ' LineName is passed as both name and display name, AuthUser as both user name and
                ' auth user, and DomainRealm as both address and proxy.
                bReturn = m_objServerExCOM.AddGateway(nGatewayID, sGateway, sGateway, sAuthUser, sAuthUser, sLinePassword, sDomainRealm, sDomainRealm, sCodec)
                If bReturn = False Then
                    LogStatus(sGateway & " not Added")
                Else
                    LogStatus(sGateway & " Successfull Added")
                    ' Marks the first grid row whose ID cell equals the gateway ID as "Loaded";
                    ' the Integer and the cell Object are compared with VB's late-bound equality,
                    ' so the ID added above as an Integer matches.
                    Dim tempCount As Integer = 0
                    Do While tempCount <= grdLines.RowCount - 1
                        m = grdLines.Rows(tempCount).Cells(0).Value.ToString
                        If nGatewayID = grdLines.Rows(tempCount).Cells(0).Value Then
                            grdLines.Rows(tempCount).Cells(2).Value = "Loaded"
                            grdLines.Refresh()
                            Exit Do
                        End If
                        tempCount = tempCount + 1
                    Loop

                End If

                If sIncallType = eIncallType.eQueue Then
                    nIncallTo = PEER_TYPE_QUEUE
                    sIncallOperatorName = sIncallTo
                End If

                If sIncallType = eIncallType.eAutOperator Then
                    nIncallTo = PEER_TYPE_AUTOPERATOR
                    sIncallOperatorName = sIncallTo
                End If

                If nIncallTo = PEER_TYPE_AUTOPERATOR Then
                    AutOperator = New ADODB.Recordset
                    SQL = "select * from AutOperator_Table"
                    SQL = SQL & " Where AutOperatorName = '" & Replace(sIncallOperatorName, "'", "''") & "'"
                    AutOperator.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If AutOperator.EOF = False Then
                        Dim sTempOperatorWord = Trim(AutOperator.Fields("DigitPlayWave").Value.ToString)
                        Dim nTempOperatorPlayWavID = m_objServerExCOM.PlayWaveLoadFile(sTempOperatorWord)
                        Dim sAutOperatorName As String = AutOperator.Fields("AutOperatorName").Value
                        ResetAutOperator(sAutOperatorName, nTempOperatorPlayWavID)
                    End If
                End If

                If nIncallTo = PEER_TYPE_QUEUE Then
                    sQueueName = sIncallOperatorName
                    Dim objQueueReg As cQueueReg
                    objQueueReg = New cQueueReg
                    objQueueReg.m_objQueueOPList = New ArrayList
                    Queue = New ADODB.Recordset
                    SQL = "select * from Queue_Table"
                    SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
                    Queue.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If Queue.EOF = False Then
                        Dim sQueueMusicName = Trim(Queue.Fields("QueueMusicFile").Value.ToString)
                        wavAktQueueMusicID = m_objServerExCOM.PlayWaveLoadFile(sQueueMusicName)
                        m_objServerExCOM.m_objQueueList.Remove(sQueueName)
                        m_objServerExCOM.m_objQueueList.LoadQueueName(sQueueName, wavAktQueueMusicID, objQueueReg)
                    Else
                        m = strCaptionTexts(48)
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                        StopPBX()
                        lstLogstatus.Items.Clear()
                        lstSystemMessages.Items.Clear()
                        ' Exit Do ends the whole gateway loop after StopPBX; StartPBX then sees
                        ' BtnStop disabled and stops loading.
                        Exit Do
                    End If
                    Dim sQueueAgent As String = ""
                    QueueDetail = New ADODB.Recordset
                    SQL = "select * from QueueDetail_Table"
                    SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
                    QueueDetail.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    If QueueDetail.EOF = False Then
                        Do While QueueDetail.EOF = False
                            sQueueAgent = QueueDetail.Fields("Extension").Value.ToString
                            m_objServerExCOM.m_objQueueList.GetQueue(sQueueAgent, objQueueReg)
                            QueueDetail.MoveNext()
                        Loop
                    End If
                    m_objServerExCOM.m_objQueueList.LoadQueue(objQueueReg, objQueueReg.m_objQueueOPList)
                    m_objServerExCOM.SetVaxTeleTick(TICK_ID_QUEUE, 2000)
                End If
                ExtLine.MoveNext()
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Rows of type x-PBX are only listed in grdLines and marked "Loaded" at once; no server call
    ''' is made for them here.
    ''' </summary>
    Private Sub AddRemotePBXs()
        Dim nPBX_ID As Integer = 0
        Dim sPBX_Name As String = ""

        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        SQL = SQL & " Where RegOnStartUp = -1"
        SQL = SQL & " And LineType = 'x-PBX'"
        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If ExtLine.EOF = False Then
            Do While ExtLine.EOF = False
                nPBX_ID = ExtLine.Fields("LineID").Value.ToString
                sPBX_Name = ExtLine.Fields("LineName").Value.ToString
                grdLines.Rows.Add(nPBX_ID, sPBX_Name, "registering")
                grdLines.Refresh()

                Dim intCount As Integer = 0
                Do While intCount <= grdLines.RowCount - 1
                    m = grdLines.Rows(intCount).Cells(0).Value.ToString
                    If nPBX_ID = grdLines.Rows(intCount).Cells(0).Value Then
                        grdLines.Rows(intCount).Cells(2).Value = "Loaded"
                        grdLines.Refresh()
                        Exit Do
                    End If
                    intCount = intCount + 1
                Loop
                ExtLine.MoveNext()
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Returns whatever the server's auto-operator list finds for the name.
    ''' </summary>
    Public Function FindAutOperator(ByVal sAutOpName As String) As cAutOpData
        Return m_objServerExCOM.objAutOpList.FindAutOp(sAutOpName)
    End Function

    ''' <summary>
    ''' Remove comes before LoadAutOperator, so reloading a name replaces its wave ID rather than
    ''' adding a second entry. Used by the loaders and open to other forms after an auto operator is
    ''' edited.
    ''' </summary>
    Public Sub ResetAutOperator(ByVal sAutOpName As String, ByVal wavAutOpID As Integer)
        m_objServerExCOM.objAutOpList.Remove(sAutOpName)
        m_objServerExCOM.objAutOpList.LoadAutOperator(sAutOpName, wavAutOpID)
    End Sub

    Public Sub RemoveUser(ByVal sLogin As String)
        m_objServerExCOM.RemoveUser(sLogin)
    End Sub

    ''' <summary>
    ''' Runtime extension add for other forms: login, password, blocked flag and alias are passed
    ''' on, with the codec string "32014" and the user peer type every time, and the result is
    ''' logged.
    ''' </summary>
    Public Sub AddUser(ByVal sLogin As String, ByVal sPassword As String, ByVal sCodecList As String, ByVal bBlocked As Boolean, ByVal nToPeerType As Integer, ByVal sAlias As String)
        Dim bReturn As Boolean = False
        bReturn = m_objServerExCOM.AddUser(sLogin, sPassword, "32014", bBlocked, PEER_TYPE_USER, sAlias)
        If bReturn = True Then
            LogStatus("User " & sLogin & " added")
        Else
            LogStatus("User " & sLogin & " cannot be added")
        End If
    End Sub

    ''' <summary>
    ''' Unregisters before removing from the server, then deletes the first grid row whose name cell
    ''' matches; the grid is matched by name, not ID, so with two lines of the same name only the
    ''' first row goes.
    ''' </summary>
    Public Sub RemoveLine(ByVal nLineID As Integer, ByVal sLineName As String)
        Dim nCounter As Integer
        Dim bReturn = m_objServerExCOM.UnRegisterLine(nLineID)
        m_objServerExCOM.RemoveLine(nLineID)
        nCounter = 0
        Do While nCounter <= grdLines.RowCount - 1
            If sLineName = grdLines.Rows(nCounter).Cells(1).Value.ToString Then
                grdLines.Rows.RemoveAt(nCounter)
                grdLines.Refresh()
                Exit Sub
            End If
            nCounter = nCounter + 1
        Loop
    End Sub

    ''' <summary>
    ''' Removes a gateway and its companion user. The AuthUser is looked up in ExtLine_Table by ID,
    ''' so this must run while the gateway's row still exists; if it is gone, the ID text itself is
    ''' used as the user name. Finally the first grdUser row whose first cell equals the ID is
    ''' removed.
    ''' </summary>
    Public Sub RemoveGateway(ByVal nGatewayID As Integer, ByVal sGatewayName As String)
        m_objServerExCOM.RemoveLine(nGatewayID)

        Dim nCounter = 0
        Do While nCounter <= grdLines.RowCount - 1
            If sGatewayName = grdLines.Rows(nCounter).Cells(1).Value.ToString Then
                grdLines.Rows.RemoveAt(nCounter)
                grdLines.Refresh()
                Exit Do
            End If
            nCounter = nCounter + 1
        Loop
        Dim sGatewayUser As String = CStr(nGatewayID)
        Dim rsGateway As New ADODB.Recordset
        Dim cmdGateway As New ADODB.Command
        cmdGateway.ActiveConnection = oConn
        ' The ID travels as a text parameter, and Val(LineID) compares it numerically with the
        ' stored value.
        cmdGateway.CommandText = "select AuthUser from ExtLine_Table Where Val(LineID) = ?"
        cmdGateway.Parameters.Append(cmdGateway.CreateParameter("LineID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(nGatewayID)))
        rsGateway.Open(cmdGateway, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        If rsGateway.EOF = False Then sGatewayUser = Trim(rsGateway.Fields("AuthUser").Value.ToString)
        rsGateway.Close()
        m_objServerExCOM.RemoveUser(sGatewayUser)

        nCounter = 0
        Do While nCounter <= grdUser.RowCount - 1
            If nGatewayID = grdUser.Rows(nCounter).Cells(0).Value.ToString Then
                grdUser.Rows.RemoveAt(nCounter)
                grdUser.Refresh()
                Exit Sub
            End If
            nCounter = nCounter + 1
        Loop
    End Sub

    ''' <summary>
    ''' Adds a line at runtime: a grid row marked "registering", then the server's AddLine result is
    ''' returned unchanged. Unlike AddLines, no queue or auto-operator setup happens here.
    ''' </summary>
    Public Function AddLine(ByVal nLineID As Integer, ByVal sLineName As String, ByVal sDisplayName As String,
                                ByVal sUserName As String, ByVal sAuthUser As String, ByVal sPassword As String,
                                ByVal sDomainRealm As String, ByVal sSipProxy As String, ByVal sCodec As String) As Boolean
        grdLines.Rows.Add(nLineID, sLineName, "registering")
        grdLines.Refresh()
        Return m_objServerExCOM.AddLine(nLineID, sLineName, sDisplayName, sUserName, sAuthUser,
                                        sPassword, sDomainRealm, sSipProxy, sCodec)
    End Function

    ''' <summary>
    ''' Runtime counterpart of one AddGateways pass: adds the companion user, the gateway and its
    ''' grid row, then reads the gateway's incoming target from ExtLine_Table by ID. Returns False
    ''' only when AddGateway fails; a failed user add is only logged. Queues are set up through
    ''' ResetQueue rather than inline.
    ''' </summary>
    Public Function AddGateway(ByVal nGatewayID As Integer, ByVal sGatewayName As String, ByVal sDisplayName As String, ByVal sUserName As String, ByVal sAuthUser As String, ByVal sPassword As String,
                            ByVal sGatewayIP As String, ByVal sSipProxy As String, ByVal sCodec As String) As Boolean
        Dim bReturn = m_objServerExCOM.AddUser(sAuthUser, sPassword, "32014", False, PEER_TYPE_USER, "")
        If bReturn = False Then
            LogStatus("User " & sAuthUser & " cannot be added")
        Else
            LogStatus("User " & sAuthUser & " added")
        End If
        grdLines.Rows.Add(nGatewayID, sGatewayName, "registering")
        grdLines.Refresh()
        ' The gateway IP is passed both as the gateway address and as the proxy.
        bReturn = m_objServerExCOM.AddGateway(nGatewayID, sGatewayName, sDisplayName, sUserName, sAuthUser, sPassword,
                                        sGatewayIP, sGatewayIP, sCodec)
        If bReturn = False Then
            LogStatus(sGatewayName & " not Added")
            Return False
        Else
            LogStatus(sGatewayName & " Successfull Added")
            Dim tempCount As Integer = 0
            Do While tempCount <= grdLines.RowCount - 1
                m = grdLines.Rows(tempCount).Cells(0).Value.ToString
                If nGatewayID = grdLines.Rows(tempCount).Cells(0).Value Then
                    grdLines.Rows(tempCount).Cells(2).Value = "Loaded"
                    grdLines.Refresh()
                    Exit Do
                End If
                tempCount = tempCount + 1
            Loop
        End If

        Dim sIncallType As String = ""
        Dim sIncallTo As String = ""
        Dim nIncallTo As Integer = -1
        Dim sIncallOperatorName As String = ""

        'Registered Gateways
        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        ' When no row matches the ID, no target is set up and the method still returns True.
        SQL = SQL & " Where Val(LineID) = '" & nGatewayID & "'"
        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If ExtLine.EOF = False Then
            sIncallType = Trim(ExtLine.Fields("IncallType").Value.ToString)
            sIncallTo = Trim(ExtLine.Fields("IncallTo").Value.ToString)
        End If

        If sIncallType = eIncallType.eQueue Then
            nIncallTo = PEER_TYPE_QUEUE
            sIncallOperatorName = sIncallTo
        End If

        If sIncallType = eIncallType.eAutOperator Then
            nIncallTo = PEER_TYPE_AUTOPERATOR
            sIncallOperatorName = sIncallTo
        End If

        If nIncallTo = PEER_TYPE_AUTOPERATOR Then
            AutOperator = New ADODB.Recordset
            SQL = "select * from AutOperator_Table"
            SQL = SQL & " Where AutOperatorName = '" & Replace(sIncallOperatorName, "'", "''") & "'"
            AutOperator.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If AutOperator.EOF = False Then
                Dim sTempOperatorWord = Trim(AutOperator.Fields("DigitPlayWave").Value.ToString)
                Dim nTempOperatorPlayWavID = m_objServerExCOM.PlayWaveLoadFile(sTempOperatorWord)
                Dim sAutOperatorName As String = AutOperator.Fields("AutOperatorName").Value
                ResetAutOperator(sAutOperatorName, nTempOperatorPlayWavID)
            End If
        End If

        If nIncallTo = PEER_TYPE_QUEUE Then
            ResetQueue(sIncallOperatorName)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lists a remote PBX at runtime and marks its first matching row "Loaded" at once, as
    ''' AddRemotePBXs does at start.
    ''' </summary>
    Public Sub AddRemotePBX(ByVal nPBX_ID As Integer, ByVal sPBXName As String)
        grdLines.Rows.Add(nPBX_ID, sPBXName, "registering")
        grdLines.Refresh()
        Dim intCount As Integer = 0
        Do While intCount <= grdLines.RowCount - 1
            m = grdLines.Rows(intCount).Cells(0).Value.ToString
            If nPBX_ID = grdLines.Rows(intCount).Cells(0).Value Then
                grdLines.Rows(intCount).Cells(2).Value = "Loaded"
                grdLines.Refresh()
                Exit Do
            End If
            intCount = intCount + 1
        Loop

    End Sub

    ''' <summary>
    ''' Rebuilds one queue from the database. The queue tick is killed first and started again at
    ''' the end, so it does not run while the entry is torn down; the old music wave is unloaded and
    ''' both its ID fields zeroed before the entry is removed.
    ''' </summary>
    Public Sub ResetQueue(ByVal sQueueName As String)
        m_objServerExCOM.KillVaxTeleTick(TICK_ID_QUEUE)

        Dim objQueueUnLoad As cQueueData = m_objServerExCOM.m_objQueueList.FindQueue(sQueueName)
        If objQueueUnLoad IsNot Nothing Then
            m_objServerExCOM.PlayWaveUnLoadFile(objQueueUnLoad.m_nQueuePlayWaveId)
            objQueueUnLoad.m_nQueuePlayWaveId = 0
            wavAktQueueMusicID = 0
            m_objServerExCOM.m_objQueueList.Remove(sQueueName)
        End If

        Dim objQueueData As cQueueReg
        objQueueData = New cQueueReg
        objQueueData.m_objQueueOPList = New ArrayList
        Queue = New ADODB.Recordset
        SQL = "select * from Queue_Table"
        SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
        Queue.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' A queue with no Queue_Table row gets no name entry or music, but its agents below are
        ' still passed to LoadQueue.
        If Queue.EOF = False Then
            Dim sTempWord As String
            sTempWord = Trim(Queue.Fields("QueueMusicFile").Value.ToString)
            wavAktQueueMusicID = m_objServerExCOM.PlayWaveLoadFile(sTempWord)
            m_objServerExCOM.m_objQueueList.LoadQueueName(sQueueName, wavAktQueueMusicID, objQueueData)
        End If
        Dim sQueueAgent As String = ""
        QueueDetail = New ADODB.Recordset
        SQL = "select * from QueueDetail_Table"
        SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
        QueueDetail.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If QueueDetail.EOF = False Then
            Do While QueueDetail.EOF = False
                sQueueAgent = QueueDetail.Fields("Extension").Value.ToString
                m_objServerExCOM.m_objQueueList.GetQueue(sQueueAgent, objQueueData)
                QueueDetail.MoveNext()
            Loop
        End If
        m_objServerExCOM.m_objQueueList.LoadQueue(objQueueData, objQueueData.m_objQueueOPList)
        m_objServerExCOM.SetVaxTeleTick(TICK_ID_QUEUE, 2000)
    End Sub

    ''' <summary>
    ''' Wrappers for other forms: LoadWaveFile returns the same kind of ID StartPBX stores, and
    ''' UnLoadWaveFile takes such an ID back.
    ''' </summary>
    Public Function LoadWaveFile(ByVal sWaveFileName As String) As Integer
        Return m_objServerExCOM.PlayWaveLoadFile(sWaveFileName)
    End Function

    Public Sub UnLoadWaveFile(ByVal nWaveFileID As Integer)
        m_objServerExCOM.PlayWaveUnLoadFile(nWaveFileID)
    End Sub

#Region "Show Estatistics Options"

    ''' <summary>
    ''' Refreshes the statistics on each tick once StartPBX has enabled the timer.
    ''' </summary>
    Private Sub TimerGeneral_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGeneral.Tick
        ShowEstatisticas()

    End Sub

    ''' <summary>
    ''' Keeps the clock label at the current time on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        bezTime.Text = FormatDateTime(Now, DateFormat.LongTime)
    End Sub

    ''' <summary>
    ''' Retries at most one line per tick: the first grdLines row whose status cell reads "Failed".
    ''' With rows 2 and 5 failed, this tick retries row 2, and row 5 waits until row 2 no longer
    ''' reads "Failed".
    ''' </summary>
    Private Sub tmrReregisterLine_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReregisterLine.Tick
        Dim nLineID As Integer = 0
        Dim nTempCount As Integer = 0

        nTempCount = 0
        Do While nTempCount <= grdLines.RowCount - 1
            If grdLines.Rows(nTempCount).Cells(2).Value = "Failed" Then
                nLineID = grdLines.Rows(nTempCount).Cells(0).Value
                ShowSystemMessages("Try to Reregister Line " & nLineID & " " & FormatDateTime(Now, DateFormat.LongTime))
                m_objServerExCOM.RegisterLine(nLineID)
                Exit Sub
            End If
            nTempCount = nTempCount + 1
        Loop

    End Sub

    ''' <summary>
    ''' Every five minutes repeats the external address lookup and counts the tick in nTimeCounter.
    ''' </summary>
    Private Sub tmrCallSession_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCallSession.Tick
        Dim sPublicIP As String = GetExternalIP()

        nTimeCounter = nTimeCounter + 1
    End Sub

    ''' <summary>
    ''' Shared look of the user grid; editing happens only from code, and rows cannot be added,
    ''' deleted or resized by the user.
    ''' </summary>
    Public Sub LoadDridViewListUser()
        With grdUser
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            'Alle Zeile wählen
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(75, 192, 255)
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb(0, 0, 180)
            'Alternativ die Hintergrundfarbe der Zeilen einstellen
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 225)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 200)
            'Die Spaltenueberschriften sichtbar machen
            .ColumnHeadersVisible = True
            ' Header visual styles must be off, otherwise the custom header colors below are not
            ' drawn.
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(248, Byte), Integer))
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue
            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
    End Sub

    ''' <summary>
    ''' Five user columns; their order fixes the cell indexes, and RemoveGateway compares cell 0 of
    ''' each row with the gateway ID.
    ''' </summary>
    Public Sub LoadListUserColumns()
        With grdUser.Columns
            Dim column1 As New DataGridViewTextBoxColumn
            With column1
                .HeaderText = strCaptionTexts(18)
                .ToolTipText = strCaptionTexts(17)
                .Width = 60
                .DisplayIndex = 0
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(column1)

            Dim column5 As New DataGridViewTextBoxColumn
            With column5
                .HeaderText = strCaptionTexts(20)
                .ToolTipText = strCaptionTexts(20)
                .Width = 60
                .DisplayIndex = 1
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(column5)

            Dim column3 As New DataGridViewTextBoxColumn
            With column3
                .HeaderText = strCaptionTexts(21)
                .ToolTipText = strCaptionTexts(21)
                .Width = 150
                .DisplayIndex = 2
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(column3)

            Dim column4 As New DataGridViewTextBoxColumn
            With column4
                .HeaderText = strCaptionTexts(22)
                .ToolTipText = strCaptionTexts(23)
                .Width = 20
                .DisplayIndex = 3
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(column4)

            Dim column6 As New DataGridViewTextBoxColumn
            With column6
                .HeaderText = strCaptionTexts(24)
                .ToolTipText = strCaptionTexts(25)
                .Width = 20
                .DisplayIndex = 4
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(column6)
        End With
    End Sub


    ''' <summary>
    ''' Same styling as the user grid, except that the user may resize the call columns.
    ''' </summary>
    Public Sub LoadDridViewListCalls()
        With grdCalls
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            'Alle Zeile wählen
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(75, 192, 255)
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb(0, 0, 180)
            'Alternativ die Hintergrundfarbe der Zeilen einstellen
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 225)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 200)
            'Die Spaltenueberschriften sichtbar machen
            .ColumnHeadersVisible = True
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(248, Byte), Integer))
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue
            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
    End Sub


    ''' <summary>
    ''' Seven call columns; code that fills grdCalls must supply values in this order.
    ''' </summary>
    Public Sub LoadListCallsColumns()
        With grdCalls
            Dim column1 As New DataGridViewTextBoxColumn
            With column1
                .HeaderText = "ID"
                .Width = 85
                .DisplayIndex = 0
                .Visible = True
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(column1)

            Dim column2 As New DataGridViewTextBoxColumn
            With column2
                .HeaderText = strCaptionTexts(18)
                .Width = 80
                .DisplayIndex = 1
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(column2)

            Dim column5 As New DataGridViewTextBoxColumn
            With column5
                .HeaderText = strCaptionTexts(31)
                .Width = 120
                .DisplayIndex = 2
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(column5)

            Dim column3 As New DataGridViewTextBoxColumn
            With column3
                .HeaderText = strCaptionTexts(32)
                .Width = 90
                .DisplayIndex = 3
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(column3)

            Dim column5b As New DataGridViewTextBoxColumn
            With column5b
                .HeaderText = "T"
                .Width = 70
                .DisplayIndex = 4
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(column5b)

            Dim column4 As New DataGridViewTextBoxColumn
            With column4
                .HeaderText = "R"
                .Width = 40
                .DisplayIndex = 5
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(column4)

            Dim column6 As New DataGridViewTextBoxColumn
            With column6
                .HeaderText = "D"
                .Width = 60
                .DisplayIndex = 6
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(column6)


        End With
    End Sub

    ''' <summary>
    ''' Same styling again, with a smaller Arial 8 font for the lines grid.
    ''' </summary>
    Public Sub LoadDridViewLines()
        With grdLines
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .ScrollBars = ScrollBars.Vertical
            .DefaultCellStyle.Font = New Font("Arial", 8)
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            'Alle Zeile wählen
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(75, 192, 255)
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb(0, 0, 180)
            'Alternativ die Hintergrundfarbe der Zeilen einstellen
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 225)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 255, 200)
            'Die Spaltenueberschriften sichtbar machen
            .ColumnHeadersVisible = True
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(248, Byte), Integer))
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue
            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
    End Sub


    ''' <summary>
    ''' Three columns whose indexes all the line code relies on: 0 is the ID compared by the loaders
    ''' and the re-register timer, 1 is the name matched by RemoveLine and RemoveGateway, and 2 is
    ''' the status set to "registering" or "Loaded" and checked for "Failed".
    ''' </summary>
    Public Sub LoadListLinesColumns()
        With grdLines
            Dim column1 As New DataGridViewTextBoxColumn
            With column1
                .HeaderText = "ID"
                .Width = 40
                .DisplayIndex = 0
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(column1)

            Dim column2 As New DataGridViewTextBoxColumn
            With column2
                .HeaderText = strCaptionTexts(21)
                .Width = 170
                .DisplayIndex = 1
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(column2)

            Dim column3 As New DataGridViewTextBoxColumn
            With column3
                .HeaderText = strCaptionTexts(32)
                .Width = 100
                .DisplayIndex = 2
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(column3)

        End With
    End Sub

    ''' <summary>
    ''' Runs the same external address lookup as the load and the session timer.
    ''' </summary>
    Private Sub GetPublicIP()
        Dim sPublicIP As String = GetExternalIP()

    End Sub

#End Region

    Private Sub cmdQueueList_Click(sender As Object, e As EventArgs) Handles cmdQueueList.Click

    End Sub
End Class
