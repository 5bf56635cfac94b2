' Lets a user view and edit ring groups. A grid lists the groups, and clicking a row loads that
' group's name, process mode and ordered member list from RingGroups_Table, while the logins from
' Login_Table that are not members fill a second list. Load sets captions from strCaptionTexts,
' builds the grid, both two-column list views and the process-mode combo, then calls
' m_objRingGroups.ReadRingGroups and ReadLogins. The add, remove, up and down buttons only
' rearrange the two list views in memory, and save, new and delete are handed to m_objRingGroups.
' Both database reads build query text in the shared SQL field and open recordset variables not
' declared in this class on oConn, closing each after its loop.
Option Strict Off
Option Explicit On
Public Class frmRingGroups
    ''' <summary>
    ''' Holds the ring-group logic that load, save, new and delete delegate to; it is created with
    ''' the form.
    ''' </summary>
    Private m_objRingGroups As New cRingGroups
    ''' <summary>
    ''' Query buffer shared by the grid click and ReadLogins; each read rebuilds it from scratch
    ''' before opening its recordset.
    ''' </summary>
    Private SQL As String = ""

    Private Sub frmRingGroups_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form and its controls once it has closed.
        Me.Dispose()
    End Sub


    Private Sub frmRingGroups_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ToolTip1.SetToolTip(cmdSave, strCaptionTexts(1101))
        ToolTip1.SetToolTip(cmdNew, strCaptionTexts(1102))
        ToolTip1.SetToolTip(cmdDeleteRingGroup, strCaptionTexts(1103))

        GroupBox1.Text = strCaptionTexts(1104)
        lblName.Text = strCaptionTexts(1105)
        lblProcessMode.Text = strCaptionTexts(1106)
        lblActiveGrups.Text = strCaptionTexts(1107)
        lblAvailable.Text = strCaptionTexts(1108)
        lblMembers.Text = strCaptionTexts(1109)
        cmdUp.Text = strCaptionTexts(1110)
        cmdDown.Text = strCaptionTexts(1111)


        LoadDG_RingGroupList()
        Load_RingGroupListCols()

        lstAllAvailable.Clear()

        With lstAllAvailable

            .View = View.Details
            ' Column 0 holds the login or extension and column 1 the display name; the hidden
            ' header means only the values show.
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

        AddProcessMode()

        ' ReadLogins runs after the available list was cleared above, because it appends to that
        ' list rather than replacing it.
        m_objRingGroups.ReadRingGroups()
        ReadLogins()
    End Sub
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        m_objRingGroups.CheckSaveRingGroups()
    End Sub
    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
        m_objRingGroups.NewRingGroup()
    End Sub
    Private Sub cmdDeleteRingGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteRingGroup.Click
        m_objRingGroups.DeleteRingGroup()

    End Sub
    Private Sub grdRingGroupList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdRingGroupList.CellClick
        ' Header clicks report RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim RingGroup As String = ""
        ' The cell at position 1 of the selected row is used as the ring group name.
        Dim Membername As String = CStr(grdRingGroupList.SelectedCells(1).Value)
        Dim LoginName As String = ""
        Dim MemberFound As String = ""
        Dim Found As Boolean = False
        Dim lsi As ListViewItem

        lstMembers.Clear()


        With lstMembers
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = False
        End With

        RingGroups = New ADODB.Recordset

        SQL = "select RingGroupName, Extension, Name, ProcessMode from RingGroups_Table"
        ' Single quotes in the name are doubled, so a name like Bob's Team stays inside the SQL
        ' string literal.
        SQL = SQL & " Where RingGroupName = '" & Replace(Membername, "'", "''") & "'"

        RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If RingGroups.EOF <> True Then
            ' Each result row is one member, and the name and process mode repeat on every row, so
            ' the last row's values are the ones left in the text box and combo.
            Do
                txtRingGroupName.Text = RingGroups.Fields("RingGroupName").Value.ToString
                RingGroup = RingGroups.Fields("ProcessMode").Value.ToString

                ' RingGroup is text, and with Option Strict Off it is compared as a number: "0"
                ' selects the first mode entry, "1" the second, and any other number leaves the
                ' combo unchanged.
                If RingGroup = 0 Then cmbProcessMode.SelectedIndex = 0
                If RingGroup = 1 Then cmbProcessMode.SelectedIndex = 1

                lsi = lstMembers.Items.Add(RingGroups.Fields("Extension").Value.ToString)
                lsi.SubItems.Add(RingGroups.Fields("Name").Value.ToString)
                lsi = Nothing

                RingGroups.MoveNext()
            Loop While RingGroups.EOF <> True
        End If

        RingGroups.Close()

        lstMembers.Refresh()

        ' The available list is rebuilt, not reused, so it reflects the newly loaded group's
        ' members instead of the previous one's.
        lstAllAvailable.Clear()

        With lstAllAvailable
            .View = View.Details
            .Columns.Add("", 40)
            .Columns.Add("", 140)
            .HeaderStyle = ColumnHeaderStyle.None
            .Scrollable = False
        End With

        lstAllAvailable.Refresh()

        Login = New ADODB.Recordset

        SQL = "select Login, Nombre from Login_Table"
        SQL = SQL & " Order By Login"

        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Login.EOF <> True Then
            Do
                LoginName = Login.Fields("Login").Value.ToString

                ' Found ends True only when Exit For is taken. With an empty member list the loop
                ' never runs and Found stays False, so every login is listed. Each member item
                ' visited is left selected.
                For i As Integer = 0 To lstMembers.Items.Count - 1
                    lstMembers.Items(i).Selected = True
                    MemberFound = lstMembers.SelectedItems.Item(0).Text

                    If LoginName = MemberFound Then

                        Found = True
                        Exit For
                    Else
                        Found = False
                    End If
                Next

                If Found = False Then
                    lsi = lstAllAvailable.Items.Add(Login.Fields("Login").Value.ToString)
                    lsi.SubItems.Add(Login.Fields("Nombre").Value.ToString)
                    lsi = Nothing

                    Found = False
                End If

                lstAllAvailable.Refresh()
                Login.MoveNext()

            Loop Until Login.EOF = True
        End If
        Login.Close()
    End Sub
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim itm As Integer
        Try
            ' Only the first selected item moves. With nothing selected, SelectedIndices(0) throws
            ' and the empty Catch turns the click into a no-op.
            itm = lstAllAvailable.SelectedIndices(0)
            ' A clone is added because a ListViewItem cannot belong to two list views at once; the
            ' original is then removed from the source list.
            lstMembers.Items.Add(lstAllAvailable.Items(itm).Clone)
            lstAllAvailable.Items.Remove(lstAllAvailable.Items(itm))
            lstMembers.Refresh()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim itm As Integer

        Try

            ' Mirrors cmdAdd: the first selected member goes back to the available list, and an
            ' empty selection is absorbed by the Catch.
            itm = lstMembers.SelectedIndices(0)
            lstAllAvailable.Items.Add(lstMembers.Items(itm).Clone)
            lstMembers.Items.Remove(lstMembers.Items(itm))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp.Click
        Dim i As Integer
        Dim Temp As String
        Dim j As Integer
        ' Moves each selected member up one row by swapping the text of every subitem with the row
        ' above and moving the selection with it. Only text moves, not the item objects. Example:
        ' members A, B, C with C selected become A, C, B with the middle row selected.
        For Each lvi As ListViewItem In lstMembers.SelectedItems
            i = lvi.Index
            ' A selected top row ends the whole move at once; rows already handled in this loop
            ' keep their new positions.
            If i = 0 Then
                lstMembers.Refresh()
                lstMembers.Focus()
                Exit Sub
            End If
            For j = 0 To lstMembers.Items(i).SubItems.Count - 1
                Temp = lstMembers.Items(i - 1).SubItems(j).Text
                lstMembers.Items(i - 1).SubItems(j).Text = lstMembers.Items(i).SubItems(j).Text
                lstMembers.Items(i).SubItems(j).Text = Temp
            Next
            lstMembers.Items(i - 1).Selected = True
            lstMembers.Items(i).Selected = False
        Next
        lstMembers.Refresh()
        lstMembers.Focus()
    End Sub

    Private Sub cmdDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown.Click
        Dim Temp As String
        Dim iCount As New Integer
        Dim iSelect As New Integer
        Dim iCol As New Integer
        Dim i As New Integer
        Dim strSelItem(,) As String
        Dim intFindItems As Integer

        ' Count minus one is the array's upper bound, so with no selection the bound is -1 and the
        ' loop below does not run.
        intFindItems = lstMembers.SelectedItems.Count - 1
        ReDim strSelItem(intFindItems, 0)

        iCount = intFindItems

        '// Get all selected items indexes
        For Each lvixx As ListViewItem In lstMembers.SelectedItems

            ' Indexes are stored from the end of the array backwards, as text that is converted
            ' back on read, so the item enumerated last is moved first. Example: selected rows 1
            ' and 2 of four give the array 2, 1, so row 2 swaps with row 3, then row 1 with row 2.
            strSelItem(iCount, 0) = lvixx.Index
            iCount -= 1
        Next

        For i = 0 To intFindItems
            iSelect = strSelItem(i, 0)

            '// Check if last item is selected
            If iSelect = lstMembers.Items.Count - 1 Then
                lstMembers.Refresh()
                lstMembers.Focus()
                Exit Sub
            End If
            For iCol = 0 To lstMembers.Items(iSelect).SubItems.Count - 1
                Temp = lstMembers.Items(iSelect + 1).SubItems(iCol).Text
                lstMembers.Items(iSelect + 1).SubItems(iCol).Text = lstMembers.Items(iSelect).SubItems(iCol).Text
                lstMembers.Items(iSelect).SubItems(iCol).Text = Temp
            Next

            lstMembers.Items(iSelect + 1).Selected = True
            lstMembers.Items(iSelect).Selected = False
        Next

        lstMembers.Refresh()
        lstMembers.Focus()

    End Sub

    Private Sub AddProcessMode()


        ' The two entries sit at indexes 0 and 1, matching the ProcessMode values the grid click
        ' maps onto SelectedIndex.
        cmbProcessMode.Items.Clear()

        '(d) Add the items to the ComboBox 
        cmbProcessMode.Items.Add(strCaptionTexts(1112))
        cmbProcessMode.Items.Add(strCaptionTexts(1113))

        '(e) Set the SelectedIndex to the first item in the list. 
        If (cmbProcessMode.Items.Count > 0) Then
            cmbProcessMode.SelectedIndex = 0
        End If
    End Sub

    Private Sub CheckLogin()
    End Sub

    Private Sub ReadLogins()

        Dim LoginName As String = ""

        ' Unlike the grid click, this lists every login with no member filter, since the member
        ' list is still empty at form load.
        Login = New ADODB.Recordset

        SQL = "select Login, Nombre from Login_Table"
        SQL = SQL & " Order By Login"

        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Login.EOF <> True Then
            Do
                LoginName = Login.Fields("Login").Value.ToString
                Dim lsi As ListViewItem
                lsi = lstAllAvailable.Items.Add(Login.Fields("Login").Value.ToString)
                lsi.SubItems.Add(Login.Fields("Nombre").Value.ToString)
                lsi = Nothing

                Login.MoveNext()

            Loop Until Login.EOF = True
        End If
        Login.Close()

    End Sub

    Public Sub LoadDG_RingGroupList()
        With grdRingGroupList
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
            ' Cells change only from code, so the user cannot edit the grid.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            ' Full-row selection makes a click select every cell of the row, which is where the
            ' grid click reads the ring group name.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The string arguments are converted to integers because Option Strict is Off.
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

    Public Sub Load_RingGroupListCols()
        Dim Col1, Col2, Col3 As DataGridViewTextBoxColumn

        With grdRingGroupList.Columns
            ' Columns are added in the order ID, name, mode; the ID column is hidden, and the ring
            ' group name sits in the second column.
            Col1 = New DataGridViewTextBoxColumn
            With Col1
                .HeaderText = "ID"
                .Width = 40
                .DisplayIndex = 0
                .Visible = False
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(Col1)

            Col2 = New DataGridViewTextBoxColumn
            With Col2
                .HeaderText = "Ring Group"
                .Width = 160
                .DisplayIndex = 1
                .ToolTipText = "Ring Group"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(Col2)

            Col3 = New DataGridViewTextBoxColumn
            With Col3
                .HeaderText = "Process Mode"
                .Width = 165
                .DisplayIndex = 2
                .ToolTipText = "Process Mode"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(Col3)

        End With
    End Sub


End Class
