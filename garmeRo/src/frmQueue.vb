' Manages call queues on a form: a grid lists queues, and clicking a row loads that queue's
' settings and its ordered member list from the database through the shared connection and
' recordsets in mMain. Logins that are not members go into a second list. The Add and Delete
' buttons move entries between the two lists, and Up and Down reorder members by swapping row
' text. Save, new and delete are handed to m_objQueue. On load the grid columns and the process
' mode entries are built before m_objQueue.ReadQueues runs.
Imports ADODB
Imports System.Windows.Forms

Public Class frmQueue

    ''' <summary>
    ''' The single cQueue instance for this form; the save, new and delete buttons and the initial
    ''' ReadQueues call all go through it.
    ''' </summary>
    Private m_objQueue As New cQueue
    ''' <summary>
    ''' Shared query buffer, rebuilt from scratch before each recordset is opened.
    ''' </summary>
    Private SQL As String = ""
    Private Sub frmQueue_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close means this form instance cannot be shown again; a new one must be
        ' created.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Captions come from mLanguage.strCaptionTexts by fixed indices. Both list views get two
    ''' headerless columns, 40 and 140 pixels wide, for the login and the name.
    ''' </summary>
    Private Sub frmQueue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = mFormColor.mFormBackColor

        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(1177))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(1178))
        ToolTip1.SetToolTip(cmdDeleteRingGroup, mLanguage.strCaptionTexts(1179))
        grpQueue.Text = mLanguage.strCaptionTexts(1151)
        lblName.Text = mLanguage.strCaptionTexts(1152)
        lblInboundTelNb.Text = mLanguage.strCaptionTexts(1167)
        lblProcessMode.Text = mLanguage.strCaptionTexts(1153)
        lblQueueMusic.Text = mLanguage.strCaptionTexts(1154)
        lblActiveQueues.Text = mLanguage.strCaptionTexts(1156)
        lblAvailable.Text = mLanguage.strCaptionTexts(1157)
        lblMembers.Text = mLanguage.strCaptionTexts(1158)
        cmdUp.Text = mLanguage.strCaptionTexts(1159)
        cmdDown.Text = mLanguage.strCaptionTexts(1160)

        Call LoadDG_QueueList()
        Call Load_QueueListCols()
        ' ListView.Clear removes columns as well as items, so the columns must be added again
        ' after every Clear; CellClick repeats this setup for the same reason.
        lstAllAvailable.Clear()
        With lstAllAvailable
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = False

        End With

        lstMembers.Clear()
        With lstMembers
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = False
        End With

        ' The combo must be filled before any queue row is clicked, because CellClick selects
        ' entries by index.
        Call AddProcessMode()

        m_objQueue.ReadQueues()
        ' No queue is selected yet, so every login starts out in the available list.
        Call ReadLogins()

    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        m_objQueue.CheckSaveQueue()
    End Sub
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        m_objQueue.NewQueue()
    End Sub
    Private Sub cmdDeleteRingGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteRingGroup.Click
        m_objQueue.DeleteQueue()
    End Sub
    Private Sub cmdQueueMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueueMusic.Click
        ' A cancelled dialog keeps the old path. Only the chosen file name is stored in the text
        ' box; the file itself is not opened.
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        txtQueueMusic.Text = Me.OpenFileDialog1.FileName
    End Sub
    Private Sub grdQueueList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdQueueList.CellClick
        ' The grid allows a single full-row selection, and the name is read from the clicked row's
        ' cell at index 1. That index matches the "Queue Group" column added second in Load_QueueListCols.
        Dim ProcessMode As String = "", QueueName As String = "", Login As String, AgentUserName As String = "", n As Integer
        Dim blnFound As Boolean = False, TxData As String = ""
        Dim SafeQueueName As String
        ' Clicking the column header raises CellClick with RowIndex -1; that click is ignored.
        If e.RowIndex < 0 Then Exit Sub
        QueueName = grdQueueList.Rows(e.RowIndex).Cells(1).Value
        Login = ""
        n = 0
        lstMembers.Clear()
        With lstMembers
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = False
        End With

        ' Quotes in the name are doubled so that it stays a literal in SQL
        SafeQueueName = Replace(QueueName, "'", "''")

        mMain.Queue = New ADODB.Recordset
        SQL = "select QueueName, InboundTelNb, ProcessMode, QueueMusicFile from Queue_Table"
        SQL = SQL & " Where QueueName = '" & SafeQueueName & "'"
        mMain.Queue.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' If several rows share the name, the text boxes and combo end up with the last row's
        ' values.
        If mMain.Queue.EOF <> True Then
            Do While mMain.Queue.EOF <> True
                txtQueueName.Text = mMain.Queue.Fields("QueueName").Value.ToString
                txtInboundTelNb.Text = mMain.Queue.Fields("InboundTelNb").Value.ToString
                txtQueueMusic.Text = mMain.Queue.Fields("QueueMusicFile").Value.ToString
                ProcessMode = mMain.Queue.Fields("ProcessMode").Value.ToString
                ' An empty value becomes "-1" so that the numeric comparisons below do not fail
                ' converting "" to a number. Values -1, or anything outside 0 to 5, match no
                ' branch, and the combo keeps its previous selection. Example: a stored "3"
                ' compares equal to 3 and selects index 3, the fourth entry added in
                ' AddProcessMode (caption 1164).
                If ProcessMode = "" Then ProcessMode = "-1"
                If ProcessMode = 0 Then
                    cmbProcessMode.SelectedIndex = 0
                End If
                If ProcessMode = 1 Then
                    cmbProcessMode.SelectedIndex = 1
                End If
                If ProcessMode = 2 Then
                    cmbProcessMode.SelectedIndex = 2
                End If
                If ProcessMode = 3 Then
                    cmbProcessMode.SelectedIndex = 3
                End If
                If ProcessMode = 4 Then
                    cmbProcessMode.SelectedIndex = 4
                End If
                If ProcessMode = 5 Then
                    cmbProcessMode.SelectedIndex = 5
                End If
                mMain.Queue.MoveNext()
            Loop
        End If
        mMain.Queue.Close()

        mMain.QueueDetail = New ADODB.Recordset
        SQL = "select ID, QueueName, Extension, QueueAgent, Priority from QueueDetail_Table"
        SQL = SQL & " Where QueueName = '" & SafeQueueName & "'"
        ' Members are shown in ascending ID order, which is the order the Up and Down buttons
        ' rearrange.
        SQL = SQL + " Order By ID ASC"
        mMain.QueueDetail.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If mMain.QueueDetail.EOF <> True Then
            Do While mMain.QueueDetail.EOF <> True
                TxData = mMain.QueueDetail.Fields("Extension").Value.ToString
                AgentUserName = mMain.QueueDetail.Fields("QueueAgent").Value.ToString
                ' The first column holds the Extension and the subitem holds QueueAgent. The login
                ' matching below compares Login values against this Extension text.
                With lstMembers.Items.Add(mMain.QueueDetail.Fields("Extension").Value.ToString)
                    .SubItems.Add(mMain.QueueDetail.Fields("QueueAgent").Value.ToString)
                End With
                mMain.QueueDetail.MoveNext()
            Loop
        End If
        mMain.QueueDetail.Close()

        lstMembers.Refresh()
        ' The available list is rebuilt from scratch for each clicked queue, instead of adjusting
        ' the list from the previous click.
        lstAllAvailable.Clear()
        With lstAllAvailable
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = False
        End With
        lstAllAvailable.Refresh()
        mMain.Login = New ADODB.Recordset
        SQL = "select Login, Nombre from Login_Table"
        SQL = SQL + " Order By Login"
        mMain.Login.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If mMain.Login.EOF <> True Then
            ' The name box is disabled only when Login_Table has at least one row. Nothing in this
            ' form enables it again.
            txtQueueName.Enabled = False
            Do While mMain.Login.EOF <> True
                TxData = mMain.Login.Fields("Login").Value.ToString
                ' Each member row is selected in turn and its text is read back through
                ' SelectedItems(0). blnFound ends True only if the loop exits on a match. With no
                ' members the body never runs, blnFound stays False, and every login is listed as
                ' available.
                For i As Integer = 0 To lstMembers.Items.Count - 1
                    lstMembers.Items(i).Selected = True
                    Login = lstMembers.SelectedItems(0).Text
                    If TxData = Login Then
                        blnFound = True
                        Exit For
                    Else
                        blnFound = False
                    End If
                Next

                ' A login with no matching member text is added to the available list, with its
                ' Nombre as the subitem.
                If blnFound = False Then
                    With lstAllAvailable.Items.Add(mMain.Login.Fields("Login").Value.ToString)
                        .SubItems.Add(mMain.Login.Fields("Nombre").Value.ToString)
                    End With
                    blnFound = False
                End If

                lstAllAvailable.Refresh()
                mMain.Login.MoveNext()
            Loop
        End If
        mMain.Login.Close()

    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim index As Integer

        Try
            ' SelectedIndices.Item(0) throws when nothing is selected, and the empty Catch turns
            ' the click into a no-op. Only the first selected entry is moved.
            index = lstAllAvailable.SelectedIndices.Item(0)
            ' A ListViewItem can belong to only one ListView, so a clone is added here and the
            ' original is removed from the source list afterwards.
            lstMembers.Items.Add(lstAllAvailable.Items(index).Clone)
            lstAllAvailable.Items.Remove(lstAllAvailable.Items(index))
            lstMembers.Refresh()

        Catch ex As Exception
        End Try

    End Sub
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim index As Integer
        Try
            ' Works like cmdAdd in reverse. The returned login is appended to the end of the
            ' available list, not put back in Login order.
            index = lstMembers.SelectedIndices.Item(0)
            lstAllAvailable.Items.Add(lstMembers.Items(index).Clone)
            lstMembers.Items.Remove(lstMembers.Items(index))

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rows are moved by swapping the text of every subitem with the row above, so the item objects
    ''' stay where they are. The selection is then shifted up to follow the moved text.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Dim tempData As String

        For Each Item As ListViewItem In lstMembers.SelectedItems
            Dim index As Integer = Item.Index

            ' As soon as a selected row is already at the top, the whole click stops, and selected
            ' rows not yet handled stay where they are.
            If index = 0 Then
                lstMembers.Refresh()
                lstMembers.Focus()
                Exit Sub
            Else
                For i As Integer = 0 To lstMembers.Items(index).SubItems.Count - 1
                    tempData = lstMembers.Items(index - 1).SubItems(i).Text
                    lstMembers.Items(index - 1).SubItems(i).Text = lstMembers.Items(index).SubItems(i).Text
                    lstMembers.Items(index).SubItems(i).Text = tempData
                Next
                lstMembers.Items(index - 1).Selected = True
                lstMembers.Items(index).Selected = False
            End If
        Next
        lstMembers.Refresh()
        lstMembers.Focus()
    End Sub
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim tempData As String
        ' Selected indices are stored bottom-up: SelectedItems runs in ascending order while i
        ' counts down from Count-1. Moving the lowest row first keeps an upper row from being
        ' swapped into a selected row below it. Example: with rows 1 and 2 selected, indices(0)=2
        ' and indices(1)=1, so row 2 swaps with 3 before row 1 swaps with 2.
        Dim i As Integer = lstMembers.SelectedItems.Count - 1
        Dim indices(i, 0) As String

        For Each Item As ListViewItem In lstMembers.SelectedItems
            indices(i, 0) = Item.Index
            i = i - 1
        Next

        For t1 As Integer = 0 To lstMembers.SelectedItems.Count - 1
            ' The array holds Strings, so each stored index is converted back to Integer here.
            Dim index As Integer = indices(t1, 0)
            ' If a selected row is already last, the click stops, and rows not yet moved stay in
            ' place.
            If index = lstMembers.Items.Count - 1 Then
                lstMembers.Refresh()
                lstMembers.Focus()
                Exit Sub
            Else
                For i = 0 To lstMembers.Items(index).SubItems.Count - 1
                    tempData = lstMembers.Items(index + 1).SubItems(i).Text
                    lstMembers.Items(index + 1).SubItems(i).Text = lstMembers.Items(index).SubItems(i).Text
                    lstMembers.Items(index).SubItems(i).Text = tempData
                Next
                lstMembers.Items(index + 1).Selected = True
                lstMembers.Items(index).Selected = False
            End If
        Next
        lstMembers.Refresh()
        lstMembers.Focus()
    End Sub
    ''' <summary>
    ''' The order in which entries are added, not the caption numbers, decides each entry's index.
    ''' Indices 0 to 5 are the stored ProcessMode values that CellClick maps to a selection. Index 0
    ''' is selected by default.
    ''' </summary>
    Private Sub AddProcessMode()
        cmbProcessMode.Items.Clear()
        cmbProcessMode.Items.Add(mLanguage.strCaptionTexts(1161))
        cmbProcessMode.Items.Add(mLanguage.strCaptionTexts(1166))
        cmbProcessMode.Items.Add(mLanguage.strCaptionTexts(1165))
        cmbProcessMode.Items.Add(mLanguage.strCaptionTexts(1164))
        cmbProcessMode.Items.Add(mLanguage.strCaptionTexts(1162))
        cmbProcessMode.Items.Add(mLanguage.strCaptionTexts(1163))
        If cmbProcessMode.Items.Count > 0 Then cmbProcessMode.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Lists every login with no filtering; only Load uses it, before any queue is chosen.
    ''' </summary>
    Private Sub ReadLogins()
        Dim Login As String = ""
        mMain.Login = New ADODB.Recordset
        SQL = "select Login, Nombre from Login_Table"
        SQL = SQL + " Order By Login"
        mMain.Login.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If mMain.Login.EOF <> True Then
            Do While mMain.Login.EOF <> True
                Login = mMain.Login.Fields("Login").Value.ToString
                With lstAllAvailable.Items.Add(mMain.Login.Fields("Login").Value.ToString)
                    .SubItems.Add(mMain.Login.Fields("Nombre").Value.ToString)
                End With
                mMain.Login.MoveNext()
            Loop
        End If
        mMain.Login.Close()
    End Sub
    ''' <summary>
    ''' No added or deleted rows, programmatic-only edits and full-row selection together make the
    ''' grid a read-only picker. A click selects a whole row, which CellClick then reads.
    ''' </summary>
    Sub LoadDG_QueueList()
        With Me.grdQueueList
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Arial", 8)  ' Change header font
            .DefaultCellStyle.Font = New Drawing.Font("Arial", 8)  ' Change font
            .DefaultCellStyle.ForeColor = Color.Black
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' These FromArgb calls pass strings, which Visual Basic converts implicitly to the
            ' Integer channel values.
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
    ''' Each call appends four more columns, so this runs once, from Load. The order in which
    ''' columns are added sets their cell indices: ID at 0, queue name at 1, incoming number at 2
    ''' and mode at 3.
    ''' </summary>
    Sub Load_QueueListCols()
        With Me.grdQueueList
            ' ID
            Dim oCol1 As New DataGridViewTextBoxColumn
            With oCol1
                .HeaderText = "ID"
                .Width = 40
                .DisplayIndex = 0
                ' The hidden ID column still takes cell index 0, which is why the queue name is at
                ' index 1.
                .Visible = False
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(oCol1)

            ' Queue Group
            Dim oCol2 As New DataGridViewTextBoxColumn
            With oCol2
                .HeaderText = "Queue Group"
                .Width = 160
                .DisplayIndex = 1
                .ToolTipText = "Queue Group"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(oCol2)

            ' Incoming Phone Number
            Dim oCol5 As New DataGridViewTextBoxColumn
            With oCol5
                .HeaderText = "Incoming Nb"
                .Width = 100
                .DisplayIndex = 2
                .ToolTipText = "Incoming Phone Nº"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(oCol5)

            ' Queue Mode
            Dim oCol3 As New DataGridViewTextBoxColumn
            With oCol3
                .HeaderText = "M"
                .Width = 40
                .DisplayIndex = 3
                .ToolTipText = "Process Mode"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(oCol3)

        End With
    End Sub
End Class
