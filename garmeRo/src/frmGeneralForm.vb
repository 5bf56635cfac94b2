' Edits the single settings row of SipServer_Table whose DNu is 1. On load the row is read through
' the shared ADODB connection in mMain into text boxes and check boxes, and captions come from
' mLanguage.strCaptionTexts by index. On save the entries are validated in order and the user is
' asked to confirm. The row is then reopened and rewritten, a few values are copied into globals
' in mMain, and frmStart is updated. The open recordset lives in mMain.SipServer, so Load leaves
' it open and SaveGeneral closes it before reopening. A timer shows CPU and free-memory readings,
' and KeyPress handlers limit what can be typed into the numeric and address boxes.
Imports ADODB

Public Class frmGeneralForm
    ''' <summary>
    ''' Kept as a field rather than created per tick because % Processor Time is a rate counter:
    ''' NextValue needs an earlier sample and gives 0 on its first call, so real readings appear
    ''' from the second timer tick onward.
    ''' </summary>
    Dim m_objUsageCPU As New PerformanceCounter("Processor", "% Processor Time", "_Total")
    ''' <summary>
    ''' Shared by Load and SaveGeneral; both assign the same single-row query before opening.
    ''' </summary>
    Dim SQL As String = ""

    ''' <summary>
    ''' Applies colour and localized captions, then copies the settings row into the controls; if
    ''' the query finds no row, every control keeps its designer value.
    ''' </summary>
    Private Sub frmGeneralForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(629))

        GroupBox1.Text = mLanguage.strCaptionTexts(601)
        chkTelnet.Text = mLanguage.strCaptionTexts(602)
        chkProvisioning.Text = mLanguage.strCaptionTexts(603)
        chkRegOnStartup.Text = mLanguage.strCaptionTexts(604)
        GroupBox2.Text = mLanguage.strCaptionTexts(605)
        Label4.Text = mLanguage.strCaptionTexts(606)
        Label6.Text = mLanguage.strCaptionTexts(607)
        Label5.Text = mLanguage.strCaptionTexts(608)
        chkRecordAllCalls.Text = mLanguage.strCaptionTexts(609)
        bezCountryPrefix.Text = mLanguage.strCaptionTexts(642)
        bezRedirectPBXNumber.Text = mLanguage.strCaptionTexts(643)
        grpStatistics.Text = mLanguage.strCaptionTexts(611)

        ' The three browse buttons share one caption index, 506.
        cmdHoldWave.Text = mLanguage.strCaptionTexts(506)
        cmdDialToneWave.Text = mLanguage.strCaptionTexts(506)
        cmdForbiddenWave.Text = mLanguage.strCaptionTexts(506)

        ' Opened with a dynamic cursor and optimistic locking and left open in mMain.SipServer
        ' after Load returns; SaveGeneral passes it to CloseRecordset before opening a new one.
        mMain.SipServer = New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        mMain.SipServer.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If mMain.SipServer.EOF = False Then

            ' These five address fields are tested for DBNull because CStr on a DBNull value
            ' throws; the fields below use Value.ToString, which turns DBNull into an empty
            ' string.
            If IsDBNull(mMain.SipServer.Fields("ListenIP").Value) = False Then
                txtListenIP.Text = CStr(mMain.SipServer.Fields("ListenIP").Value)
            End If

            If IsDBNull(mMain.SipServer.Fields("DomainRealm").Value) = False Then
                txtRealm.Text = CStr(mMain.SipServer.Fields("DomainRealm").Value)
            End If

            If IsDBNull(mMain.SipServer.Fields("SubnetMask").Value) = False Then
                txtSubnetMask.Text = CStr(mMain.SipServer.Fields("SubnetMask").Value)
            End If

            If IsDBNull(mMain.SipServer.Fields("Gateway").Value) = False Then
                txtGatewayIP.Text = CStr(mMain.SipServer.Fields("Gateway").Value)
            End If

            If IsDBNull(mMain.SipServer.Fields("DNS").Value) = False Then
                txtDNSIP.Text = CStr(mMain.SipServer.Fields("DNS").Value)
            End If

            ' Ports and codec are trimmed on display, so stored padding never shows in the boxes.
            txtListenPort.Text = Trim(mMain.SipServer.Fields("SipListenPort").Value.ToString)
            txtRTPStartPort.Text = Trim(mMain.SipServer.Fields("RTPStartPort").Value.ToString)
            txtRTPEndPort.Text = Trim(mMain.SipServer.Fields("RTPEndPort").Value.ToString)
            txtCodec.Text = Trim(mMain.SipServer.Fields("Codec").Value.ToString)

            'Waves
            txtPlayWaveHold.Text = Trim(mMain.SipServer.Fields("HoldMusic").Value.ToString)
            txtPlayWaveDialTone.Text = Trim(mMain.SipServer.Fields("DialToneMusic").Value.ToString)
            txtPlayWaveExtForbidden.Text = Trim(mMain.SipServer.Fields("ForbiddenMusic").Value.ToString)
            txtPlayWaveTransferBlind.Text = Trim(mMain.SipServer.Fields("TransferBlindMusic").Value.ToString)

            'Http Server
            If mMain.SipServer.Fields("StartHTTPServer").Value = True Then
                chkHTTPServer.Checked = True
            Else
                chkHTTPServer.Checked = False
            End If

            If mMain.SipServer.Fields("RegOnStartup").Value = True Then
                chkRegOnStartup.Checked = True
            Else
                chkRegOnStartup.Checked = False
            End If

            txtDTMFTimeout.Text = Trim(mMain.SipServer.Fields("DTMFTimeout").Value.ToString)
            txtRedirectExtToNumberTimeout.Text = Trim(mMain.SipServer.Fields("RedirectExtTimeOut").Value.ToString)

            ' CBool converts the stored value directly, with no DBNull test as above.
            chkRecordAllCalls.Checked = CBool(mMain.SipServer.Fields("RecordAllCalls").Value)

            txtCountryPrefix.Text = Trim(mMain.SipServer.Fields("CountryPrefix").Value.ToString)
            chkRedirectPBX.Checked = CBool(mMain.SipServer.Fields("RedirectPBX").Value)
            txtRedirectPBXNumber.Text = Trim(mMain.SipServer.Fields("RedirectNb").Value.ToString)

            ' These two timeouts are shown untrimmed, unlike the fields above.
            txtTransferBlindTimeout.Text = mMain.SipServer.Fields("TransferBlindTimeout").Value.ToString
            txtIncomingRingTimeout.Text = mMain.SipServer.Fields("IncommingCallTimeout").Value.ToString

            ' Empty required fields are painted yellow as a hint; cmdSave_Click turns them white
            ' again once they contain text.
            If Trim(txtListenIP.Text) = "" Then
                txtListenIP.BackColor = Color.Yellow
            End If
            If Trim(txtCountryPrefix.Text) = "" Then
                txtCountryPrefix.BackColor = Color.Yellow
            End If

        End If

    End Sub

    ''' <summary>
    ''' First gate before saving: clears the yellow hint on filled fields, then checks that the
    ''' hold, dial-tone and forbidden wave files exist and stops at the first missing one. The
    ''' transfer-blind file is only checked later, in SaveGeneral.
    ''' </summary>
    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        ' The colour reset runs before any check, so a filled field loses its highlight even if
        ' the save stops below.
        If Trim(txtListenIP.Text) <> "" Then
            txtListenIP.BackColor = Color.White
        End If

        If Trim(txtCountryPrefix.Text) <> "" Then
            txtCountryPrefix.BackColor = Color.White
        End If

        If IO.File.Exists(txtPlayWaveHold.Text) = False Then
            ' The message is built in the shared mMain.m. If the hold path is C:\a.wav and that
            ' file is missing, the box shows text 631, a line break, then C:\a.wav.
            mMain.m = mLanguage.strCaptionTexts(631) & vbCrLf
            mMain.m += txtPlayWaveHold.Text
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        If IO.File.Exists(txtPlayWaveDialTone.Text) = False Then
            mMain.m = mLanguage.strCaptionTexts(632) & vbCrLf
            mMain.m += txtPlayWaveDialTone.Text
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        If IO.File.Exists(txtPlayWaveExtForbidden.Text) = False Then
            mMain.m = mLanguage.strCaptionTexts(633) & vbCrLf
            mMain.m += txtPlayWaveExtForbidden.Text
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        SaveGeneral()

    End Sub

    ''' <summary>
    ''' Lets the user pick a hold-music file from the SoundFiles folder under mMain.LocalPath;
    ''' cancelling the dialog leaves the box unchanged.
    ''' </summary>
    Private Sub cmdHoldWave_Click(sender As Object, e As System.EventArgs) Handles cmdHoldWave.Click

        ' With LocalPath C:\App the dialog opens in C:\App\SoundFiles; the filter shows only .wav
        ' files.
        OpenFileDialog1.InitialDirectory = (mMain.LocalPath & ("\SoundFiles"))
        OpenFileDialog1.DefaultExt = ".wav"
        OpenFileDialog1.Filter = "Wave Files|*.wav"
        OpenFileDialog1.FilterIndex = 1

        If (OpenFileDialog1.ShowDialog = DialogResult.OK) Then
            txtPlayWaveHold.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Same dialog setup as the hold picker, writing the chosen path into the dial-tone box.
    ''' </summary>
    Private Sub cmdDialToneWave_Click(sender As Object, e As System.EventArgs) Handles cmdDialToneWave.Click

        OpenFileDialog1.InitialDirectory = (mMain.LocalPath & ("\SoundFiles"))
        OpenFileDialog1.DefaultExt = ".wav"
        OpenFileDialog1.Filter = "Wave Files|*.wav"
        OpenFileDialog1.FilterIndex = 1
        If (OpenFileDialog1.ShowDialog = DialogResult.OK) Then
            txtPlayWaveDialTone.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Same dialog setup, writing the chosen path into the forbidden-extension box.
    ''' </summary>
    Private Sub cmdForbiddenWave_Click(sender As System.Object, e As System.EventArgs) Handles cmdForbiddenWave.Click

        OpenFileDialog1.InitialDirectory = (mMain.LocalPath & ("\SoundFiles"))
        OpenFileDialog1.DefaultExt = ".wav"
        OpenFileDialog1.Filter = "Wave Files|*.wav"
        OpenFileDialog1.FilterIndex = 1
        If (OpenFileDialog1.ShowDialog = DialogResult.OK) Then
            txtPlayWaveExtForbidden.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Same dialog setup, writing into the transfer-blind box.
    ''' </summary>
    Private Sub cmdTransferWave_Click(sender As Object, e As System.EventArgs) Handles cmdTransferWave.Click

        OpenFileDialog1.InitialDirectory = (mMain.LocalPath & ("\SoundFiles"))
        OpenFileDialog1.DefaultExt = ".wav"
        OpenFileDialog1.Filter = "Wave Files|*.wav"
        OpenFileDialog1.FilterIndex = 1

        If (OpenFileDialog1.ShowDialog = DialogResult.OK) Then
            txtPlayWaveTransferBlind.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' Each tick refreshes the statistics labels.
    ''' </summary>
    Private Sub TimerGeneral_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGeneral.Tick

        Call ShowEstatisticas()

    End Sub
    ''' <summary>
    ''' Shows CPU use as a whole percentage and available memory in kilobytes. CInt rounds to even
    ''' at .5, so 37.6 shows as 38 and 12.5 as 12.
    ''' </summary>
    Private Sub ShowEstatisticas()

        Dim nNewUseCPU As String
        Dim bezAvailableMemory As PerformanceCounter
        Dim nNewUsageMEM As String

        nNewUseCPU = Convert.ToString(CInt(m_objUsageCPU.NextValue))
        bezUsageCPU.Text = nNewUseCPU

        ' Unlike the CPU counter, this one is created and disposed on every call. Available KBytes
        ' is an instantaneous value, so the first NextValue is already meaningful.
        bezAvailableMemory = New PerformanceCounter("Memory", "Available KBytes")

        ' Convert.ToString writes the Single as it comes, so a fractional value keeps its
        ' decimals.
        nNewUsageMEM = Convert.ToString(bezAvailableMemory.NextValue)
        bezAvailableMemory.Dispose()
        bezUsageMEM.Text = nNewUsageMEM
    End Sub

    ''' <summary>
    ''' Validates every field in a fixed order and stops at the first failure, showing its message
    ''' and focusing that box. Only after all checks pass does it ask for confirmation and write the
    ''' row; a No answer changes nothing.
    ''' </summary>
    Private Sub SaveGeneral()

        ' Trim("") is just an empty string, so only a completely empty box fails here. Text made
        ' of spaces passes and is stored trimmed below.
        If txtListenIP.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(612)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtListenIP.Focus()
            Return
        End If

        If txtCountryPrefix.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(642)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtCountryPrefix.Focus()
            Return
        End If

        If txtListenPort.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(617)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtListenPort.Focus()
            Return
        End If

        If txtRTPStartPort.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(618)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtRTPStartPort.Focus()
            Return
        End If

        If txtRTPEndPort.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(619)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtRTPEndPort.Focus()
            Return
        End If

        If txtCodec.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(620)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtCodec.Focus()
            Return
        End If

        If txtPlayWaveHold.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(621)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveHold.Focus()
            Return
        End If

        ' The empty test runs first so a blank path gets its own message before the existence
        ' check.
        If System.IO.File.Exists(txtPlayWaveHold.Text) = False Then
            mMain.m = mLanguage.strCaptionTexts(622)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveHold.Focus()
            Return
        End If

        If txtPlayWaveDialTone.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(623)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveDialTone.Focus()
            Return
        End If

        If System.IO.File.Exists(txtPlayWaveDialTone.Text) = False Then
            mMain.m = mLanguage.strCaptionTexts(624)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveDialTone.Focus()
            Return
        End If

        If txtPlayWaveExtForbidden.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(625)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveExtForbidden.Focus()
            Return
        End If

        If System.IO.File.Exists(txtPlayWaveExtForbidden.Text) = False Then
            mMain.m = mLanguage.strCaptionTexts(626)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveExtForbidden.Focus()
            Return
        End If

        If txtPlayWaveTransferBlind.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(640)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveTransferBlind.Focus()
            Return
        End If

        If System.IO.File.Exists(txtPlayWaveTransferBlind.Text) = False Then
            mMain.m = mLanguage.strCaptionTexts(641)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtPlayWaveTransferBlind.Focus()
            Return
        End If

        ' The ring-timeout and DTMF-timeout checks show the same message, index 635.
        If txtIncomingRingTimeout.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(635)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtIncomingRingTimeout.Focus()
            Return
        End If

        If txtDTMFTimeout.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(635)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtDTMFTimeout.Focus()
            Return
        End If

        If txtRedirectExtToNumberTimeout.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(636)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtRedirectExtToNumberTimeout.Focus()
            Return
        End If

        If txtTransferBlindTimeout.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(637)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtTransferBlindTimeout.Focus()
            Return
        End If

        If txtCountryPrefix.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(642)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtCountryPrefix.Focus()
            Return
        End If


        ' The answer is kept in mMain.jn; only Yes leads to any write.
        mMain.m = mLanguage.strCaptionTexts(508)
        mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))

        If mMain.jn = MsgBoxResult.Yes Then
            Try
                ' Replaces the recordset left open by Load with a newly opened one on the same row
                ' before writing to it.
                CloseRecordset(mMain.SipServer)
                mMain.SipServer = New Recordset
                SQL = "select * from SipServer_Table Where DNu = 1"
                mMain.SipServer.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                If mMain.SipServer.EOF = False Then
                    mMain.SipServer.Update()
                    mMain.SipServer.Fields("ListenIP").Value = Trim(txtListenIP.Text)
                    mMain.SipServer.Fields("DomainRealm").Value = Trim(txtRealm.Text)
                    mMain.SipServer.Fields("SubnetMask").Value = Trim(txtSubnetMask.Text)
                    mMain.SipServer.Fields("Gateway").Value = Trim(txtGatewayIP.Text)
                    mMain.SipServer.Fields("DNS").Value = Trim(txtDNSIP.Text)

                    mMain.SipServer.Fields("CountryPrefix").Value = Trim(txtCountryPrefix.Text)

                    mMain.SipServer.Fields("RedirectPBX").Value = chkRedirectPBX.Checked
                    ' RedirectPBX and its number are pushed into mMain as well as the row, so
                    ' running code sees them without reloading; most other settings are only
                    ' stored in the row.
                    mMain.bRedirectPBX = chkRedirectPBX.Checked   'Update global value
                    mMain.SipServer.Fields("RedirectNb").Value = txtRedirectPBXNumber.Text
                    mMain.sRedirectPBXNb = txtRedirectPBXNumber.Text  'Update global value

                    mMain.SipServer.Fields("SipListenPort").Value = Trim(txtListenPort.Text)
                    mMain.SipServer.Fields("RTPStartPort").Value = Trim(txtRTPStartPort.Text)
                    mMain.SipServer.Fields("RTPEndPort").Value = Trim(txtRTPEndPort.Text)
                    mMain.SipServer.Fields("Codec").Value = Trim(txtCodec.Text)

                    'Wave Audio files
                    mMain.SipServer.Fields("HoldMusic").Value = Trim(txtPlayWaveHold.Text)
                    mMain.SipServer.Fields("DialToneMusic").Value = Trim(txtPlayWaveDialTone.Text)
                    mMain.SipServer.Fields("ForbiddenMusic").Value = Trim(txtPlayWaveExtForbidden.Text)
                    mMain.SipServer.Fields("TransferBlindMusic").Value = Trim(txtPlayWaveTransferBlind.Text)

                    'Http Server
                    If chkHTTPServer.Checked = True Then
                        mMain.SipServer.Fields("StartHTTPServer").Value = True
                        mMain.bStartHTTPServer = True
                    Else
                        mMain.SipServer.Fields("StartHTTPServer").Value = False
                        mMain.bStartHTTPServer = False
                        ' Turning the HTTP server off also closes frmHTTPServer; turning it on
                        ' only sets the flag.
                        frmHTTPServer.Close()
                    End If

                    If chkRegOnStartup.Checked = True Then
                        mMain.SipServer.Fields("RegOnStartup").Value = True
                    Else
                        mMain.SipServer.Fields("RegOnStartup").Value = False
                    End If

                    mMain.SipServer.Fields("DTMFTimeout").Value = Trim(txtDTMFTimeout.Text)
                    ' Stored without trimming, unlike DTMFTimeout above.
                    mMain.SipServer.Fields("RedirectExtTimeOut").Value = txtRedirectExtToNumberTimeout.Text

                    If chkRecordAllCalls.Checked = True Then
                        mMain.SipServer.Fields("RecordAllCalls").Value = True
                    Else
                        mMain.SipServer.Fields("RecordAllCalls").Value = False
                    End If

                    mMain.SipServer.Fields("TransferBlindTimeout").Value = txtTransferBlindTimeout.Text
                    ' The KeyPress handlers allow only digits, and an empty box was rejected
                    ' above. A value beyond Int32, such as 5000000000, still makes CInt throw,
                    ' which jumps to the Catch before the final Update, so the row is not saved.
                    mMain.nTransferBlindTimeOut = CInt(txtTransferBlindTimeout.Text)

                    mMain.SipServer.Fields("IncommingCallTimeout").Value = txtIncomingRingTimeout.Text
                    ' If this CInt throws, the globals set earlier in this block, such as
                    ' nTransferBlindTimeOut and bRedirectPBX, already hold the new values while
                    ' the row stays unsaved.
                    mMain.nOnDialCallTimeOut = CInt(txtIncomingRingTimeout.Text)

                    ' Commits all field assignments above to the database in one call.
                    mMain.SipServer.Update()

                    mMain.m = mLanguage.strCaptionTexts(627)
                    MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))

                    ' Mirrors the listen IP and realm on the start form so it matches the saved
                    ' row without re-reading it.
                    frmStart.txtListenIP.Text = txtListenIP.Text
                    frmStart.txtRealm.Text = txtRealm.Text

                End If

            Catch ex As Exception
                ' Any exception from opening, assigning or updating ends up here with one generic
                ' message; the exception details are not shown.
                mMain.m = mLanguage.strCaptionTexts(628)
                MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            End Try

            ' Runs after the Try whether or not the write succeeded, and only on a Yes answer. The
            ' start button is enabled only when both IP and realm hold text; TextLength counts
            ' spaces, so a realm of two spaces enables it.
            If txtListenIP.TextLength = 0 Or txtRealm.TextLength = 0 Then
                frmStart.BtnStart.Enabled = False
            Else
                frmStart.BtnStart.Enabled = True
            End If

        End If

    End Sub

#Region "KeyPress"


    ''' <summary>
    ''' Address boxes accept digits, backspace (8) and the dot (46); setting Handled drops every
    ''' other key. The octet range is not checked, so 999.1 can be typed.
    ''' </summary>
    Private Sub txtListenIP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtListenIP.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Asc(e.KeyChar) = 46 Then  '  "."  
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same rule as the listen IP box: digits, dots and backspace only.
    ''' </summary>
    Private Sub txtSubnetMask_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSubnetMask.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Asc(e.KeyChar) = 46 Then  '  "."  
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Same digit, dot and backspace rule for the gateway address.
    ''' </summary>
    Private Sub txtGatewayIP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtGatewayIP.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Asc(e.KeyChar) = 46 Then  '  "."  
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same digit, dot and backspace rule for the DNS address.
    ''' </summary>
    Private Sub txtDNSIP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDNSIP.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Asc(e.KeyChar) = 46 Then  '  "."  
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Port boxes accept only digits and backspace, with no dot, so 5060 can be typed but 50.6
    ''' cannot.
    ''' </summary>
    Private Sub txtListenPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtListenPort.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only, like the listen port.
    ''' </summary>
    Private Sub txtRTPStartPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRTPStartPort.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only; nothing here compares the end port with the start port.
    ''' </summary>
    Private Sub txtRTPEndPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRTPEndPort.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only, which lets the timeout be stored as typed digits.
    ''' </summary>
    Private Sub txtDTMFTimeout_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDTMFTimeout.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The codec is entered as a number: only digits and backspace pass.
    ''' </summary>
    Private Sub txtCodec_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodec.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtRedirect_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only; together with the empty check this is what CInt in SaveGeneral
    ''' relies on.
    ''' </summary>
    Private Sub txtIncomingRingTimeout_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtIncomingRingTimeout.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only; the value is stored as text without conversion.
    ''' </summary>
    Private Sub txtRedirectExtToNumberTimeout_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRedirectExtToNumberTimeout.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and backspace only; SaveGeneral converts this value with CInt.
    ''' </summary>
    Private Sub txtTransferBlindTimeout_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTransferBlindTimeout.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The country prefix accepts only digits and backspace, so a value like 49 is stored as typed.
    ''' </summary>
    Private Sub txtCountryPrefix_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCountryPrefix.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The redirect number accepts only digits and backspace before it is stored and copied into
    ''' mMain.sRedirectPBXNb.
    ''' </summary>
    Private Sub txtRedirectPBXNumber_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRedirectPBXNumber.KeyPress

        If Asc(e.KeyChar) = 8 Then ' back space
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

#End Region

End Class
