' Edits rows of ForbiddenCountries_Table, each holding a continent, a country, a digits-only
' prefix and a CallsAllowed flag. On load the grid is styled and the continent combo is filled
' from the table. Choosing a continent rebuilds the grid's columns and rows from a query, and
' clicking a row copies its values into the edit fields. Save and Delete write through ADODB and
' then reload the grid. Every query shares the form-level SQL string and the ForbiddenCountries
' recordset, which is closed and replaced before each open, and grid cell positions depend on the
' column order set in LoadgrdCountryColumns.
Option Explicit On
Imports ADODB
Imports System
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Win32
Public Class frmAddCountry

    ''' <summary>
    ''' Holds the text of whichever query is being built; each method starts it again from a fresh
    ''' select, so nothing carries over between calls.
    ''' </summary>
    Dim SQL As String = ""

    Private Sub frmAddCountry_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Once disposed after closing, this instance cannot be shown again; a new form has to be
        ' created.
        Dispose()
    End Sub

    Private Sub frmAddCountry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = strCaptionTexts(818)

        ' Styling happens before any columns exist; the grid has no columns until a continent is
        ' chosen, because only LoadgrdCountryColumns adds them.
        LoadDridViewgrdCountry()
        ' Filling the combo ends by selecting index 0, which raises
        ' cmbContinent_SelectedIndexChanged; that handler clears the fields and returns at the
        ' placeholder item.
        ReadForbiddenCountries()

        lblContinent.Text = strCaptionTexts(801)
        ' The country and prefix labels use the same caption indexes, 802 and 803, as the grid's
        ' column headers, so label and header read the same.
        lblCountry.Text = strCaptionTexts(802)
        lblPrefix.Text = strCaptionTexts(803)
        chkAllowCalls.Text = strCaptionTexts(804)
        btnAddCountries.Text = strCaptionTexts(805)
        btnNew.Text = strCaptionTexts(806)
        btnDelete.Text = strCaptionTexts(807)
        btnExit.Text = strCaptionTexts(808)

    End Sub

    Private Sub btnAddCountries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCountries.Click
        Call SaveCountry()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' SelectedIndexChanged fires only when the index actually changes, so the fields are
        ' cleared here too for the case where the placeholder is already selected.
        cmbContinent.SelectedIndex = 0
        txtCountry.Text = ""
        txtPrefix.Text = ""
        chkAllowCalls.Checked = False
        ' Opening the list asks for a continent first, which SaveCountry requires before it writes
        ' anything.
        cmbContinent.DroppedDown = True
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Call DeleteCountry()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub txtPrefix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrefix.KeyPress
        ' IsNumeric on the typed character lets digits through and Char.IsControl keeps keys such
        ' as Backspace working; any other key, e.g. a letter or a space, is dropped by setting
        ' Handled.
        If Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmbContinent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContinent.SelectedIndexChanged

        ' The fields are cleared before the placeholder check, so switching back to the
        ' placeholder empties them while the grid keeps the previous continent's rows.
        txtCountry.Text = ""
        txtPrefix.Text = ""
        chkAllowCalls.Checked = False

        If (Me.cmbContinent.SelectedIndex = 0) Then
            Exit Sub
        End If

        Dim ID As Integer = 0
        Dim Country As String = ""
        Dim Prefix As String = ""
        Dim CallsAllowed As Boolean = False


        ' Columns are removed and added again on every load so that repeated selections do not
        ' stack duplicate columns; Rows.Add below depends on the order ID, country, prefix, flag.
        grdCountry.Rows.Clear()
        grdCountry.Columns.Clear()
        Call LoadgrdCountryColumns()

        CloseRecordset(ForbiddenCountries)
        ForbiddenCountries = New ADODB.Recordset
        SQL = "select ID, Continent, Country, Prefix, CallsAllowed from ForbiddenCountries_Table"
        ' Doubling apostrophes keeps a continent name that contains one inside the quoted literal.
        SQL = SQL & " Where Continent = '" & Replace(Me.cmbContinent.Text, "'", "''") & "'"
        SQL = SQL & " Order By Country"

        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Do...Loop Until runs its body once before testing, so this EOF check is what keeps an
        ' empty result from reading fields at EOF.
        If ForbiddenCountries.EOF <> True Then
            Do
                ID = ForbiddenCountries.Fields("ID").Value
                Country = ForbiddenCountries.Fields("Country").Value.ToString
                Prefix = ForbiddenCountries.Fields("Prefix").Value.ToString
                CallsAllowed = ForbiddenCountries.Fields("CallsAllowed").Value
                grdCountry.Rows.Add(ID, Country, Prefix, CallsAllowed)
                ForbiddenCountries.MoveNext()
            Loop Until ForbiddenCountries.EOF = True
        End If

    End Sub

    Private Sub grdCountry_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCountry.CellClick
        Dim User As String = ""

        ' A click on a column header reports RowIndex -1, which has no row to read.
        If e.RowIndex < 0 Then Exit Sub
        ' bezID receives the hidden ID that DeleteCountry uses to find the row; the other three
        ' cells fill the edit fields, so Save can overwrite that row.
        bezID.Text = grdCountry.Rows(e.RowIndex).Cells(0).Value
        txtCountry.Text = grdCountry.Rows(e.RowIndex).Cells(1).Value
        txtPrefix.Text = grdCountry.Rows(e.RowIndex).Cells(2).Value
        chkAllowCalls.Checked = grdCountry.Rows(e.RowIndex).Cells(3).Value

    End Sub

    Private Sub ReadForbiddenCountries()
        Dim CallsAllowed As Boolean = False
        Dim Continent As String = ""
        Dim Prefix As String = ""
        Dim Country As String = ""
        ' Item 0 is the caption at index 809, a placeholder that SaveCountry refuses and
        ' SelectedIndexChanged ignores.
        cmbContinent.Items.Add(strCaptionTexts(809))

        CloseRecordset(ForbiddenCountries)
        ForbiddenCountries = New ADODB.Recordset
        SQL = "select Continent from ForbiddenCountries_Table"
        ' Grouping returns each continent once, so the list offers only continents that already
        ' have at least one row; with an empty table the placeholder is the only item.
        SQL = SQL & " Group By Continent"
        SQL = SQL & " Order By Continent"

        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If ForbiddenCountries.EOF <> True Then
            Do
                cmbContinent.Items.Add(ForbiddenCountries.Fields("Continent").Value.ToString)
                ForbiddenCountries.MoveNext()
            Loop Until ForbiddenCountries.EOF = True
        End If

        If cmbContinent.Items.Count > 0 Then
            cmbContinent.SelectedIndex = 0
        End If

    End Sub

    Private Sub SaveCountry()

        Dim i As Integer = 0
        Dim Continent As String = ""
        Dim Country As String = ""
        Dim Prefix As String = ""
        Dim AllowCalls As Boolean = False

        ' The checks run in the order continent, country, prefix; the first failure shows its
        ' message, moves focus to that control and writes nothing.
        If cmbContinent.Text = strCaptionTexts(809) Then
            m = strCaptionTexts(809)
            MsgBox(m, , strCaptionTexts(505))
            cmbContinent.DroppedDown = True
            Exit Sub
        End If

        If (Trim(txtCountry.Text) = "") Then
            m = strCaptionTexts(811)
            MsgBox(m, , strCaptionTexts(505))
            txtCountry.Focus()
            Exit Sub
        End If

        If (Trim(txtPrefix.Text) = "") Then
            m = strCaptionTexts(812)
            MsgBox(m, , strCaptionTexts(505))
            txtPrefix.Focus()
            Exit Sub
        End If

        CloseRecordset(ForbiddenCountries)
        ForbiddenCountries = New ADODB.Recordset
        SQL = "select Continent, Country, Prefix from ForbiddenCountries_Table"
        ' Val turns the typed prefix into a number, e.g. 0049 becomes 49, and the condition
        ' compares it with Val of the stored column, so a leading zero does not make a different
        ' prefix.
        SQL = SQL & " Where Val(Prefix) = '" & Val(txtPrefix.Text) & "'"
        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' A match means the prefix is already in use; the user sees that row's continent, country
        ' and prefix and must answer Yes, otherwise the save stops with nothing changed.
        If ForbiddenCountries.EOF <> True Then
            Continent = ForbiddenCountries.Fields("Continent").Value.ToString
            Country = ForbiddenCountries.Fields("Country").Value.ToString
            Prefix = ForbiddenCountries.Fields("Prefix").Value.ToString
            m = strCaptionTexts(813) & vbCrLf
            m = m & Continent & vbCrLf
            m = m & Country & " " & Prefix & vbCrLf
            m = m & vbCrLf
            m = m & strCaptionTexts(814)
            jn = MsgBox(m, vbYesNo, strCaptionTexts(505))
            If jn = vbYes Then
            Else
                Exit Sub
            End If
        End If

        ' The table is queried again with ID and CallsAllowed included, because the write below
        ' sets CallsAllowed, which the check query did not select.
        CloseRecordset(ForbiddenCountries)
        ForbiddenCountries = New ADODB.Recordset
        SQL = "select ID, Continent, Country, Prefix, CallsAllowed from ForbiddenCountries_Table"
        SQL = SQL & " Where Val(Prefix) = '" & Val(txtPrefix.Text) & "'"
        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The prefix acts as the key: if a row with the same numeric prefix exists, the first one
        ' returned is overwritten with all four values, continent included, so it can move to
        ' another continent; a new row is added only when none exists.
        If ForbiddenCountries.EOF <> True Then

            ForbiddenCountries.Update()
            ForbiddenCountries.Fields("Continent").Value = cmbContinent.Text
            ForbiddenCountries.Fields("Country").Value = txtCountry.Text
            ForbiddenCountries.Fields("Prefix").Value = txtPrefix.Text
            ForbiddenCountries.Fields("CallsAllowed").Value = chkAllowCalls.Checked
            ForbiddenCountries.Update()
            m = strCaptionTexts(815)
            MsgBox(m, , strCaptionTexts(509))
        Else
            ForbiddenCountries.AddNew()
            ForbiddenCountries.Fields("Continent").Value = cmbContinent.Text
            ForbiddenCountries.Fields("Country").Value = txtCountry.Text
            ForbiddenCountries.Fields("Prefix").Value = txtPrefix.Text
            ForbiddenCountries.Fields("CallsAllowed").Value = chkAllowCalls.Checked
            ForbiddenCountries.Update()
            m = strCaptionTexts(816)
            MsgBox(m, , strCaptionTexts(509))
        End If

        ' The reload shows the continent currently in the combo; the edit fields keep their values
        ' because this path does not clear them.
        Call RefreshDataGridView()

    End Sub

    Private Sub DeleteCountry()

        Dim i As Integer = 0
        Dim Continent As String = ""
        Dim Country As String = ""
        Dim Prefix As Integer = 0
        Dim CallsAllowed As Boolean = False

        ' bezID holds the ID from the last clicked grid row; if it holds no number, Val yields 0
        ' and the lookup searches for ID 0.
        CloseRecordset(ForbiddenCountries)
        ForbiddenCountries = New ADODB.Recordset
        SQL = "select ID, Continent, Country, Prefix, CallsAllowed from ForbiddenCountries_Table"
        SQL = SQL & " Where Val(ID) = '" & Val(bezID.Text) & "'"
        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' With no matching row there is no prompt and no change; after Yes, Delete removes the
        ' current record and the grid is reloaded, and No leaves everything as it was.
        If ForbiddenCountries.EOF <> True Then
            Continent = ForbiddenCountries.Fields("Continent").Value.ToString
            Country = ForbiddenCountries.Fields("Country").Value.ToString
            ' Prefix is an Integer here, so the stored text is converted to a number for the
            ' message; a stored 0049 is shown as 49.
            Prefix = ForbiddenCountries.Fields("Prefix").Value.ToString
            m = strCaptionTexts(817)
            m = m & vbCrLf
            m = m & Continent & vbCrLf
            m = m & Country & " " & Prefix
            jn = MsgBox(m, vbYesNo, strCaptionTexts(505))
            If jn = vbYes Then
                ForbiddenCountries.Delete()
                Call RefreshDataGridView()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the same query and grid rebuild as the continent handler but leaves the edit fields
    ''' alone, which is why Save and Delete call it instead of changing the selection.
    ''' </summary>
    Private Sub RefreshDataGridView()
        Dim ID As Integer = 0
        Dim Continent As String = ""
        Dim Country As String = ""
        Dim Prefix As String = ""
        Dim CallsAllowed As Boolean = False

        grdCountry.Rows.Clear()
        grdCountry.Columns.Clear()
        Call LoadgrdCountryColumns()

        CloseRecordset(ForbiddenCountries)
        ForbiddenCountries = New ADODB.Recordset
        SQL = "select ID, Continent, Country, Prefix, CallsAllowed from ForbiddenCountries_Table"
        SQL = SQL & " Where Continent = '" & Replace(cmbContinent.Text, "'", "''") & "'"
        SQL = SQL & " Order By Country"

        ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If ForbiddenCountries.EOF <> True Then
            Do
                ID = ForbiddenCountries.Fields("ID").Value
                Country = ForbiddenCountries.Fields("Country").Value.ToString
                Prefix = ForbiddenCountries.Fields("Prefix").Value.ToString
                CallsAllowed = ForbiddenCountries.Fields("CallsAllowed").Value
                grdCountry.Rows.Add(ID, Country, Prefix, CallsAllowed)
                ForbiddenCountries.MoveNext()
            Loop Until ForbiddenCountries.EOF = True
        End If

    End Sub

    Public Sub LoadDridViewgrdCountry()
        With grdCountry
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BorderStyle = BorderStyle.None
            .BackgroundColor = mFormBackColor
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            ' Cells cannot be edited in place; every change goes through the edit fields and
            ' SaveCountry.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            ' With whole-row selection, a click on any cell selects the row that
            ' grdCountry_CellClick reads.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb("75", "192", "255")
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb("0", "0", "180")
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font("Arial", 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            ' This must be False for the header BackColor below to take effect; with visual styles
            ' on, the system theme draws the headers.
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(216, 228, 248)
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue
            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray

        End With
    End Sub

    ''' <summary>
    ''' The order in which the columns are added fixes the positions used by Rows.Add and by
    ''' the clicked row's cells in grdCountry_CellClick.
    ''' </summary>
    Public Sub LoadgrdCountryColumns()

        With grdCountry
            Dim txtColumnID As New DataGridViewTextBoxColumn
            With txtColumnID
                .HeaderText = ""
                ' The ID column is hidden but keeps position 0. Its width is the minimum width 5,
                ' which .NET makes of 0 and Mono requires.
                .Width = 5
                .DisplayIndex = 0
                ' DataPropertyName plays no part in where values land, since rows are added by
                ' position with Rows.Add and no DataSource is set in this code.
                .DataPropertyName = "ID"
                .Visible = False
                .HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(txtColumnID)

            Dim txtColumnCountry As New DataGridViewTextBoxColumn
            With txtColumnCountry
                .HeaderText = strCaptionTexts(802)
                .Width = 200
                .DisplayIndex = 1
                ' This column's property name is the translated caption text, not a field name; as
                ' with the other columns, it does not decide what the cells hold.
                .DataPropertyName = strCaptionTexts(802)
                .HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(txtColumnCountry)

            Dim txtColumnPrefix As New DataGridViewTextBoxColumn
            With txtColumnPrefix
                .HeaderText = strCaptionTexts(803)
                .Width = 100
                .DisplayIndex = 2
                .DataPropertyName = "Prefix"
                .HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(txtColumnPrefix)

            ' This check-box column shows the CallsAllowed Boolean passed as the fourth Rows.Add
            ' value, and grdCountry_CellClick reads it back from cell 3.
            Dim txtColumnCallsAllowed As New DataGridViewCheckBoxColumn
            With txtColumnCallsAllowed
                .HeaderText = "A"
                .Width = 50
                .DisplayIndex = 3
                .DataPropertyName = "CallsAllowed"
                .HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(txtColumnCallsAllowed)


        End With

    End Sub

End Class
