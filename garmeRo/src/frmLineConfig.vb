' Lets the user choose how an incoming call on a line is handled: rejected, sent to a user, rung
' on a ring group, queued, or passed to an automatic operator. Each radio button's CheckedChanged
' handler shows only the combo box for its choice, and its Click handler then drops that combo
' open. Closing a ring-group, queue or operator combo loads that entry's members from the database
' into a shared list shown at the combo's height. Save and delete read the line's ID and name from
' frmAddEditLine and hand them to the cLineConfig object.
Imports ADODB
Public Class frmLineConfig
    Private m_objLineConfig As New cLineConfig
    ''' <summary>
    ''' Shared SQL buffer, rebuilt from scratch by each Find* routine before it opens its recordset.
    ''' </summary>
    Dim SQL As String = ""
#Region "FORMAS Y DEFINICIONES DE SALIDA Y ENTRADA"

    ''' <summary>
    ''' Disposes the form on close, so its controls and the cLineConfig instance are released.
    ''' </summary>
    Private Sub frmLineConfig_FormClosed(sender As Object, _
                                       e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    Private Sub frmLineConfig_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor

        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(931))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(933))
        RadioRejectCall.Text = mLanguage.strCaptionTexts(971)
        RadioRingAllTelephones.Text = mLanguage.strCaptionTexts(972)
        RadioConnectToUser.Text = mLanguage.strCaptionTexts(974)
        RadioPutInQueue.Text = mLanguage.strCaptionTexts(975)
        RadioAutomaticOperator.Text = mLanguage.strCaptionTexts(995)

        ' The member list has two headerless columns (extension, then name or agent) and stays
        ' hidden until a ring group or queue is picked.
        With lstMembers
            lstMembers.Clear()
            With lstMembers
                .View = View.Details
                .Columns.Add("", 40)
                .Columns.Add("", 140)
                .HeaderStyle = ColumnHeaderStyle.None
                .Scrollable = True
                .Visible = False
            End With
        End With

        ' Digit, target and description columns for an automatic operator's DTMF menu; the
        ' captions come from the language table.
        With ListDigitDTMF
            ListDigitDTMF.Clear()
            ListDigitDTMF.Columns.Add(mLanguage.strCaptionTexts(425), 30, HorizontalAlignment.Center)
            ListDigitDTMF.Columns.Add(mLanguage.strCaptionTexts(426), 90, HorizontalAlignment.Center)
            ListDigitDTMF.Columns.Add(mLanguage.strCaptionTexts(427), 200, HorizontalAlignment.Left)
        End With
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As System.EventArgs) Handles cmdSave.Click
        ' Val reads the leading number, so "12abc" gives 12 and empty or non-numeric text gives 0.
        Dim intID As Integer = CInt(Val(frmAddEditLine.txtLineID.Text))
        m_objLineConfig.CheckSaveLine(intID)
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As System.EventArgs) Handles cmdDelete.Click
        Dim intID As Integer = CInt(Val(frmAddEditLine.txtLineID.Text))
        Dim strName As String = frmAddEditLine.txtLineName.Text
        m_objLineConfig.DeleteLine(intID, strName)
    End Sub

    Private Sub RadioConnectToUser_Click(sender As Object, e As System.EventArgs) Handles RadioConnectToUser.Click
        cmbConnectToUser.DroppedDown = True
    End Sub

    Private Sub RadioRingAllTelephones_Click(sender As Object, e As System.EventArgs) Handles RadioRingAllTelephones.Click

        Dim intMax As Integer = cmbRingGroup.Items.Count - 1

        ' An empty combo has Count 0, so intMax is -1. Setting RadioConnectToUser.Checked raises
        ' its CheckedChanged, which hides the ring-group combo and shows the user combo in its
        ' place.
        If intMax = -1 Then 'Sino hay grupos de timbre definidos
            m = mLanguage.strCaptionTexts(998)
            MsgBox(m, vbOKOnly, mLanguage.strCaptionTexts(505))
            RadioConnectToUser.Checked = True
            ' Index 0 is used as the default user.
            cmbConnectToUser.SelectedIndex = 0
        Else
            cmbRingGroup.DroppedDown = True
        End If
    End Sub

    Private Sub RadioAutomaticOperator_Click(sender As Object, e As System.EventArgs) Handles RadioAutomaticOperator.Click
        Dim intMax As Integer = cmbAutOperator.Items.Count - 1
        ' Same fallback as the ring-group choice, with a message about having no automatic
        ' operators.
        If intMax = -1 Then
            m = mLanguage.strCaptionTexts(999)
            MsgBox(m, vbOKOnly, mLanguage.strCaptionTexts(505))
            RadioConnectToUser.Checked = True
            cmbConnectToUser.SelectedIndex = 0
        Else
            cmbAutOperator.DroppedDown = True
        End If
    End Sub

    Private Sub RadioPutInQueue_Click(sender As Object, e As System.EventArgs) Handles RadioPutInQueue.Click
        Dim intMax As Integer = cmbQueue.Items.Count - 1
        ' Same fallback again, with a message about having no queues.
        If intMax = -1 Then
            m = mLanguage.strCaptionTexts(1000)
            MsgBox(m, vbOKOnly, mLanguage.strCaptionTexts(505))
            RadioConnectToUser.Checked = True
            cmbConnectToUser.SelectedIndex = 0
        Else
            cmbQueue.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' None of these handlers test Checked, so each also runs when its button is cleared.
    ''' </summary>
    Private Sub RadioRejectCall_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioRejectCall.CheckedChanged
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = False
        cmbQueue.Visible = False
        ListDigitDTMF.Visible = False
        cmbQueue.Visible = False
        lstMembers.Visible = False
    End Sub

    Private Sub RadioConnectToUser_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioConnectToUser.CheckedChanged
        cmbConnectToUser.Visible = True
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = False
        cmbQueue.Visible = False
        ListDigitDTMF.Visible = False
        cmbQueue.Visible = False
        lstMembers.Visible = False
    End Sub

    ''' <summary>
    ''' Only the combo boxes are switched here; the member and DTMF lists are shown or hidden by the
    ''' DropDownClosed handlers.
    ''' </summary>
    Private Sub RadioRingAllTelephones_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioRingAllTelephones.CheckedChanged
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = True
        cmbAutOperator.Visible = False
        cmbQueue.Visible = False

    End Sub

    Private Sub RadioAutomaticOperator_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioAutomaticOperator.CheckedChanged
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = True
        cmbQueue.Visible = False

    End Sub

    Private Sub RadioPutInQueue_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioPutInQueue.CheckedChanged
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = False
        cmbQueue.Visible = True

    End Sub

    ''' <summary>
    ''' lstMembers is moved to the ring-group combo's Top so it appears beside that combo, then
    ''' refilled for the chosen group.
    ''' </summary>
    Private Sub cmbRingGroup_DropDownClosed(sender As Object, e As System.EventArgs) Handles cmbRingGroup.DropDownClosed
        ListDigitDTMF.Visible = False
        cmbQueue.Visible = False
        lstMembers.Top = cmbRingGroup.Top
        lstMembers.Visible = True
        FindRingGroupMember(cmbRingGroup.Text)
    End Sub

    ''' <summary>
    ''' ListDigitDTMF takes the combo's Top and is filled with the chosen operator's digit map.
    ''' </summary>
    Private Sub cmbAutOperator_DropDownClosed(sender As Object, e As System.EventArgs) Handles cmbAutOperator.DropDownClosed
        lstMembers.Visible = False
        cmbQueue.Visible = False
        ListDigitDTMF.Top = cmbAutOperator.Top
        ListDigitDTMF.Visible = True
        FindAutOpMember(cmbAutOperator.Text)
    End Sub

    ''' <summary>
    ''' The queue reuses lstMembers, placed at the queue combo's height, with agents in the second
    ''' column.
    ''' </summary>
    Private Sub cmbQueue_DropDownClosed(sender As Object, e As System.EventArgs) Handles cmbQueue.DropDownClosed
        lstMembers.Visible = False
        ListDigitDTMF.Visible = False
        lstMembers.Top = cmbQueue.Top
        lstMembers.Visible = True
        FindQueueMember(cmbQueue.Text)
    End Sub

    ''' <summary>
    ''' Clears the list and adds one row per RingGroups_Table record whose RingGroupName matches,
    ''' with the extension and then the name.
    ''' </summary>
    Private Sub FindRingGroupMember(ByVal sGroupName As String)
        lstMembers.Items.Clear()

        RingGroups = New Recordset
        SQL = "select RingGroupName, Extension, Name from RingGroups_Table"
        ' Single quotes are doubled so that a name such as O'Neil stays inside the SQL string
        ' literal.
        SQL += " Where RingGroupName = '" & Replace(sGroupName, "'", "''") & "'"
        RingGroups.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, _
                         LockTypeEnum.adLockOptimistic)
        ' An empty result leaves the list cleared but still visible.
        If RingGroups.EOF = False Then
            Do While RingGroups.EOF = False
                With lstMembers
                    Dim sItems As ListViewItem
                    ' DBNull.Value.ToString returns an empty string, so a null column shows as a
                    ' blank cell.
                    sItems = .Items.Add(RingGroups.Fields("Extension").Value.ToString)
                    sItems.SubItems.Add(RingGroups.Fields("Name").Value.ToString)
                    sItems = Nothing
                End With
                RingGroups.MoveNext()
            Loop
        End If
        RingGroups.Close()
        lstMembers.Refresh()
    End Sub

    ''' <summary>
    ''' Fills ListDigitDTMF with one row per digit entry of the named operator, trimming the digit,
    ''' the target user and the description.
    ''' </summary>
    Private Sub FindAutOpMember(ByVal sAutOperator As String)
        ListDigitDTMF.Items.Clear()

        AutOperatorDetail = New Recordset
        SQL = "select * from AutOperatorDetail_Table"
        SQL += " Where AutOperatorName = '" & Replace(sAutOperator, "'", "''") & "'"
        ' Rows without a digit are left out, so only mapped keys appear.
        SQL += " And Digit is not null"
        ' Digits are converted to numbers before sorting, so they list as 1, 2, 10 rather than the
        ' text order 1, 10, 2.
        SQL += " Order By Cdbl(Digit)"
        AutOperatorDetail.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, _
                         LockTypeEnum.adLockOptimistic)
        If AutOperatorDetail.EOF = False Then
            Do While AutOperatorDetail.EOF = False
                With ListDigitDTMF
                    Dim sItems As ListViewItem
                    sItems = .Items.Add(Trim(AutOperatorDetail.Fields("Digit").Value.ToString))
                    sItems.SubItems.Add(Trim(AutOperatorDetail.Fields("DigitUser").Value.ToString))
                    sItems.SubItems.Add(Trim(AutOperatorDetail.Fields("Description").Value.ToString))
                    sItems = Nothing
                End With
                AutOperatorDetail.MoveNext()
            Loop
        End If
        AutOperatorDetail.Close()
    End Sub

    ''' <summary>
    ''' The parameter has no declared type, so it is converted with CStr before the quotes are
    ''' escaped.
    ''' </summary>
    Private Sub FindQueueMember(ByVal sQueueName)
        lstMembers.Items.Clear()

        QueueDetail = New Recordset
        SQL = "select ID, QueueName, Extension, QueueAgent, Priority"
        SQL += " from QueueDetail_Table"
        SQL += " Where QueueName = '" & Replace(CStr(sQueueName), "'", "''") & "'"
        ' Ordering by ID lists agents in the order their rows were added.
        SQL += " Order By ID ASC"
        QueueDetail.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, _
                         LockTypeEnum.adLockOptimistic)
        If QueueDetail.EOF = False Then
            Do While QueueDetail.EOF = False
                With lstMembers
                    Dim sItems As ListViewItem
                    ' Each row shows the extension and then the agent; the selected ID, QueueName
                    ' and Priority are not displayed.
                    sItems = .Items.Add(QueueDetail.Fields("Extension").Value.ToString)
                    sItems.SubItems.Add(QueueDetail.Fields("QueueAgent").Value.ToString)
                    sItems = Nothing
                End With
                QueueDetail.MoveNext()
            Loop
        End If
        QueueDetail.Close()
        lstMembers.Refresh()
    End Sub
#End Region
End Class
