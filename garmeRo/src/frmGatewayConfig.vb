''' <summary>
''' A form for setting how a gateway routes an incoming call: reject it, connect to a user, ring a
''' ring group, pass it to an automatic operator, or put it in a queue. The routing radio buttons
''' switch which combo box is visible. Closing the ring group or queue drop-down fills lstMembers
''' from the database through oConn, and closing the automatic operator drop-down fills
''' ListDigitDTMF with its digit mappings. Save and Delete read the gateway ID and name from
''' frmAddEditGateway's text boxes, so that form must hold the gateway being edited when either
''' button is pressed.
''' </summary>
Public Class frmGatewayConfig

    ''' <summary>
    ''' One instance lives as long as the form, and both Save and Delete pass through it.
    ''' </summary>
    Private m_objGatewayConfig As New cGatewayConfig
    ''' <summary>
    ''' Each Find method overwrites this before opening its recordset, so it only ever holds the
    ''' most recent query.
    ''' </summary>
    Private SQL As String = ""

    Private Sub frmGatewayConfig_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After closing, the form and its controls are disposed, so the next showing must use a
        ' newly created instance.
        Me.Dispose()
    End Sub

    Private Sub frmGatewayConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        ToolTip1.SetToolTip(cmdSave, strCaptionTexts(1451))
        ToolTip1.SetToolTip(cmdDelete, strCaptionTexts(153))

        'Labels
        RadioRejectCall.Text = strCaptionTexts(1513)
        RadioRingAllTelephones.Text = strCaptionTexts(1514)
        RadioConnectToUser.Text = strCaptionTexts(1515)
        RadioPutInQueue.Text = strCaptionTexts(1516)
        RadioAutomaticOperator.Text = strCaptionTexts(1517)

        ' The columns hold extension, then name or agent, with headers hidden; the list stays
        ' hidden until a ring group or queue drop-down closes.
        lstMembers.Clear()
        With lstMembers
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = True
            .Visible = False
        End With

        ' Clear also removes existing columns, so adding them here never duplicates them; their
        ' order matches what FindAutOpMember adds: digit, user, description.
        ListDigitDTMF.Clear()
        ListDigitDTMF.Columns.Add(strCaptionTexts(425), 30, HorizontalAlignment.Center)
        ListDigitDTMF.Columns.Add(strCaptionTexts(426), 90, HorizontalAlignment.Center)
        ListDigitDTMF.Columns.Add(strCaptionTexts(427), 200, HorizontalAlignment.Left)

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Val reads only the leading numeric part of the text, so "12abc" gives 12 and empty text
        ' gives 0.
        Dim iID As Integer = CInt(Val(frmAddEditGateway.txtGatewayID.Text))
        m_objGatewayConfig.CheckSaveGateway(iID)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' The ID is parsed the same way as in Save, and the name is passed unchanged.
        Dim iID As Integer = CInt(Val(frmAddEditGateway.txtGatewayID.Text))
        Dim strGateway As String = frmAddEditGateway.txtGatewayName.Text
        m_objGatewayConfig.DeleteGateway(iID, strGateway)
    End Sub

    Private Sub RadioConnectToUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioConnectToUser.Click
        'Automatically open Droplist
        cmbConnectToUser.DroppedDown = True
    End Sub

    Private Sub RadioRingAllTelephones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioRingAllTelephones.Click
        'Automatically open Droplist
        Dim lCount As Integer = -1
        ' Count - 1 is -1 exactly when the combo has no entries.
        lCount = cmbRingGroup.Items.Count - 1
        If lCount = -1 Then
            m = strCaptionTexts(998) 'Warning: There are not ringroups definited in the system
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505)) 'Warning
            ' Checking Connect to User raises its CheckedChanged handler, which hides the other
            ' routing controls before the first user is selected.
            RadioConnectToUser.Checked = True
            cmbConnectToUser.SelectedIndex = 0
            Exit Sub
        End If

        cmbRingGroup.DroppedDown = True
    End Sub

    Private Sub RadioAutomaticOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAutomaticOperator.Click
        'Automatically open Droplist
        Dim lCount As Integer = -1
        ' Same empty check as the ring group handler, applied to the automatic operator list.
        lCount = cmbAutOperator.Items.Count - 1
        If lCount = -1 Then
            m = strCaptionTexts(999) 'There are not Auto Operator definited in the system
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505)) 'Warning
            RadioConnectToUser.Checked = True
            cmbConnectToUser.SelectedIndex = 0
            Exit Sub
        End If
        cmbAutOperator.DroppedDown = True
    End Sub

    Private Sub RadioPutInQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPutInQueue.Click
        'Automatically open Droplist
        Dim lCount As Integer = -1
        ' Same empty check, applied to the queue list.
        lCount = cmbQueue.Items.Count - 1
        If lCount = -1 Then
            m = strCaptionTexts(1000) 'Warning: There are not Queues definited in the system
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505)) 'Warning
            RadioConnectToUser.Checked = True
            cmbConnectToUser.SelectedIndex = 0
            Exit Sub
        End If
        cmbQueue.DroppedDown = True
    End Sub

    Private Sub RadioRejectCall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioRejectCall.CheckedChanged
        ' Rejecting needs no target, so every routing control is hidden.
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = False
        cmbQueue.Visible = False
        ListDigitDTMF.Visible = False
        cmbQueue.Visible = False
        lstMembers.Visible = False
    End Sub

    Private Sub RadioConnectToUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioConnectToUser.CheckedChanged
        cmbConnectToUser.Visible = True
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = False
        cmbQueue.Visible = False
        ListDigitDTMF.Visible = False
        cmbQueue.Visible = False
        lstMembers.Visible = False
    End Sub

    Private Sub RadioRingAllTelephones_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioRingAllTelephones.CheckedChanged
        ' Only the combos are switched here; the DropDownClosed handlers decide which member list
        ' appears.
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = True
        cmbAutOperator.Visible = False
        cmbQueue.Visible = False
    End Sub

    Private Sub RadioAutomaticOperator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAutomaticOperator.CheckedChanged
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = True
        cmbQueue.Visible = False
    End Sub

    Private Sub RadioPutInQueue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPutInQueue.CheckedChanged
        cmbConnectToUser.Visible = False
        cmbRingGroup.Visible = False
        cmbAutOperator.Visible = False
        cmbQueue.Visible = True
    End Sub

    Private Sub cmbRingGroup_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRingGroup.DropDownClosed
        ListDigitDTMF.Visible = False
        cmbQueue.Visible = False

        ' Both member lists are moved onto the row of the combo that filled them, so they share
        ' one position.
        lstMembers.Top = cmbRingGroup.Top
        lstMembers.Visible = True

        ' This runs every time the drop-down closes, even if the choice did not change, so the
        ' list is queried again. Empty combo text matches no rows and leaves the list empty.
        FindRingGroupMember(cmbRingGroup.Text)
    End Sub

    Private Sub cmbAutOperator_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAutOperator.DropDownClosed
        lstMembers.Visible = False
        cmbQueue.Visible = False

        ' The digit list takes the operator combo's row and replaces lstMembers there.
        ListDigitDTMF.Top = cmbAutOperator.Top
        ListDigitDTMF.Visible = True

        FindAutOpMember(cmbAutOperator.Text)
    End Sub

    Private Sub cmbQueue_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbQueue.DropDownClosed
        lstMembers.Visible = False
        ListDigitDTMF.Visible = False

        ' The queue reuses lstMembers; its second column shows the agent instead of a name.
        lstMembers.Top = cmbQueue.Top
        lstMembers.Visible = True

        FindQueueMember(cmbQueue.Text)
    End Sub

    ''' <summary>
    ''' Lists the members of one ring group, adding one list item per row with the extension as its
    ''' text and the name as a subitem.
    ''' </summary>
    Private Sub FindRingGroupMember(ByVal sGroupName As String)
        lstMembers.Items.Clear()

        ' A new recordset is created on every call, replacing whatever the shared
        ' variable held before.
        Dim iRsType As Type
        Dim iRsGUID As New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        iRsType = Type.GetTypeFromCLSID(iRsGUID)
        RingGroups = New ADODB.Recordset

        '****CONSITUIR LA CONSULTA SQL****
        SQL = "select RingGroupName, Extension, Name from RingGroups_Table"
        ' Single quotes are doubled so the name stays inside the string literal: O'Neil becomes
        ' 'O''Neil'.
        SQL = SQL & " Where RingGroupName = '" & Replace(sGroupName, "'", "''") & "'"
        RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        'Llenando datos
        Dim x As ListViewItem
        ' Do ... Loop Until runs its body once before testing, so EOF is checked first; without
        ' this check an empty result would read fields with no current row.
        If Not RingGroups.EOF = True Then
            Do
                ' A database Null reaches ToString as DBNull and shows as empty text.
                x = lstMembers.Items.Add(RingGroups.Fields.Item("Extension").Value.ToString)
                x.SubItems.Add(RingGroups.Fields.Item("Name").Value.ToString)
                x = Nothing
                RingGroups.MoveNext()
            Loop Until RingGroups.EOF = True
        End If
        lstMembers.Refresh()

    End Sub


    ''' <summary>
    ''' Fills the DTMF list with one row per digit mapping of the named automatic operator, showing
    ''' the digit, its target user and a description.
    ''' </summary>
    Private Sub FindAutOpMember(ByVal sAutOperator As String)
        ListDigitDTMF.Items.Clear()

        Dim iRsType As Type
        Dim iRsGUID As New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        iRsType = Type.GetTypeFromCLSID(iRsGUID)
        AutOperatorDetail = New ADODB.Recordset

        '****CONSITUIR LA CONSULTA SQL****
        SQL = "select * from AutOperatorDetail_Table"
        SQL = SQL & " Where AutOperatorName = '" & Replace(sAutOperator, "'", "''") & "'"
        ' Rows without a digit are skipped, which also keeps the CDbl conversion in the sort away
        ' from Null values.
        SQL = SQL & " And Digit is not null"
        ' The database sorts numerically, so "10" follows "9" rather than "1".
        SQL = SQL & " Order By Cdbl(Digit)"
        AutOperatorDetail.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        'Llenando datos
        Dim x As ListViewItem = Nothing
        If Not AutOperatorDetail.EOF = True Then
            Do
                ' Trim removes padding that fixed-width text fields may carry.
                x = ListDigitDTMF.Items.Add(Trim(AutOperatorDetail.Fields.Item("Digit").Value.ToString))
                x.SubItems.Add(Trim(AutOperatorDetail.Fields.Item("DigitUser").Value.ToString))
                x.SubItems.Add(Trim(AutOperatorDetail.Fields.Item("Description").Value.ToString))
                x = Nothing

                AutOperatorDetail.MoveNext()
            Loop Until AutOperatorDetail.EOF = True
        End If
    End Sub


    ''' <summary>
    ''' The parameter has no declared type, so it arrives as Object and is converted with CStr
    ''' before quoting.
    ''' </summary>
    Private Sub FindQueueMember(ByVal sQueueName)
        lstMembers.Items.Clear()

        Dim iRsType As Type
        Dim iRsGUID As New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        iRsType = Type.GetTypeFromCLSID(iRsGUID)
        QueueDetail = New ADODB.Recordset

        '****CONSITUIR LA CONSULTA SQL****
        SQL = "select ID, QueueName, Extension, QueueAgent, Priority from QueueDetail_Table"
        SQL = SQL & " Where QueueName = '" & Replace(CStr(sQueueName), "'", "''") & "'"
        ' Members appear in ascending ID order.
        SQL = SQL & " Order By ID ASC"
        QueueDetail.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        'Llenando datos
        Dim x As ListViewItem
        If Not QueueDetail.EOF = True Then
            Do
                x = lstMembers.Items.Add(QueueDetail.Fields.Item("Extension").Value.ToString)
                x.SubItems.Add(QueueDetail.Fields.Item("QueueAgent").Value.ToString)
                x = Nothing

                QueueDetail.MoveNext()
            Loop Until QueueDetail.EOF = True
        End If
        lstMembers.Refresh()
    End Sub

End Class
