''' <summary>
''' Keeps a weekly timetable of answering-machine time slots in AnswerMachine_Table, and switches
''' the answering machine on or off in row DNu 1 of SipServer_Table, together with its wave file,
''' record flag and record timeout. On load the grid is styled, its four columns are built and
''' ReadAnswerMachine fills the settings, the grid and the weekday combo, in that order because rows
''' can only be added once the columns exist. Clicking a grid row stores that row's ID, day and
''' times in the form fields, which DeleteTime and the edit path of SaveAnswerMachine then read.
''' Every query goes through the shared connection and recordsets in mMain, and
''' ActivateAnswermachine also copies the saved settings into mMain's flags.
''' </summary>
Public Class frmAnswerMachine
    ''' <summary>
    ''' Shared buffer for the query text; every method overwrites it before opening a recordset, so
    ''' it never carries a value from one call to the next.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' DNu of the last clicked grid row; 0 means no row is selected, and DeleteTime resets it to 0
    ''' after every attempt.
    ''' </summary>
    Dim aktTimeID As Integer = 0
    ''' <summary>
    ''' Day text and formatted times of the clicked row, kept only to build the delete confirmation
    ''' message.
    ''' </summary>
    Dim aktDay As String = ""
    Dim aktStartTime As String = ""
    Dim aktEndTime As String = ""
    ''' <summary>
    ''' Combo index of the chosen weekday, stored as DayNb; index 0 is the prompt entry, so saved
    ''' slots use 1 (Monday) to 7 (Sunday).
    ''' </summary>
    Dim aktDayIndex As Integer = 0
    ''' <summary>
    ''' Selects the save path in SaveAnswerMachine: 0 inserts a new slot, 1 rewrites the slot whose
    ''' DNu is in aktTimeID; each completed save or delete sets it back to 0.
    ''' </summary>
    Dim AnswerMachineFindFlag As Integer = 0


    Private Sub frmAnswerMachine_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form and its controls as soon as it is closed, so a new instance is needed
        ' to show it again.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Captions come from the language table by fixed index; 501 is reused for both save buttons.
    ''' </summary>
    Private Sub frmAnswerMachine_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor
        rhmAnswerMachine.Text = mLanguage.strCaptionTexts(151)
        rhmSetHour.Text = mLanguage.strCaptionTexts(152)
        bezDay.Text = mLanguage.strCaptionTexts(153)
        bezFrom.Text = mLanguage.strCaptionTexts(154)
        bezUntil.Text = mLanguage.strCaptionTexts(155)
        cmdSaveNewTime.Text = mLanguage.strCaptionTexts(501)
        cmdDeleteTime.Text = mLanguage.strCaptionTexts(502)
        rhmActivateAnswerMachine.Text = mLanguage.strCaptionTexts(156)
        bezWaveFile.Text = mLanguage.strCaptionTexts(157)
        cmdAnswerMachineWave.Text = mLanguage.strCaptionTexts(506)
        chkAnswerMachine.Text = mLanguage.strCaptionTexts(158)
        chkLeaveMessage.Text = mLanguage.strCaptionTexts(159)
        bezNewRecord.Text = mLanguage.strCaptionTexts(176)
        cmdSaveActivate.Text = mLanguage.strCaptionTexts(501)
        bezRedirectExtTimout.Text = mLanguage.strCaptionTexts(177)

        ' Styling and columns must exist before ReadAnswerMachine calls Rows.Add with four values
        ' per row.
        LoadDridViewAnswerMachine()
        LoadAnswerMachineColumns()
        ReadAnswerMachine()

    End Sub
    Private Sub cmdDeleteTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteTime.Click

        DeleteTime()
    End Sub
    Private Sub cmdSaveNewTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveNewTime.Click

        SaveAnswerMachine()
    End Sub
    Private Sub cmdAnswerMachineWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnswerMachineWave.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            txtAnswerMachineWave.Text = OpenFileDialog1.FileName
        End If
    End Sub
    Private Sub cmdSaveActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveActivate.Click
        ' A missing file is reported here together with its path, before ActivateAnswermachine
        ' runs its own checks with other captions.
        If Not IO.File.Exists(txtAnswerMachineWave.Text) = True Then
            mMain.m = mLanguage.strCaptionTexts(178) & vbCrLf
            mMain.m = mMain.m & txtAnswerMachineWave.Text
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            Exit Sub
        End If
        ActivateAnswermachine()
    End Sub
    Private Sub cmdNewRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewRecord.Click
        ' Starts the recorder by bare file name and does not wait for it; the form is not told
        ' when a recording ends, so the user picks the new file with the wave button.
        Call System.Diagnostics.Process.Start("RecordSound.exe")
    End Sub
    ''' <summary>
    ''' Digits and control keys such as Backspace pass; every other typed character is swallowed, so
    ''' the timeout box normally holds a whole number.
    ''' </summary>
    Private Sub txtAnswermachineTimeout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnswermachineTimeout.KeyPress
        If Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub cmbWeekDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWeekDay.SelectedIndexChanged
        ' Only the index is kept; the day name itself is read from cmbWeekDay.Text when saving.
        aktDayIndex = cmbWeekDay.SelectedIndex
    End Sub
    Private Sub grdAnswerMachine_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAnswerMachine.CellClick
        ' Cells 0 to 3 of the clicked row are taken as ID, day, start and end. A header click
        ' (row -1) changes nothing.
        If e.RowIndex < 0 Then Exit Sub
        ' The grid is filled only by the loaders, so cell 0 is the hidden DNu and converts to
        ' Integer.
        aktTimeID = grdAnswerMachine.Rows(e.RowIndex).Cells(0).Value
        aktDay = grdAnswerMachine.Rows(e.RowIndex).Cells(1).Value
        aktStartTime = grdAnswerMachine.Rows(e.RowIndex).Cells(2).Value
        aktEndTime = grdAnswerMachine.Rows(e.RowIndex).Cells(3).Value
    End Sub
    Private Sub grdAnswerMachine_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdAnswerMachine.ColumnHeaderMouseClick
        ' Reloads the grid in an order chosen by the clicked header: Day sorts by DayNb then
        ' start, From by StartHour then day, Until by EndHour then day. Any other index, such as
        ' the hidden column 0, adds no Order By.
        Dim nID As Integer = 0
        Dim strnDay As String = ""
        Dim strStartTime As String
        Dim strEndTime As String
        Dim dtmStartTime As Date
        Dim dtmEndTime As Date
        strStartTime = ""
        strEndTime = ""

        ' Existing rows are removed first, so the grid shows the sorted query result only.
        grdAnswerMachine.Rows.Clear()

        mMain.AnswerMachine = New ADODB.Recordset

        SQL = "select DNu, DayNb, AktDay, StartHour, EndHour from AnswerMachine_Table"
        If e.ColumnIndex = 1 Then
            SQL = SQL & " Order By DayNb, StartHour asc"
        End If
        If e.ColumnIndex = 2 Then
            SQL = SQL & " Order By StartHour, DayNb ASC"
        End If
        If e.ColumnIndex = 3 Then
            SQL = SQL & " Order By EndHour, DayNb"
        End If

        ' Example: clicking the From header (index 2) lists every 08:00 slot of all days before
        ' any 09:00 slot.
        mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not mMain.AnswerMachine.EOF = True Then
            Do Until mMain.AnswerMachine.EOF = True
                nID = CInt(mMain.AnswerMachine.Fields.Item("DNu").Value)
                strnDay = mMain.AnswerMachine.Fields.Item("AktDay").Value.ToString
                ' Each row needs StartHour and EndHour; an empty value becomes empty text, which
                ' CDate cannot convert.
                dtmStartTime = CDate(mMain.AnswerMachine.Fields.Item("StartHour").Value.ToString)
                ' ShortTime keeps hours and minutes only, so the grid never shows a date part.
                strStartTime = FormatDateTime(dtmStartTime, DateFormat.ShortTime)
                dtmEndTime = CDate(mMain.AnswerMachine.Fields.Item("EndHour").Value.ToString)
                strEndTime = FormatDateTime(dtmEndTime, DateFormat.ShortTime)
                grdAnswerMachine.Rows.Add(nID, strnDay, strStartTime, strEndTime)
                mMain.AnswerMachine.MoveNext()
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Checks that a wave file is named and exists, asks for confirmation, then writes the
    ''' answering-machine settings to row DNu 1 of SipServer_Table and mirrors them into mMain.
    ''' </summary>
    Private Sub ActivateAnswermachine()

        Dim WaveFile As String = txtAnswerMachineWave.Text

        ' Trim("") is empty, so this catches a blank path box.
        If txtAnswerMachineWave.Text = Trim("") Then
            mMain.m = mLanguage.strCaptionTexts(160)
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            txtAnswerMachineWave.Focus()
            Exit Sub
        End If

        If Not IO.File.Exists(WaveFile) = True Then
            mMain.m = mLanguage.strCaptionTexts(161)
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            txtAnswerMachineWave.Focus()
            Exit Sub
        End If

        mMain.m = mLanguage.strCaptionTexts(508)
        mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
        ' A No answer leaves both the database and mMain untouched.
        If mMain.jn = vbYes Then

            Try
                mMain.SipServer = New ADODB.Recordset
                SQL = "select * from SipServer_Table Where DNu = 1"
                mMain.SipServer.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' If row DNu 1 is missing nothing is written and no message appears.
                If Not mMain.SipServer.EOF = True Then

                    mMain.SipServer.Update()
                    ' The path is saved trimmed, while the existence check above used the
                    ' untrimmed text.
                    mMain.SipServer.Fields.Item("AnswerMachineMusic").Value = Trim(txtAnswerMachineWave.Text)
                    If chkAnswerMachine.Checked = True Then
                        mMain.SipServer.Fields.Item("AnswerMachine").Value = True
                    Else
                        mMain.SipServer.Fields.Item("AnswerMachine").Value = False
                    End If

                    mMain.SipServer.Fields.Item("RecordMessage").Value = chkLeaveMessage.Checked
                    ' The timeout is stored as the raw box text; the numeric copy for mMain is
                    ' derived separately below.
                    mMain.SipServer.Fields.Item("AnswerMachineRecordTimeout").Value = txtAnswermachineTimeout.Text

                    mMain.SipServer.Update()
                    ' Val reads the leading digits, so an empty box gives 0 and "30" gives 30.
                    mMain.nRecordMessageTimeOut = CInt(Val(txtAnswermachineTimeout.Text))

                    ' The mMain flags are set only after the database update, so they match the
                    ' stored row.
                    If chkAnswerMachine.Checked = True Then
                        mMain.AnswerMachineAktive = True
                    Else
                        mMain.AnswerMachineAktive = False
                    End If


                    If chkLeaveMessage.Checked = True Then
                        mMain.AnswerMachineLeaveMessage = True
                    Else
                        mMain.AnswerMachineLeaveMessage = False
                    End If

                    mMain.m = mLanguage.strCaptionTexts(162)
                    MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
                End If
            Catch ex As Exception
                mMain.m = mLanguage.strCaptionTexts(163)
                MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the controls from the database in three steps: settings from SipServer_Table row DNu
    ''' 1, slots into the grid ordered by day and start time, and the weekday names of the current
    ''' language into cmbWeekDay.
    ''' </summary>
    Public Sub ReadAnswerMachine()
        Dim nID As Integer = 0
        Dim strnDay As String = ""
        Dim strStartTime As String
        Dim strEndTime As String
        Dim dtmStartTime As Date
        Dim dtmEndTime As Date
        strStartTime = ""
        strEndTime = ""

        mMain.SipServer = New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        mMain.SipServer.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not mMain.SipServer.EOF = True Then
            txtAnswerMachineWave.Text = Trim(mMain.SipServer.Fields.Item("AnswerMachineMusic").Value.ToString)

            txtAnswermachineTimeout.Text = mMain.SipServer.Fields.Item("AnswerMachineRecordTimeout").Value.ToString
            ' CBool turns the stored flags into checkbox states; a null field cannot be converted.
            chkAnswerMachine.Checked = CBool(mMain.SipServer.Fields.Item("AnswerMachine").Value)
            chkLeaveMessage.Checked = CBool(mMain.SipServer.Fields.Item("RecordMessage").Value)

        End If

        grdAnswerMachine.Rows.Clear()

        mMain.AnswerMachine = New ADODB.Recordset

        SQL = "select DNu, DayNb, AktDay, StartHour, EndHour from AnswerMachine_Table"
        ' DayNb follows the combo index, so this order lists Monday first and Sunday last.
        SQL = SQL & " Order By DayNb, StartHour"
        mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not mMain.AnswerMachine.EOF = True Then
            Do Until mMain.AnswerMachine.EOF = True
                nID = CInt(mMain.AnswerMachine.Fields.Item("DNu").Value)
                strnDay = mMain.AnswerMachine.Fields.Item("AktDay").Value.ToString
                dtmStartTime = CDate(mMain.AnswerMachine.Fields.Item("StartHour").Value.ToString)
                strStartTime = FormatDateTime(dtmStartTime, DateFormat.ShortTime)
                dtmEndTime = CDate(mMain.AnswerMachine.Fields.Item("EndHour").Value.ToString)
                strEndTime = FormatDateTime(dtmEndTime, DateFormat.ShortTime)
                grdAnswerMachine.Rows.Add(nID, strnDay, strStartTime, strEndTime)
                mMain.AnswerMachine.MoveNext()
            Loop
        End If

        mMain.AllDaysOfTheWeek = New ADODB.Recordset
        SQL = "select AktLang, ChooseDay, Monday, Tuesday, Wednesday, Thursday, Friday, Saturday, Sunday from WeekDays_Table"
        ' Doubling single quotes keeps a language code containing an apostrophe inside the SQL
        ' literal.
        SQL = SQL & " Where AktLang = '" & Replace(mMain.AktLang, "'", "''") & "'"

        mMain.AllDaysOfTheWeek.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not mMain.AllDaysOfTheWeek.EOF = True Then

            ' ChooseDay goes in first as index 0, the prompt entry that SaveAnswerMachine refuses;
            ' the seven day names follow as 1 to 7, which become DayNb.
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("ChooseDay").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Monday").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Tuesday").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Wednesday").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Thursday").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Friday").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Saturday").Value.ToString)
            cmbWeekDay.Items.Add(mMain.AllDaysOfTheWeek.Fields.Item("Sunday").Value.ToString)
        End If
        ' Selecting index 0 raises SelectedIndexChanged, so aktDayIndex starts at 0 as well.
        cmbWeekDay.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Deletes the slot last clicked in the grid after a confirmation that shows its day and times,
    ''' then reloads the grid.
    ''' </summary>
    Private Sub DeleteTime()

        ' aktTimeID is set only by clicking a grid row, so 0 means nothing is selected.
        If aktTimeID = 0 Then
            mMain.m = mLanguage.strCaptionTexts(172)
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        mMain.m = mLanguage.strCaptionTexts(173) & " " & aktDay & "   " & aktStartTime & " - " & aktEndTime & " ?"
        mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
        If mMain.jn = vbYes Then
            mMain.AnswerMachine = New ADODB.Recordset

            SQL = "select DNu, DayNb, AktDay, StartHour, EndHour from AnswerMachine_Table"
            ' Val here is part of the SQL text, so the database engine evaluates it on DNu.
            SQL = SQL & " Where Val(DNu) = '" & Val(aktTimeID) & "'"

            mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not mMain.AnswerMachine.EOF = True Then
                ' Removes only the record the cursor is on, which is the first match for the ID.
                mMain.AnswerMachine.Delete(ADODB.AffectEnum.adAffectCurrent)
                ' The grid is rebuilt from the table, so the deleted row disappears from view.
                GetAnswerMachineList()
                mMain.m = mLanguage.strCaptionTexts(174)
                MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
                AnswerMachineFindFlag = 0
            Else
                mMain.m = mLanguage.strCaptionTexts(175)
                MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            End If
        End If
        ' Cleared on every path, including No and not found, so a further delete needs a fresh row
        ' click.
        aktTimeID = 0
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the whole table ordered by DayNb and StartHour, with the same row
    ''' shape as the other loaders; it runs after every insert, update and delete.
    ''' </summary>
    Private Sub GetAnswerMachineList()
        Dim nID As Integer = 0
        Dim strnDay As String = ""
        Dim strStartTime As String
        Dim strEndTime As String
        Dim dtmStartTime As Date
        Dim dtmEndTime As Date
        strStartTime = ""
        strEndTime = ""

        grdAnswerMachine.Rows.Clear()

        mMain.AnswerMachine = New ADODB.Recordset

        SQL = "select * from AnswerMachine_Table"
        SQL = SQL & " Order By DayNb, StartHour"
        mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not mMain.AnswerMachine.EOF = True Then
            Do Until mMain.AnswerMachine.EOF = True
                nID = CInt(mMain.AnswerMachine.Fields.Item("DNu").Value)
                strnDay = mMain.AnswerMachine.Fields.Item("AktDay").Value.ToString
                dtmStartTime = CDate(mMain.AnswerMachine.Fields.Item("StartHour").Value.ToString)
                strStartTime = FormatDateTime(dtmStartTime, DateFormat.ShortTime)
                dtmEndTime = CDate(mMain.AnswerMachine.Fields.Item("EndHour").Value.ToString)
                strEndTime = FormatDateTime(dtmEndTime, DateFormat.ShortTime)
                grdAnswerMachine.Rows.Add(nID, strnDay, strStartTime, strEndTime)
                mMain.AnswerMachine.MoveNext()
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Validates the chosen day and times, rejects a slot that clashes with one already stored for
    ''' that day, then inserts a new row or rewrites the selected one depending on
    ''' AnswerMachineFindFlag.
    ''' </summary>
    Private Sub SaveAnswerMachine()

        Dim nID As Integer = 0
        Dim AktDayString As String = ""

        AktDayString = cmbWeekDay.Text

        Dim myStartTime As DateTime
        Dim myEndTime As DateTime
        Dim dbStartTime As DateTime
        Dim dbEndTime As DateTime

        ' The picker text is converted implicitly to DateTime, so the comparisons below work on
        ' the time values, not on strings.
        myStartTime = dtpStartTime.Text
        myEndTime = dtpEndTime.Text

        ' Index 0 is the ChooseDay prompt, so a real weekday must be picked; the list is opened
        ' for the user.
        If cmbWeekDay.SelectedIndex = 0 Then
            mMain.m = mLanguage.strCaptionTexts(164)
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            cmbWeekDay.DroppedDown = True
            Exit Sub
        End If
        ' A slot needs a start strictly before its end, so a slot cannot run across midnight.
        If myStartTime = myEndTime Then
            mMain.m = mLanguage.strCaptionTexts(165)
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        If myStartTime > myEndTime Then
            mMain.m = mLanguage.strCaptionTexts(166)
            MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        mMain.AnswerMachine = New ADODB.Recordset

        SQL = "select DNu, DayNb, AktDay, StartHour, EndHour from AnswerMachine_Table"
        ' Clashes are checked only against rows whose stored day name equals the combo text.
        SQL = SQL & " Where AktDay = '" & Replace(AktDayString, "'", "''") & "'"

        mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not mMain.AnswerMachine.EOF = True Then
            Do Until mMain.AnswerMachine.EOF = True

                ' Stored values pass through ShortTime text, so only hours and minutes take part
                ' in the comparison.
                dbStartTime = FormatDateTime(mMain.AnswerMachine.Fields.Item("StartHour").Value, DateFormat.ShortTime)
                dbEndTime = FormatDateTime(mMain.AnswerMachine.Fields.Item("EndHour").Value, DateFormat.ShortTime)
                '------------------------------------------------------------------------------
                'Vergleich ob zwischen Startzeit und Endzeit eine vorhandene Startzeit liegt
                '------------------------------------------------------------------------------
                If myStartTime = dbStartTime And myEndTime = dbEndTime Then
                    mMain.m = mLanguage.strCaptionTexts(167)
                    MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
                    nID = 1
                    Exit Do
                End If
                ' Catches a new start that falls strictly inside an existing slot, and a new slot
                ' that covers an existing one. Example: existing 08:00-12:00 and new 11:00-13:00
                ' match the first part.
                If (myStartTime > dbStartTime And myStartTime < dbEndTime) Or (myStartTime <= dbStartTime And myEndTime >= dbEndTime) Then
                    mMain.m = mLanguage.strCaptionTexts(168)
                    mMain.m = mMain.m & mLanguage.strCaptionTexts(169) & " " & AktDayString & " " & dbStartTime & " - " & dbEndTime
                    MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
                    nID = 1
                    Exit Do
                End If
                ' Catches a new end that falls strictly inside an existing slot. Example: existing
                ' 08:00-12:00 and new 07:00-09:00 end at 09:00. A new 12:00-13:00 passes all three
                ' tests, since touching slots are allowed.
                If myEndTime > dbStartTime And myEndTime < dbEndTime Then
                    mMain.m = mLanguage.strCaptionTexts(170)
                    mMain.m = mMain.m & mLanguage.strCaptionTexts(169) & " " & AktDayString & " " & dbStartTime & " - " & dbEndTime
                    MsgBox(mMain.m, , mLanguage.strCaptionTexts(505))
                    nID = 1
                    Exit Do
                End If

                ' The loop stops at the first clash, so only one conflicting slot is reported.
                mMain.AnswerMachine.MoveNext()
            Loop
        End If
        ' nID serves only as a clash flag here; 1 means a message was already shown.
        If nID = 1 Then
            Exit Sub
        End If
        If AnswerMachineFindFlag = 0 Then
            mMain.m = mLanguage.strCaptionTexts(171) & " " & cmbWeekDay.Text & " " & dtpStartTime.Text & " - " & dtpEndTime.Text & " ?"
            mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
            If mMain.jn = vbYes Then
                mMain.AnswerMachine = New ADODB.Recordset
                SQL = "select * from AnswerMachine_Table"
                mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The new row gets DayNb, day name and picker texts; DNu is not set here.
                mMain.AnswerMachine.AddNew()
                mMain.AnswerMachine.Fields.Item("DayNb").Value = aktDayIndex
                mMain.AnswerMachine.Fields.Item("AktDay").Value = cmbWeekDay.Text
                mMain.AnswerMachine.Fields.Item("StartHour").Value = dtpStartTime.Text
                mMain.AnswerMachine.Fields.Item("EndHour").Value = dtpEndTime.Text
                mMain.AnswerMachine.Update()
                ' Resetting the flag keeps the next save on the insert path.
                GetAnswerMachineList()
                AnswerMachineFindFlag = 0
                Exit Sub
            End If
        End If
        If AnswerMachineFindFlag = 1 Then
            mMain.m = mLanguage.strCaptionTexts(508) & " " & cmbWeekDay.Text & " " & dtpStartTime.Text & " - " & dtpEndTime.Text & " ?"
            mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
            If mMain.jn = vbYes Then
                mMain.AnswerMachine = New ADODB.Recordset
                SQL = "select  DayNb, AktDay, StartHour, EndHour from AnswerMachine_Table"
                ' The row to rewrite is the one last clicked in the grid, found by its ID.
                SQL = SQL & " Where Val(DNu) = '" & Val(aktTimeID) & "'"

                mMain.AnswerMachine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                mMain.AnswerMachine.Update()

                mMain.AnswerMachine.Fields.Item("DayNb").Value = aktDayIndex
                mMain.AnswerMachine.Fields.Item("AktDay").Value = cmbWeekDay.Text
                mMain.AnswerMachine.Fields.Item("StartHour").Value = dtpStartTime.Text
                mMain.AnswerMachine.Fields.Item("EndHour").Value = dtpEndTime.Text
                mMain.AnswerMachine.Update()
                GetAnswerMachineList()
                ' Back to 0 so the next save inserts a new slot again.
                AnswerMachineFindFlag = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Styles the grid as a read-only list: users cannot add, delete or resize, cells change only
    ''' from code, and a click selects the whole row so CellClick can read it.
    ''' </summary>
    Public Sub LoadDridViewAnswerMachine()

        With grdAnswerMachine
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 8)
            .DefaultCellStyle.Font = New Font("Arial", 8)
            .DefaultCellStyle.ForeColor = Color.Black

            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' The string arguments are converted to integers when FromArgb is called.
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb("75", "192", "255")
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb("0", "0", "180")

            .ColumnHeadersVisible = True
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(216, 228, 248)
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue


            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
    End Sub
    ''' <summary>
    ''' Adds the four text columns one by one; after each Add, Columns.Count - 1 addresses the
    ''' column just added in order to set its alignment.
    ''' </summary>
    Public Sub LoadAnswerMachineColumns()
        ' The column order must match the Rows.Add arguments in the loaders: ID, day, start, end.
        ' The first column holds DNu and stays hidden. Its width is the minimum width 5, which
        ' .NET makes of 0 and Mono requires.
        grdAnswerMachine.Columns.Add(New DataGridViewTextBoxColumn With _
            {.HeaderText = "", _
            .Width = 5, _
            .DisplayIndex = 0, _
            .DataPropertyName = "ID", _
            .Visible = False})
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        grdAnswerMachine.Columns.Add(New DataGridViewTextBoxColumn With _
            {.HeaderText = mLanguage.strCaptionTexts(153), _
            .Width = 150, _
            .DisplayIndex = 1, _
            .DataPropertyName = "Day"})
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        grdAnswerMachine.Columns.Add(New DataGridViewTextBoxColumn With _
                {.HeaderText = mLanguage.strCaptionTexts(154), _
                .Width = 100, _
                .DisplayIndex = 2, _
                .DataPropertyName = "StartHour", _
                .ToolTipText = mLanguage.strCaptionTexts(154)})
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        grdAnswerMachine.Columns.Add(New DataGridViewTextBoxColumn With _
            {.HeaderText = mLanguage.strCaptionTexts(155), _
            .Width = 100, _
            .DisplayIndex = 3, _
            .DataPropertyName = "EndHour", _
            .ToolTipText = mLanguage.strCaptionTexts(155)})
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdAnswerMachine.Columns.Item(grdAnswerMachine.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


    End Sub

End Class
