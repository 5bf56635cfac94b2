''' <summary>
''' Sets up, saves and deletes gateway records in ExtLine_Table by reading and writing the controls
''' of frmAddEditGateway and frmGatewayConfig. ClearFields resets both forms, moves a fixed set of
''' default codecs into the enabled list and proposes the next LineID, and the Read methods fill the
''' destination combo boxes from their tables. ReadLogins has to fill cmbConnectToUser before
''' ClearFields runs, because an empty combo makes ClearFields stop and return to the gateway list.
''' CheckSaveGateway validates and stores the record through SaveGateway, which fills the shared
''' ExtLine recordset through SaveGatewayDatos. When bStatusRun is set, it then removes the gateway
''' from frmStart and adds it again with the new settings.
''' </summary>
Public Class cGatewayConfig
    ''' <summary>
    ''' Query text shared by every method here; each query overwrites it just before opening its
    ''' recordset.
    ''' </summary>
    Private SQL As String = ""

    Public Sub ClearFields()
        With frmAddEditGateway
            .txtGatewayID.Text = ""
            .txtGatewayName.Text = ""
            .txtTelNb.Text = ""
            .txtAuthUser.Text = ""
            .txtPassword.Text = ""
            .txtGatewayIP.Text = ""
            .CheckBoxRegGateway.Checked = True
        End With

        With frmGatewayConfig
            .RadioRejectCall.Checked = False
            .RadioConnectToUser.Checked = True
            .RadioPutInQueue.Checked = False
            .RadioAutomaticOperator.Checked = False
        End With

        Dim nCount As Integer

        ' Count minus one, so -1 means ReadLogins found no rows in Login_Table and there is no
        ' user to preselect for the default connect-to-user routing.
        nCount = frmGatewayConfig.cmbConnectToUser.Items.Count - 1

        ' With no users the form cannot be filled sensibly, so the message is shown and the view
        ' returns to the gateway list. The codec lists and the proposed ID are left untouched.
        If nCount = -1 Then
            m = strCaptionTexts(1521)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            frmGatewayMain.Visible = False
            frmGatewayList.Visible = True
            frmAddEditGateway.Visible = False
            frmGatewayConfig.Visible = False
        Else
            frmGatewayConfig.cmbConnectToUser.SelectedIndex = 0
            ' The automatic operator table may be empty, and setting index 0 on an empty combo
            ' would throw, so it falls back to no selection.
            frmGatewayConfig.cmbAutOperator.SelectedIndex = If(frmGatewayConfig.cmbAutOperator.Items.Count > 0, 0, -1)
            frmAddEditGateway.ListBoxEnableCodec.Items.Clear()
            frmAddEditGateway.ListBoxDisableCodec.Items.Clear()

            frmGatewayMain.TabCtrlMain.SelectedIndex = 0

            Dim i As Integer
            Dim sCodecList As String
            Dim objCodec As cCodec
            Dim sCodec As String
            Dim nEnd As Integer
            Dim nLineID As Integer
            Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")

            ' Each character is one codec number passed to GetCodecName, so "234" enables codecs
            ' 2, 3 and 4 by default.
            sCodecList = "234"
            frmAddEditGateway.ListBoxEnableCodec.Items.Clear()
            frmAddEditGateway.ListBoxDisableCodec.Items.Clear()

            objCodec = New cCodec
            ' Every codec 0 to 4 starts in the disabled list. The next loop moves the default ones
            ' across, so the disabled list ends with the names for 0 and 1.
            For i = 0 To 4
                frmAddEditGateway.ListBoxDisableCodec.Items.Add(objCodec.GetCodecName(Convert.ToString(i)))
            Next

            For i = 0 To sCodecList.Length - 1
                sCodec = objCodec.GetCodecName(sCodecList(i))
                frmAddEditGateway.ListBoxEnableCodec.Items.Add(sCodec)
                ' Remove matches by the name string, so this relies on GetCodecName returning the
                ' same text for "2" as it did for Convert.ToString(2) above.
                frmAddEditGateway.ListBoxDisableCodec.Items.Remove(sCodec)
            Next

            nLineID = 0

            ExtLine = New ADODB.Recordset
            SQL = "select * from ExtLine_Table"
            ' Sorting on the numeric value of LineID puts the highest ID last even when the stored
            ' values sort differently as text, which MoveLast relies on.
            SQL = SQL & " Order by Cdbl(LineID)"
            ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' An empty table starts numbering at 701. Otherwise the next ID is the highest plus
            ' one; for example, a last LineID of 705 proposes 706.
            If ExtLine.EOF = True Then
                nLineID = 701
                frmAddEditGateway.txtGatewayID.Text = nLineID
            Else
                ExtLine.MoveLast()
                nEnd = ExtLine.Fields.Item("LineID").Value

                nLineID = nEnd + 1
                frmAddEditGateway.txtGatewayID.Text = nLineID
            End If
        End If
    End Sub

    ''' <summary>
    ''' Items are appended to whatever the combo already holds. ReadAutOperator and ReadQueues clear
    ''' their combos first; this method and ReadRingGroups do not.
    ''' </summary>
    Public Sub ReadLogins()
        Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        Login = New ADODB.Recordset
        SQL = "select * from Login_Table"
        SQL = SQL & " Order By Login"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Login.EOF = False Then
            Do While Not Login.EOF
                frmGatewayConfig.cmbConnectToUser.Items.Add(Login.Fields.Item("Login").Value.ToString)
                Login.MoveNext()
            Loop
            ' The first login, in alphabetical order, becomes the default. With no rows the
            ' selection is left as it was.
            frmGatewayConfig.cmbConnectToUser.SelectedIndex = 0
        End If
    End Sub

    Public Sub ReadRingGroups()
        Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        RingGroups = New ADODB.Recordset
        SQL = "select RingGroupName from RingGroups_Table"
        ' Grouping on the name gives one combo entry per distinct ring group, even when the table
        ' has several rows for a group.
        SQL = SQL & " Group By RingGroupName"
        SQL = SQL & " Order By RingGroupName"
        RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If RingGroups.EOF = False Then
            Do While Not RingGroups.EOF
                frmGatewayConfig.cmbRingGroup.Items.Add(RingGroups.Fields.Item("RingGroupName").Value.ToString)
                RingGroups.MoveNext()
            Loop
            frmGatewayConfig.cmbRingGroup.SelectedIndex = 0
        End If
    End Sub

    Public Sub ReadAutOperator()
        frmGatewayConfig.cmbAutOperator.Items.Clear()
        Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        AutOperator = New ADODB.Recordset
        SQL = "select AutOperatorName from AutOperator_Table"
        AutOperator.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If AutOperator.EOF = False Then
            Do While Not AutOperator.EOF
                ' Names are trimmed before they are added, so padded values in the table show
                ' without trailing spaces.
                frmGatewayConfig.cmbAutOperator.Items.Add(Trim(AutOperator.Fields.Item("AutOperatorName").Value.ToString))
                AutOperator.MoveNext()
            Loop
            frmGatewayConfig.cmbAutOperator.SelectedIndex = 0
        End If
    End Sub

    Public Sub ReadQueues()
        frmGatewayConfig.cmbQueue.Items.Clear()
        Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        Queue = New ADODB.Recordset
        SQL = "select QueueName from Queue_Table"
        Queue.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Queue.EOF = False Then
            Do While Not Queue.EOF
                frmGatewayConfig.cmbQueue.Items.Add(Queue.Fields.Item("QueueName").Value.ToString)
                Queue.MoveNext()
            Loop
            frmGatewayConfig.cmbQueue.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The nGatewayID parameter is used only to look up the stored name. The ID used for frmStart
    ''' is read again from txtGatewayID.
    ''' </summary>
    Public Sub CheckSaveGateway(nGatewayID As Integer)
        Dim bSaveGateway As Boolean
        Dim nExtLineID As Integer = 0
        Dim sExtLineName As String = ""
        Dim sDisplayName As String = ""
        Dim sUsername As String = ""
        Dim sPassword As String = ""
        Dim sGatewayIP As String = ""
        Dim sCodec As String = ""
        Dim nIncallType As Integer = 0
        Dim sIncallTo As String = ""
        Dim objCodec = New cCodec

        ' The stored name is read before saving, so an edited gateway can be found by its old name.
        Dim sOldGatewayName As String = StoredLineName(nGatewayID, frmAddEditGateway.txtGatewayName.Text)

        'Save gateway
        bSaveGateway = SaveGateway(nGatewayID)

        ' Validation failure, a declined confirmation or a database error all stop here, so
        ' frmStart is never touched for a record that was not written.
        If bSaveGateway = False Then Exit Sub

        ' The running line list in frmStart and the dial plan combo are updated only while
        ' bStatusRun is True. Otherwise only the database row changes.
        If bStatusRun = True Then
            nExtLineID = Val(frmAddEditGateway.txtGatewayID.Text)
            sExtLineName = frmAddEditGateway.txtGatewayName.Text

            ' Removing first and then adding keeps a single entry per name, and the entry moves to
            ' the end of the list. Removing a name that is not in the list has no effect.
            frmDialPlan.ComboLine.Items.Remove(sExtLineName)
            frmDialPlan.ComboLine.Items.Add(sExtLineName)

            'Remove from garmeRo if gateway exist
            If nExtLineID > 0 Then frmStart.RemoveGateway(nExtLineID, sOldGatewayName)

            'Add gateway
            sDisplayName = frmAddEditGateway.txtGatewayName.Text
            ' The incoming-call target passed to frmStart is the auth user text, whatever routing
            ' radio button is selected.
            sIncallTo = frmAddEditGateway.txtAuthUser.Text
            sUsername = frmAddEditGateway.txtAuthUser.Text
            Dim sAuthUser As String = ""
            Dim sAuthDomain As String = ""
            sPassword = frmAddEditGateway.txtPassword.Text
            sGatewayIP = frmAddEditGateway.txtGatewayIP.Text
            Dim sHostName As String = frmAddEditGateway.txtGatewayIP.Text
            If frmGatewayConfig.RadioAutomaticOperator.Checked = True Then
                nIncallType = PEER_TYPE_AUTOPERATOR
            End If
            If frmGatewayConfig.RadioPutInQueue.Checked Then
                nIncallType = PEER_TYPE_QUEUE
            End If

            Dim i As Integer

            ' The codec string is built the same way as in SaveGateway, so the running line gets
            ' the codec order the user arranged in the enabled list.
            For i = 0 To frmAddEditGateway.ListBoxEnableCodec.Items.Count - 1
                sCodec = sCodec & objCodec.GetCodecNo(frmAddEditGateway.ListBoxEnableCodec.Items.Item(i))
            Next

            If frmStart.AddGateway(nExtLineID, sExtLineName, sDisplayName, sIncallTo,
                                   sUsername, sPassword,
                                   sGatewayIP, sHostName, sCodec) = False Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after a row has been inserted or updated and the gateway list has been
    ''' reloaded. Every failed check, declined prompt or exception shows a message and returns
    ''' False.
    ''' </summary>
    Private Function SaveGateway(ByVal mLineID As Integer) As Boolean
        Dim nExtLineID As Integer = 0
        Dim SaveNewLine As Boolean = False
        Dim lc As Integer
        Dim sUpdateDB As String = ""

        With frmAddEditGateway
            ' The checks run in form order, and the first empty field stops the save and takes the
            ' focus, so the user fixes one field at a time.
            If .txtGatewayID.Text.Length = 0 Then
                m = strCaptionTexts(1465)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .txtGatewayID.Focus()
                Return False
            End If
            If .txtGatewayName.Text.Length = 0 Then
                m = strCaptionTexts(1466)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .txtGatewayName.Focus()
                Return False
            End If
            If .txtAuthUser.Text.Length = 0 Then
                m = strCaptionTexts(1467)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .txtAuthUser.Focus()
                Return False
            End If
            If .txtPassword.Text.Length = 0 Then
                m = strCaptionTexts(1468)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .txtPassword.Focus()
                Return False
            End If
            If .txtGatewayIP.Text.Length = 0 Then
                m = strCaptionTexts(1469)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .txtGatewayIP.Focus()
                Return False
            End If
            ' At least one enabled codec is required, because the codec column stores the
            ' concatenated codec numbers.
            If .ListBoxEnableCodec.Items.Count = 0 Then
                m = strCaptionTexts(1470)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .txtGatewayIP.Focus()
                Return False
            End If

            Dim objCodec = New cCodec
            Dim sCodecList As String = ""


            ' For example, enabled entries whose numbers are 2 and 4, in that order, give "24".
            ' The order of the list becomes the stored preference order.
            For lc = 0 To .ListBoxEnableCodec.Items.Count - 1
                sCodecList = sCodecList & objCodec.GetCodecNo(.ListBoxEnableCodec.Items.Item(lc))
            Next

            sUpdateDB = sCodecList
        End With

        'Connect to resorce
        With frmGatewayConfig
            'Check field
            If .RadioConnectToUser.Checked = True Then
                ' Only the two routings that need a selection are checked here. Ring group and
                ' automatic operator are saved with whatever their combo text holds.
                If .cmbConnectToUser.SelectedIndex = -1 Then
                    m = strCaptionTexts(985)
                    MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .cmbConnectToUser.DroppedDown = True
                    Return False
                End If
            End If
            If .RadioPutInQueue.Checked = True Then
                If .cmbQueue.SelectedIndex = -1 Then
                    m = strCaptionTexts(986)
                    MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .cmbQueue.DroppedDown = True
                    Return False
                End If
            End If
        End With

        Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        ExtLine = New ADODB.Recordset

        SQL = "select * from ExtLine_Table"
        ' Val reads the leading number of the ID text, so "706abc" looks up 706. Text with no
        ' leading digits gives 0.
        SQL = SQL & " Where Cdbl(LineID) = '" & Val(frmAddEditGateway.txtGatewayID.Text) & "'"

        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' No matching row means a new gateway. The recordset is closed at once because each save
        ' path below opens its own.
        Dim bNewGateway As Boolean = ExtLine.EOF
        ExtLine.Close()

        With frmAddEditGateway
            If bNewGateway = True Then
                m = strCaptionTexts(1451)
                jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
                ' SaveNewLine False means the insert path and True means the update path, the
                ' reverse of what the name suggests. Answering No at either prompt cancels without
                ' writing anything.
                If jn = vbYes Then SaveNewLine = False Else Return False
            Else
                m = strCaptionTexts(1452)
                jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
                If jn = vbYes Then SaveNewLine = True Else Return False
            End If

            With frmAddEditGateway
                Try
                    If SaveNewLine = False Then
                        ExtLine = New ADODB.Recordset
                        SQL = "select * from ExtLine_Table"

                        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                        ' AddNew creates the empty row that SaveGatewayDatos fills. Update then
                        ' writes it.
                        ExtLine.AddNew()

                        SaveGatewayDatos(sUpdateDB)

                        ExtLine.Update()
                        ExtLine.Close()

                        frmGatewayList.ReadGateways()

                        m = strCaptionTexts(1512)
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))

                        Return True
                    End If
                Catch ex As Exception
                    m = strCaptionTexts(1509)
                    MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                    Return False
                End Try

                Try
                    If SaveNewLine = True Then
                        ExtLine = New ADODB.Recordset
                        SQL = "select * from ExtLine_Table"
                        ' The update path looks up the row again by the same Val-parsed ID, so
                        ' SaveGatewayDatos writes into the existing record.
                        SQL = SQL & " Where Cdbl(LineID) = '" & Val(frmAddEditGateway.txtGatewayID.Text) & "'"

                        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                        ExtLine.Update()

                        SaveGatewayDatos(sUpdateDB)

                        ExtLine.Update()
                        ExtLine.Close()

                        frmGatewayList.ReadGateways()

                        m = strCaptionTexts(1511)
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))

                        Return True
                    End If
                Catch ex As Exception
                    m = strCaptionTexts(1510)
                    MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                    Return False
                End Try

            End With
        End With

        Return False

    End Function

    ''' <summary>
    ''' Writes into the current row of the shared ExtLine recordset. The caller must have opened it
    ''' and positioned it with AddNew or on the found row, and must call Update afterwards.
    ''' </summary>
    Private Sub SaveGatewayDatos(ByVal sCodecList As String)
        Dim sPassword As String
        With frmAddEditGateway
            ExtLine.Fields.Item("LineID").Value = .txtGatewayID.Text
            ExtLine.Fields.Item("LineName").Value = .txtGatewayName.Text
            ExtLine.Fields.Item("TelNb").Value = .txtTelNb.Text
            ExtLine.Fields.Item("AuthUser").Value = .txtAuthUser.Text
            sPassword = .txtPassword.Text
            ' Only the output of Encrypt is stored, so code that reads Password must reverse it.
            sPassword = Encrypt(sPassword)
            ExtLine.Fields.Item("Password").Value = sPassword
            ' The gateway address is written to both DomainRealm and Proxy, and the auth user to
            ' both AuthUser and UserName, so those pairs always match after a save from this form.
            ExtLine.Fields.Item("DomainRealm").Value = .txtGatewayIP.Text
            ExtLine.Fields.Item("UserName").Value = .txtAuthUser.Text
            ExtLine.Fields.Item("DisplayName").Value = .txtGatewayName.Text
            ExtLine.Fields.Item("Proxy").Value = .txtGatewayIP.Text
            ExtLine.Fields.Item("RegOnStartUp").Value = .CheckBoxRegGateway.Checked
            ExtLine.Fields.Item("Codec").Value = sCodecList
            ExtLine.Fields.Item("LineType").Value = "ATA"
        End With

        With frmGatewayConfig
            ' IncallType codes written here are 0 reject, 1 user, 2 ring group, 4 queue and 5
            ' automatic operator. If several radios were checked, the last matching block would
            ' win. If none is checked, both fields keep their current values.
            If .RadioRejectCall.Checked Then
                ExtLine.Fields.Item("IncallType").Value = "0"
                ExtLine.Fields.Item("IncallTo").Value = ""
            End If

            If .RadioConnectToUser.Checked Then
                ExtLine.Fields.Item("IncallType").Value = "1"
                ExtLine.Fields.Item("IncallTo").Value = frmGatewayConfig.cmbConnectToUser.Text
            End If

            If .RadioRingAllTelephones.Checked Then
                ExtLine.Fields.Item("IncallType").Value = "2"
                ExtLine.Fields.Item("IncallTo").Value = frmGatewayConfig.cmbRingGroup.Text
            End If

            If .RadioPutInQueue.Checked Then
                ExtLine.Fields.Item("IncallType").Value = "4"
                ExtLine.Fields.Item("IncallTo").Value = frmGatewayConfig.cmbQueue.Text
            End If

            If .RadioAutomaticOperator.Checked Then
                ExtLine.Fields.Item("IncallType").Value = "5"
                ExtLine.Fields.Item("IncallTo").Value = frmGatewayConfig.cmbAutOperator.Text
            End If

        End With

    End Sub

    ''' <summary>
    ''' The row to delete is chosen by nGatewayID, while the confirmation text uses the name box and
    ''' frmStart receives sGatewayName. Callers must keep these consistent.
    ''' </summary>
    Public Sub DeleteGateway(nGatewayID As Integer, sGatewayName As String)

        With frmAddEditGateway
            Try
                m = strCaptionTexts(1453) & " " & .txtGatewayName.Text
                jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
                If jn = vbYes Then
                    Dim clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
                    ExtLine = New ADODB.Recordset
                    SQL = "select * from ExtLine_Table"
                    SQL = SQL & " Where Cdbl(LineID) = '" & nGatewayID & "'"

                    ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    ' A missing row shows a message and leaves frmStart and the visible forms
                    ' unchanged.
                    If ExtLine.EOF = False Then

                        ExtLine.Delete(ADODB.AffectEnum.adAffectCurrent)

                        ' The running line is removed only after the row delete succeeds. If the
                        ' delete throws, the Catch runs and RemoveLine is skipped.
                        frmStart.RemoveLine(nGatewayID, sGatewayName)

                        m = strCaptionTexts(1518)
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))

                        frmGatewayList.ReadGateways()
                        ' After a successful delete the edit screens are hidden and the reloaded
                        ' gateway list is shown, because the edited record no longer exists.
                        frmGatewayMain.Visible = False
                        frmGatewayList.Visible = True
                        frmAddEditGateway.Visible = False
                        frmGatewayConfig.Visible = False
                    Else
                        m = strCaptionTexts(994)
                        MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                    End If

                End If
            Catch ex As Exception
                m = strCaptionTexts(1520)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            End Try
        End With

    End Sub

End Class
