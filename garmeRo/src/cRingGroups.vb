''' <summary>
''' Keeps ring groups in RingGroups_Table as one row per member, all sharing the group name and
''' process mode, with Priority holding the member's position in the list. CheckSaveRingGroups
''' validates frmRingGroups and asks whether an existing name should be overwritten, which sets
''' mRingGroupFindFlag. SaveRingGroup then either adds rows or deletes the group's rows and writes
''' them again. ReadRingGroups fills the grid with one line per name and mode, and NewRingGroup
''' resets the form and reloads the logins that can be added. All methods work through the shared
''' RingGroups and Login recordsets, the oConn connection and the form's default instance.
''' </summary>
Public Class cRingGroups
    Dim SQL As String = ""
    ''' <summary>
    ''' Set to True when the user agrees to overwrite a group name that already exists;
    ''' SaveRingGroup reads it to choose between adding rows and replacing them.
    ''' </summary>
    Private mRingGroupFindFlag As Boolean = False

    Sub CheckSaveRingGroups()
        Dim SaveOK As Boolean = False
        Dim ff As frmRingGroups = frmRingGroups

        RingGroups = New ADODB.Recordset
        SQL = "select RingGroupName, Extension, Name, ProcessMode from RingGroups_Table"
        ' Single quotes in the name are doubled, so a name like O'Neil is sent as 'O''Neil' and
        ' the SQL string stays valid.
        SQL += " Where RingGroupName = '" & Replace(ff.txtRingGroupName.Text, "'", "''") & "'"
        RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Any matching row means the group exists; the recordset is closed before the prompt so no
        ' cursor stays open while the dialog waits.
        Dim NameExists As Boolean = Not RingGroups.EOF
        RingGroups.Close()
        If NameExists Then
            m = strCaptionTexts(1114) & " " & ff.txtRingGroupName.Text & vbCrLf
            m += strCaptionTexts(1115)
            jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
            ' Yes switches SaveRingGroup to replace mode, and No leaves without saving anything.
            If jn = vbYes Then
                mRingGroupFindFlag = True
            Else
                Exit Sub
            End If
        End If
        If ff.txtRingGroupName.Text.Length = 0 Then
            m = strCaptionTexts(1116)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ff.txtRingGroupName.Focus()
            Exit Sub
        End If
        ' A group needs at least one member, otherwise the save would write no rows at all.
        If ff.lstMembers.Items.Count = 0 Then
            m = strCaptionTexts(1117)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ff = Nothing
        '
        Dim SavedGroupName As String = frmRingGroups.txtRingGroupName.Text
        SaveOK = Me.SaveRingGroup()
        If SaveOK Then
            LogStatus("Ring Group " & SavedGroupName & " updated")
            ShowSystemMessages("Ring Group " & SavedGroupName & " updated")
            ' SaveRingGroup already reloaded the grid and reset the form on success, so when
            ' bStatusRun is set this repeats that work and logs the reset.
            If bStatusRun Then
                ReadRingGroups()
                NewRingGroup()
                LogStatus("Ring Group " & SavedGroupName & " reseted")
                ShowSystemMessages("Ring Group " & SavedGroupName & " reseted")
            End If
        Else
            LogStatus("Ring Group " & frmRingGroups.txtRingGroupName.Text & " NOT updated")
            ShowSystemMessages("Ring Group " & frmRingGroups.txtRingGroupName.Text & " NOT updated")
        End If
    End Sub

    ''' <summary>
    ''' Returns True after every member is written, or False after showing an error message if any
    ''' ADO call throws. Each member becomes one row, and Priority is its index in lstMembers, so
    ''' the first listed member gets 0.
    ''' </summary>
    Function SaveRingGroup() As Boolean
        Dim i As Integer = -1
        Dim ff As frmRingGroups = frmRingGroups
        Dim RingGroupName As String = ""
        Dim Extension As String = ""
        Dim Name As String = ""
        Dim Priority As Integer = -1
        Dim ProcessMode As String = ""

        If mRingGroupFindFlag = False Then
            Try
                RingGroups = New ADODB.Recordset
                SQL = "select RingGroupName, Extension, Name, Priority,  ProcessMode from RingGroups_Table"
                RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                For i = 0 To ff.lstMembers.Items.Count - 1
                    RingGroups.AddNew()
                    RingGroupName = ff.txtRingGroupName.Text
                    ' The extension comes from the item text and the display name from its second
                    ' column, the same layout that NewRingGroup builds.
                    ff.lstMembers.Items(i).Selected = True
                    Extension = ff.lstMembers.SelectedItems(0).Text
                    Name = ff.lstMembers.SelectedItems(0).SubItems(1).Text
                    Priority = i
                    ' The integer SelectedIndex is stored as text, so the second entry is saved as
                    ' "1"; ReadRingGroups turns "0" and "1" back into captions.
                    ProcessMode = ff.cmbProcessMode.SelectedIndex
                    RingGroups.Fields("RingGroupName").Value = RingGroupName
                    RingGroups.Fields("Extension").Value = Extension
                    RingGroups.Fields("Name").Value = Name
                    RingGroups.Fields("Priority").Value = Priority
                    RingGroups.Fields("ProcessMode").Value = ProcessMode
                    RingGroups.Update()
                Next
                RingGroups.Close()
                If ProcessMode = "0" Then
                    ProcessMode = strCaptionTexts(1112)
                End If
                If ProcessMode = "1" Then
                    ProcessMode = strCaptionTexts(1113)
                End If
                ' On success a message is shown, then the grid is reloaded and the form cleared,
                ' before True is returned.
                m = strCaptionTexts(1121)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
                ReadRingGroups()
                NewRingGroup()
            Catch ex As Exception
                m = strCaptionTexts(1118)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                SaveRingGroup = False
                Exit Function
            End Try
            SaveRingGroup = True
        ElseIf mRingGroupFindFlag = True Then
            ' Replace mode deletes every row with this name and then inserts the current members
            ' the same way as add mode. If the inserts fail after the deletes, the old rows are
            ' already gone.
            Try
                RingGroups = New ADODB.Recordset
                SQL = "select RingGroupName from RingGroups_Table"
                SQL += " Where RingGroupName = '" & Replace(ff.txtRingGroupName.Text, "'", "''") & "'"
                RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Not RingGroups.EOF Then
                    ' The EOF check comes first because Do...Loop While runs its body once before
                    ' it tests the condition.
                    Do
                        RingGroups.Delete()
                        RingGroups.MoveNext()
                    Loop While Not RingGroups.EOF
                End If
                RingGroups.Close()
                RingGroups = New ADODB.Recordset
                SQL = "select RingGroupName, Extension, Name, Priority,  ProcessMode from RingGroups_Table"
                RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                For i = 0 To ff.lstMembers.Items.Count - 1
                    RingGroups.AddNew()
                    RingGroupName = ff.txtRingGroupName.Text
                    ff.lstMembers.Items(i).Selected = True
                    Extension = ff.lstMembers.SelectedItems(0).Text
                    Name = ff.lstMembers.SelectedItems(0).SubItems(1).Text
                    Priority = i
                    ProcessMode = ff.cmbProcessMode.SelectedIndex
                    RingGroups.Fields("RingGroupName").Value = RingGroupName
                    RingGroups.Fields("Extension").Value = Extension
                    RingGroups.Fields("Name").Value = Name
                    RingGroups.Fields("Priority").Value = Priority
                    RingGroups.Fields("ProcessMode").Value = ProcessMode
                    RingGroups.Update()
                Next
                RingGroups.Close()
                If ProcessMode = "0" Then
                    ProcessMode = strCaptionTexts(1112)
                End If
                If ProcessMode = "1" Then
                    ProcessMode = strCaptionTexts(1113)
                End If
                m = strCaptionTexts(1120)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(509))
                ReadRingGroups()
                NewRingGroup()
            Catch ex As Exception
                m = strCaptionTexts(1119)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                SaveRingGroup = False
                Exit Function
            End Try
        End If
        SaveRingGroup = True
    End Function

    ''' <summary>
    ''' Clears the name, selects the first process mode and rebuilds both list views. ListView.Clear
    ''' also removes the columns, so each call adds them again: 40 pixels for the login or extension
    ''' and 140 for the name, with no header.
    ''' </summary>
    Sub NewRingGroup()
        Dim ff As frmRingGroups = frmRingGroups
        Dim lv As ListView

        ff.txtRingGroupName.Text = ""
        ff.cmbProcessMode.SelectedIndex = 0
        ff.lstMembers.Clear()
        lv = ff.lstMembers
        lv.View = View.Details
        lv.Columns.Add("", 40)
        lv.Columns.Add("", 140)
        lv.HeaderStyle = ColumnHeaderStyle.None
        lv.Scrollable = False
        lv = Nothing
        '
        ff.lstAllAvailable.Clear()
        lv = ff.lstAllAvailable
        lv.View = View.Details
        lv.Columns.Add("", 40)
        lv.Columns.Add("", 140)
        lv.HeaderStyle = ColumnHeaderStyle.None
        lv.Scrollable = False
        lv = Nothing

        Login = New ADODB.Recordset
        SQL = "select Login, Nombre from Login_Table"
        SQL += " Order By Login"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not Login.EOF Then
            Do
                Dim item As ListViewItem
                ' Login goes in the item text and Nombre in the first subitem, so items moved to
                ' lstMembers have the Text and SubItems(1) layout that SaveRingGroup reads.
                item = ff.lstAllAvailable.Items.Add(Login.Fields("Login").Value.ToString)
                item.SubItems.Add(Login.Fields("Nombre").Value.ToString)
                item = Nothing
                Login.MoveNext()
            Loop While Not Login.EOF
        End If
        Login.Close()
        ff = Nothing
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then deletes every row with the entered name. The grid and form
    ''' are refreshed only when matching rows existed; otherwise the form is left as it is.
    ''' </summary>
    Sub DeleteRingGroup()
        m = strCaptionTexts(1103) & " " & frmRingGroups.txtRingGroupName.Text & " ?"
        jn = MsgBox(m, vbYesNo, strCaptionTexts(505))
        If jn = vbYes Then
            RingGroups = New ADODB.Recordset
            SQL = "select RingGroupName from RingGroups_Table"
            SQL += " Where RingGroupName = '" & Replace(frmRingGroups.txtRingGroupName.Text, "'", "''") & "'"
            RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not RingGroups.EOF Then
                Do
                    RingGroups.Delete()
                    RingGroups.MoveNext()
                Loop While Not RingGroups.EOF
                RingGroups.Close()
                ReadRingGroups()
                NewRingGroup()
            Else
                RingGroups.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Group By collapses each group's member rows into one grid row per name and mode pair, so a
    ''' group whose rows hold different modes shows up once for each mode. The first grid column is
    ''' left empty.
    ''' </summary>
    Sub ReadRingGroups()
        Dim RingGroupName As String = ""
        Dim ProcessMode As String = ""
        Dim Priority As Integer = 0
        Dim Extension As String = ""
        Dim Name As String = ""

        frmRingGroups.grdRingGroupList.Rows.Clear()
        '
        RingGroups = New ADODB.Recordset
        SQL = "select RingGroupName, ProcessMode from RingGroups_Table"
        SQL += " Group by RingGroupName, ProcessMode"
        SQL += " Order by RingGroupName ASC"
        RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not RingGroups.EOF Then
            Do
                RingGroupName = RingGroups.Fields("RingGroupName").Value.ToString
                ProcessMode = RingGroups.Fields("ProcessMode").Value.ToString
                ' Only "0" and "1" are mapped to caption texts; any other stored value is shown as
                ' it is.
                If ProcessMode = "0" Then
                    ProcessMode = strCaptionTexts(1112)
                End If
                If ProcessMode = "1" Then
                    ProcessMode = strCaptionTexts(1113)
                End If
                frmRingGroups.grdRingGroupList.Rows.Add("", RingGroupName, ProcessMode)
                RingGroups.MoveNext()
            Loop While Not RingGroups.EOF
        End If
        RingGroups.Close()
    End Sub

End Class
