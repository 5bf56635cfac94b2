' Adds, edits and deletes telephone lines stored in ExtLine_Table. It moves values between the
' frmAddEditLine and frmLineConfig controls and ADODB recordsets held in shared variables such as
' Login, ExtLine, Queue and AutOperator. The Read methods fill the combo boxes from lookup tables,
' and ClearLine then resets the forms; ClearLine stops early when cmbConnectToUser is still empty,
' so ReadLogins has to fill it first. CheckSaveLine calls SaveLine to validate and store the row,
' which writes the fields through SaveLineDatos, and, when bStatusRun is set, re-registers the
' line with frmStart. DeleteLine removes the row and then the running line.
Imports ADODB
Imports System.Guid
Public Class cLineConfig

    ''' <summary>
    ''' Shared by every query in the class and overwritten each time, so it only ever holds the most
    ''' recent SQL text.
    ''' </summary>
    Dim SQL As String = ""

    ''' <summary>
    ''' Resets both line forms to the defaults for a new line: text fields empty, registration on,
    ''' incoming calls routed to a user, first tab selected, and the default codec split.
    ''' </summary>
    Sub ClearLine()

        frmAddEditLine.txtLineName.Text = ""
        frmAddEditLine.txtLineID.Text = ""
        frmAddEditLine.txtAuthUser.Text = ""
        frmAddEditLine.txtPassword.Text = ""
        frmAddEditLine.txtTelNb.Text = ""
        frmAddEditLine.txtDomainRealm.Text = ""
        frmAddEditLine.CheckBoxRegLine.Checked = True

        frmLineConfig.RadioRejectCall.Checked = False
        frmLineConfig.RadioConnectToUser.Checked = True
        frmLineConfig.RadioPutInQueue.Checked = False
        frmLineConfig.RadioAutomaticOperator.Checked = False


        ' An empty login combo gives -1 here. The user is then sent back to the line list, and the
        ' codec lists keep whatever they held before, because the exit comes before they are
        ' rebuilt.
        Dim i As Integer = frmLineConfig.cmbConnectToUser.Items.Count - 1
        If i = -1 Then
            m = strCaptionTexts(997)
            MsgBox(m, vbOKOnly, strCaptionTexts(505))
            frmLineMain.Visible = False
            frmLinesList.Visible = True
            frmAddEditLine.Visible = False
            frmLineConfig.Visible = False
            Exit Sub
        End If

        frmLineConfig.cmbConnectToUser.SelectedIndex = 0

        'Autom. Operator
        frmLineConfig.cmbAutOperator.SelectedIndex = If(frmLineConfig.cmbAutOperator.Items.Count > 0, 0, -1)

        frmAddEditLine.ListBoxEnableCodec.Items.Clear()
        frmAddEditLine.ListBoxDisableCodec.Items.Clear()

        frmLineMain.TabCtrlMain.SelectedIndex = 0

        '
        'intiCodecs
        '
        Dim allCodecs = "234"

        frmAddEditLine.ListBoxEnableCodec.Items.Clear()
        frmAddEditLine.ListBoxDisableCodec.Items.Clear()

        Dim codecObj As New cCodec

        ' The loop variable i is reused here. First the disabled list gets the names for codec
        ' numbers "0" to "4".
        For i = 0 To 4
            frmAddEditLine.ListBoxDisableCodec.Items.Add(codecObj.GetCodecName(Convert.ToString(i)))
        Next

        Dim iStart As Integer = 0
        Dim allCodecName As String

        ' Each character of allCodecs is used as a codec number. Its name moves from the disabled
        ' list to the enabled list. For "234" the three names for "2", "3" and "4" are enabled in
        ' that order, and the names for "0" and "1" stay disabled.
        For i = iStart To allCodecs.Length - 1
            allCodecName = codecObj.GetCodecName(CStr(allCodecs(i)))
            frmAddEditLine.ListBoxEnableCodec.Items.Add(allCodecName)
            frmAddEditLine.ListBoxDisableCodec.Items.Remove(allCodecName)
        Next

        frmAddEditLine.txtLineName.Focus()

    End Sub

    ''' <summary>
    ''' Appends one combo entry per row of Login_Table, sorted by login. The combo is not cleared
    ''' first, so entries add to whatever it already holds.
    ''' </summary>
    Sub ReadLogins()
        Login = New Recordset
        SQL = "select * from Login_Table"
        SQL = SQL & " Order By Login"
        Login.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
        LockTypeEnum.adLockOptimistic)
        ' The EOF check has to come first because the Do...Loop Until body reads a field before it
        ' tests EOF. On an empty table the combo and its selection are left unchanged.
        If Not Login.EOF Then
            Do
                frmLineConfig.cmbConnectToUser.Items.Add(Login.Fields("Login").Value.ToString)
                Login.MoveNext()
            Loop Until Login.EOF
            frmLineConfig.cmbConnectToUser.SelectedIndex = 0
        End If
    End Sub

    Sub ReadRingGroups()
        RingGroups = New Recordset
        SQL = "select RingGroupName from RingGroups_Table"
        ' Group By collapses several rows of one ring group into a single combo entry.
        SQL = SQL & " Group By RingGroupName"
        SQL = SQL & " Order By RingGroupName"
        RingGroups.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
        LockTypeEnum.adLockOptimistic)
        If Not RingGroups.EOF Then
            Do
                frmLineConfig.cmbRingGroup.Items.Add(RingGroups.Fields("RingGroupName").Value.ToString)
                RingGroups.MoveNext()
            Loop Until RingGroups.EOF
            frmLineConfig.cmbRingGroup.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears and refills the automatic operator combo and selects the first entry when there is
    ''' one.
    ''' </summary>
    Sub ReadAutOperator()
        frmLineConfig.cmbAutOperator.Items.Clear()
        AutOperator = New Recordset
        SQL = "select AutOperatorName from AutOperator_Table"
        AutOperator.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
        LockTypeEnum.adLockOptimistic)
        If Not AutOperator.EOF Then
            Do
                ' Names are trimmed here. Later, CheckSaveLine looks up the operator by this
                ' trimmed combo text.
                frmLineConfig.cmbAutOperator.Items.Add(Trim(AutOperator.Fields("AutOperatorName").Value.ToString))
                AutOperator.MoveNext()
            Loop Until AutOperator.EOF
            frmLineConfig.cmbAutOperator.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears and refills the queue combo and selects the first entry when there is one.
    ''' </summary>
    Sub ReadQueues()
        frmLineConfig.cmbQueue.Items.Clear()
        Queue = New Recordset
        SQL = "select QueueName from Queue_Table"
        Queue.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
        LockTypeEnum.adLockOptimistic)
        If Not Queue.EOF Then
            Do
                frmLineConfig.cmbQueue.Items.Add(Queue.Fields("QueueName").Value.ToString)
                Queue.MoveNext()
            Loop Until Queue.EOF
            frmLineConfig.cmbQueue.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Saves the line and then, if the program is running, replaces the active line in frmStart
    ''' with the edited one. An mLineID above 0 means an existing line is being edited.
    ''' </summary>
    Sub CheckSaveLine(ByVal mLineID As Integer)
        Dim bOK As Boolean
        Dim i As Integer
        Dim l As Integer = 0
        Dim sLineName As String = ""
        Dim sLineFullName As String = ""
        Dim sloginName As String = ""
        Dim sloginPass As String = ""
        Dim sDomain As String = ""
        Dim sCodec As String = ""
        Dim sAPI As String = ""
        Dim IncallType As Integer = 0
        Dim sExtensionsBlinking As String = ""
        Dim codecObj As New cCodec

        ' The stored name is read before saving, so an edited line can be found by its old name.
        Dim sOldLineName As String = frmAddEditLine.txtLineName.Text
        If mLineID > 0 Then sOldLineName = StoredLineName(mLineID, sOldLineName)

        ' If validation fails or the user cancels, nothing in the running state is changed.
        bOK = SaveLine(mLineID)

        If bOK = False Then
            Exit Sub
        End If

        ' IncallType is only assigned inside this block.
        If bStatusRun = True Then

            ' Val reads the leading number, so "12abc" gives 12. SaveLine has already rejected an
            ' empty ID.
            l = CInt(Val(frmAddEditLine.txtLineID.Text))
            sLineName = frmAddEditLine.txtLineName.Text
            ' Removing before adding keeps one dial plan entry per name. Removing a name that is
            ' not in the list does nothing.
            frmDialPlan.ComboLine.Items.Remove(sLineName)
            frmDialPlan.ComboLine.Items.Add(sLineName)

            If mLineID > 0 Then
                ' The old name is used so that a renamed line is still found. Grid column 1 holds
                ' the line name, and only the first matching row is removed.
                frmStart.RemoveLine(mLineID, sOldLineName)
                For i = 0 To frmStart.grdLines.RowCount - 1
                    If sOldLineName = frmStart.grdLines.Rows(i).Cells(1).Value.ToString Then
                        frmStart.grdLines.Rows.RemoveAt(i)
                        frmStart.grdLines.Refresh()
                        Exit For
                    End If
                Next

            End If

            sLineFullName = frmAddEditLine.txtLineName.Text
            sAPI = frmAddEditLine.txtAuthUser.Text

            sloginName = frmAddEditLine.txtAuthUser.Text
            sloginPass = frmAddEditLine.txtPassword.Text
            sDomain = frmAddEditLine.txtDomainRealm.Text
            sExtensionsBlinking = frmAddEditLine.txtDomainRealm.Text
            If frmLineConfig.RadioAutomaticOperator.Checked = True Then
                IncallType = PEER_TYPE_AUTOPERATOR
            End If
            If frmLineConfig.RadioPutInQueue.Checked = True Then
                IncallType = PEER_TYPE_QUEUE
            End If
            ' Builds the codec string in the same way as SaveLine: the codec numbers of the
            ' enabled list, joined in list order. Names for "2", "3", "4" give "234".
            For i = 0 To frmAddEditLine.ListBoxEnableCodec.Items.Count - 1
                sCodec = sCodec & codecObj.GetCodecNo(CStr(frmAddEditLine.ListBoxEnableCodec.Items(i)))
            Next
            ' If registration fails, the method returns after logging. The database row is already
            ' saved, but the operator sound is not reloaded, the queue is not reset and the forms
            ' stay as they are.
            If frmStart.AddLine(l, sLineName, sLineFullName, sAPI, sloginName, sloginPass, sDomain, sExtensionsBlinking, sCodec) = False Then
                LogStatus(sLineName & " " & CStr(l) & " not Added")
                Exit Sub
            End If

            LogStatus(sLineName & " " & CStr(l) & " Successfull Added")

            If IncallType = PEER_TYPE_AUTOPERATOR Then
                AutOperator = New Recordset
                SQL = "select * from AutOperator_Table"
                ' Single quotes are doubled so that a name containing an apostrophe is matched
                ' literally.
                SQL = SQL & " Where AutOperatorName = '" & Replace(frmLineConfig.cmbAutOperator.Text, "'", "''") & "'"
                AutOperator.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
            LockTypeEnum.adLockOptimistic)
                ' wavAktAutOperatorMusicID is shared and holds the loaded operator sound. The old
                ' sound is unloaded before the new one replaces it, and only when the selected
                ' operator row exists.
                If Not AutOperator.EOF Then
                    'Unload Old AutOperator Wav File
                    Call frmStart.UnLoadWaveFile(wavAktAutOperatorMusicID)
                    wavAktAutOperatorMusicID = 0
                    Dim sOperatorDigitFile = Trim(AutOperator.Fields("DigitPlayWave").Value.ToString)
                    'Load AutOperator Wav File             
                    wavAktAutOperatorMusicID = frmStart.LoadWaveFile(sOperatorDigitFile)
                    Call frmStart.ResetAutOperator(frmLineConfig.cmbAutOperator.Text, wavAktAutOperatorMusicID)
                End If
            End If
        End If

        ' This is reached even when bStatusRun is false, but IncallType then keeps its initial 0.
        If IncallType = PEER_TYPE_QUEUE Then
            Call frmStart.ResetQueue(frmLineConfig.cmbQueue.Text)
        End If

        ' Goes back to the line list and leaves the config form visible.
        frmLineMain.Visible = False
        frmLinesList.Visible = True
        frmLineConfig.Visible = True

    End Sub

    ''' <summary>
    ''' Returns True only after a row was inserted or updated. Fields are checked in this order: ID,
    ''' name, auth user, password, domain, at least one codec, then the user or queue choice for the
    ''' selected routing. At the first failure the method shows its caption, focuses or opens the
    ''' control and returns False. Ring group and automatic operator choices are not checked here.
    ''' </summary>
    Function SaveLine(ByVal mLineID As Integer) As Boolean
        Dim cPos As Integer
        Dim ret As String

        If frmAddEditLine.txtLineID.Text.Length = 0 Then
            m = strCaptionTexts(980)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmAddEditLine.txtLineID.Focus()
            SaveLine = False
            Exit Function
        End If

        If frmAddEditLine.txtLineName.Text.Length = 0 Then
            m = strCaptionTexts(979)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmAddEditLine.txtLineName.Focus()
            SaveLine = False
            Exit Function
        End If

        If frmAddEditLine.txtAuthUser.Text.Length = 0 Then
            m = strCaptionTexts(981)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmAddEditLine.txtAuthUser.Focus()
            SaveLine = False
            Exit Function
        End If

        If frmAddEditLine.txtPassword.Text.Length = 0 Then
            m = strCaptionTexts(982)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmAddEditLine.txtPassword.Focus()
            SaveLine = False
            Exit Function
        End If

        If frmAddEditLine.txtDomainRealm.Text.Length = 0 Then
            m = strCaptionTexts(983)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmAddEditLine.txtDomainRealm.Focus()
            SaveLine = False
            Exit Function
        End If

        If frmAddEditLine.ListBoxEnableCodec.Items.Count = 0 Then
            m = strCaptionTexts(984)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SaveLine = False
            Exit Function
        End If

        If frmLineConfig.RadioConnectToUser.Checked = True Then
            If frmLineConfig.cmbConnectToUser.SelectedIndex = -1 Then
                m = strCaptionTexts(985)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Opens the combo's list instead of just focusing it, so the user sees the
                ' choices.
                frmLineConfig.cmbConnectToUser.DroppedDown = True
                SaveLine = False
                Exit Function
            End If
        End If

        If frmLineConfig.RadioPutInQueue.Checked = True Then
            If frmLineConfig.cmbQueue.SelectedIndex = -1 Then
                m = strCaptionTexts(986)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmLineConfig.cmbQueue.DroppedDown = True
                SaveLine = False
                Exit Function
            End If
        End If

        'intiCodecs
        '
        Dim codecObj As New cCodec
        ' ret is the codec number string later stored in the Codec field.
        ret = ""
        For cPos = 0 To frmAddEditLine.ListBoxEnableCodec.Items.Count - 1
            ret = ret & codecObj.GetCodecNo(CStr(frmAddEditLine.ListBoxEnableCodec.Items(cPos)))
        Next
        'Erst mal prüfen ob der Eintrag schon existiert ?
        Dim RecordExist = False
        ' A stored row with this line ID selects the overwrite path, also when the line was
        ' renamed. Otherwise a new row is added.
        Login = New Recordset
        Dim cmdLine As New Command
        cmdLine.ActiveConnection = oConn
        ' Val on the stored column compares numerically, so a stored "007" matches line ID 7. The
        ' ID is passed as a text parameter.
        cmdLine.CommandText = "select * from ExtLine_Table Where Val(LineID) = ?"
        cmdLine.Parameters.Append(cmdLine.CreateParameter("LineID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, CStr(mLineID)))
        Login.Open(cmdLine, , CursorTypeEnum.adOpenDynamic,
        LockTypeEnum.adLockOptimistic)
        If Not Login.EOF Then
            RecordExist = True
        End If
        ' Insert path. A name already used by another row is refused before the confirmation is
        ' shown. If the user answers No, control falls through to the final False.
        If RecordExist = False Then
            Try
                Login = New Recordset
                SQL = "select * from ExtLine_Table"
                SQL = SQL & " Where LineName = '" & Replace(frmAddEditLine.txtLineName.Text, "'", "''") & "'"
                Login.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
                LockTypeEnum.adLockOptimistic)
                If Not Login.EOF Then
                    m = strCaptionTexts(996)
                    MsgBox(m, vbOKOnly + vbCritical, strCaptionTexts(505))
                    SaveLine = False
                    Exit Function
                End If
                m = strCaptionTexts(987)
                jn = MsgBox(m, vbYesNo + vbQuestion, strCaptionTexts(505))
                If jn = vbYes Then
                    ExtLine = New Recordset
                    SQL = "select * from ExtLine_Table"
                    ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
                    LockTypeEnum.adLockOptimistic)
                    ' AddNew positions ExtLine on a blank row. SaveLineDatos fills it through the
                    ' shared ExtLine variable, and Update commits it.
                    ExtLine.AddNew()
                    Call SaveLineDatos(ret)

                    ExtLine.Update()

                    ' The list is reloaded only after the commit, so it shows the new row.
                    frmLinesList.ReadLines()

                    m = strCaptionTexts(988)
                    MsgBox(m, vbInformation + vbOKOnly, strCaptionTexts(509))
                    SaveLine = True
                    Exit Function
                End If
            Catch ex As Exception
                m = strCaptionTexts(989) & vbCrLf
                m = m & ex.ToString
                MsgBox(m, vbCritical + vbOKOnly, strCaptionTexts(505))
                SaveLine = False
                Exit Function
            End Try

        End If
        ' Overwrite path. If the user answers No, the method returns False. If the row is gone by
        ' the time of the second query, control falls through to the final False.
        If RecordExist = True Then
            Try
                m = strCaptionTexts(508)
                jn = MsgBox(m, vbYesNo + vbExclamation, strCaptionTexts(505))
                If jn = vbYes Then
                    ExtLine = New Recordset
                    SQL = "select * from ExtLine_Table"
                    SQL = SQL & " Where Val(LineID) = '" & mLineID & "'"
                    ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
                    LockTypeEnum.adLockOptimistic)
                    If Not ExtLine.EOF Then
                        ExtLine.Update()
                        SaveLineDatos(ret)
                        ExtLine.Update()
                        frmLinesList.ReadLines()
                        m = strCaptionTexts(990)
                        MsgBox(m, vbInformation + vbOKOnly, strCaptionTexts(509))
                        SaveLine = True
                        Exit Function
                    End If
                Else
                    SaveLine = False
                    Exit Function
                End If
            Catch ex As Exception
                m = strCaptionTexts(991) & vbCrLf
                m = m & ex.ToString
                MsgBox(m, vbCritical + vbOKOnly, strCaptionTexts(505))
                SaveLine = False
                Exit Function
            End Try
        End If

        ' Reached when the user declines the insert, or when the update query finds no row.
        SaveLine = False

    End Function

    ''' <summary>
    ''' Copies the form values into the current row of ExtLine. The caller must have ExtLine open on
    ''' the target row and must call Update afterwards.
    ''' </summary>
    Private Sub SaveLineDatos(ByVal sCodec As String)

        ' LineID is stored as the number Val yields, not as the typed text.
        ExtLine.Fields("LineID").Value = Val(frmAddEditLine.txtLineID.Text)
        ExtLine.Fields("LineName").Value = frmAddEditLine.txtLineName.Text
        ExtLine.Fields("TelNb").Value = frmAddEditLine.txtTelNb.Text
        ExtLine.Fields("AuthUser").Value = frmAddEditLine.txtAuthUser.Text
        Dim strPass As String
        strPass = frmAddEditLine.txtPassword.Text
        ' Only the result of Encrypt is stored, never the typed password.
        strPass = Encrypt(strPass)
        ExtLine.Fields("Password").Value = strPass
        ExtLine.Fields("DomainRealm").Value = frmAddEditLine.txtDomainRealm.Text
        ' The auth user is also written to UserName and DisplayName, and the domain to Proxy.
        ExtLine.Fields("UserName").Value = frmAddEditLine.txtAuthUser.Text
        ExtLine.Fields("DisplayName").Value = frmAddEditLine.txtAuthUser.Text
        ExtLine.Fields("Proxy").Value = frmAddEditLine.txtDomainRealm.Text
        If frmAddEditLine.CheckBoxRegLine.Checked = True Then
            ExtLine.Fields("RegOnStartUp").Value = True
        Else
            ExtLine.Fields("RegOnStartUp").Value = False
        End If
        ExtLine.Fields("Codec").Value = sCodec

        ' IncallType codes are 0 reject, 1 user, 2 ring group, 4 queue and 5 automatic operator.
        ' IncallTo holds the chosen combo text, or is empty for reject. If no option is checked,
        ' both fields keep the row's current values. If more than one is checked, the later check
        ' wins.
        If frmLineConfig.RadioRejectCall.Checked = True Then
            ExtLine.Fields("IncallType").Value = "0"
            ExtLine.Fields("IncallTo").Value = ""
        End If
        If frmLineConfig.RadioConnectToUser.Checked = True Then
            ExtLine.Fields("IncallType").Value = "1"
            ExtLine.Fields("IncallTo").Value = frmLineConfig.cmbConnectToUser.Text
        End If
        If frmLineConfig.RadioRingAllTelephones.Checked = True Then
            ExtLine.Fields("IncallType").Value = "2"
            ExtLine.Fields("IncallTo").Value = frmLineConfig.cmbRingGroup.Text
        End If
        If frmLineConfig.RadioPutInQueue.Checked = True Then
            ExtLine.Fields("IncallType").Value = "4"
            ExtLine.Fields("IncallTo").Value = frmLineConfig.cmbQueue.Text
        End If
        If frmLineConfig.RadioAutomaticOperator.Checked = True Then
            ExtLine.Fields("IncallType").Value = "5"
            ExtLine.Fields("IncallTo").Value = frmLineConfig.cmbAutOperator.Text
        End If
        ExtLine.Fields("LineType").Value = "Line"
    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes the row for this ID, unregisters the line, resets the forms
    ''' and returns to the list. The stored name replaces the passed name, so RemoveLine gets the
    ''' name from the database.
    ''' </summary>
    Sub DeleteLine(ByVal mLineID As Integer, ByVal sLineName As String)

        Try
            m = strCaptionTexts(992) & " " & sLineName & " ?"
            jn = MsgBox(m, vbYesNo, Nothing)
            If jn = vbYes Then

                ExtLine = New Recordset
                SQL = "select * from ExtLine_Table"
                SQL = SQL & " Where Val(LineID) = '" & mLineID & "'"
                ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic,
        LockTypeEnum.adLockOptimistic)
                ' A missing row shows caption 994 and returns before the running state is touched.
                ' Any exception shows the same caption.
                If Not ExtLine.EOF Then
                    sLineName = ExtLine.Fields("LineName").Value.ToString
                    ExtLine.Delete()
                Else
                    m = strCaptionTexts(994)
                    MsgBox(m, vbOKOnly, strCaptionTexts(505))
                    Exit Sub
                End If

                frmStart.RemoveLine(mLineID, sLineName)

                ' ClearLine may itself show a message and switch views when no logins are loaded.
                ClearLine()

                frmLinesList.ReadLines()

                m = strCaptionTexts(993)
                MsgBox(m, vbOKOnly, strCaptionTexts(509))
                frmLineMain.Visible = False
                frmLinesList.Visible = True
                frmAddEditLine.Visible = False
                frmLineConfig.Visible = False
            End If
        Catch ex As Exception
            m = strCaptionTexts(994)
            MsgBox(m, vbOKOnly, strCaptionTexts(505))
        End Try
    End Sub

End Class
