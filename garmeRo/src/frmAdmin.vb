''' <summary>
''' A form for maintaining the rows of Admin_Table. The grid lists every admin sorted by name.
''' Clicking a row loads that record into the edit fields and switches AktAdminFindFlag to 1, so the
''' next save updates the record instead of inserting a new one. Save, delete and row selection each
''' close the Admin recordset and reopen it with their own query. After a successful change,
''' ClearFields and ReadAdmins reset the fields and rebuild the grid. At load, the grid is styled
''' and its columns are built before ReadAdmins runs, because its Rows.Add calls need the three
''' columns to exist.
''' </summary>
Public Class frmAdmin

    ''' <summary>
    ''' Holds the query text most recently built by any method; each method overwrites it before
    ''' opening Admin.
    ''' </summary>
    Private SQL As String = ""
    ''' <summary>
    ''' 0 means the fields hold a new entry, so SaveAdmin inserts; 1 means they were filled from a
    ''' grid row, so SaveAdmin updates the row keyed by bezDNu. Only grdAdmin_CellClick sets 1 and
    ''' only ClearFields sets 0.
    ''' </summary>
    Private AktAdminFindFlag As Integer = 0

    Private Sub frmAdmin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases whichever recordset the last query left open before the form is disposed.
        CloseRecordset(Admin)
        Me.Dispose()
    End Sub

    Private Sub frmAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor
        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(125))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(503))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(128))
        ToolTip1.SetToolTip(picPassword, mLanguage.strCaptionTexts(512))
        GroupBox1.Text = mLanguage.strCaptionTexts(129)
        bezAdmin.Text = mLanguage.strCaptionTexts(121)
        bezPassword.Text = mLanguage.strCaptionTexts(122)

        ' Styling first, then columns, then data: a DataGridView with no columns cannot accept the
        ' three values each ReadAdmins row adds.
        LoadDG_ListAdmin()
        LoadDG_AdminColumns()

        ReadAdmins()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveAdmin()
    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        ClearFields()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        DeleteAdmin()
    End Sub

    Private Sub picPassword_Click(sender As Object, e As EventArgs) Handles picPassword.Click
        ' Toggles between the masked display and plain text; the stored value is not touched.
        If txtPassword.PasswordChar = "*" Then
            txtPassword.PasswordChar = ""
        Else
            txtPassword.PasswordChar = "*"
        End If
    End Sub

    Private Sub grdAdmin_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdAdmin.CellClick
        Dim l As String

        ' A click on the column header gives RowIndex -1, which has no data row to load.
        If e.RowIndex < 0 Then Exit Sub
        ' Column 0 is the hidden key column built first in LoadDG_AdminColumns.
        bezDNu.Text = grdAdmin.Rows(e.RowIndex).Cells(0).Value
        CloseRecordset(Admin)
        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        ' Both sides go through a numeric conversion, so a cell text of "7" is matched as the
        ' number 7 rather than as text.
        SQL += " Where Cdbl(DNu) = '" & CDbl(bezDNu.Text) & "'"
        Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Not Admin.EOF = True Then
            bezDNu.Text = Admin.Fields("DNu").Value.ToString
            txtAdminName.Text = Admin.Fields("AdminName").Value.ToString
            ' The stored value is trimmed and passed through mLicense.Decrypt for display, the
            ' reverse of the mLicense.Encrypt call SaveAdmin makes before writing.
            l = Trim(Admin.Fields("Password").Value.ToString)
            l = mLicense.Decrypt(l)
            txtPassword.Text = l
            AktAdminFindFlag = 1
        End If
    End Sub

    Private Sub ClearFields()
        bezDNu.Text = ""
        txtAdminName.Text = ""
        txtPassword.Text = ""
        AktAdminFindFlag = 0
        txtAdminName.Focus()
    End Sub

    ''' <summary>
    ''' Empties the name and password boxes but leaves bezDNu and AktAdminFindFlag as they are. The
    ''' third column always shows a fixed mask and never the stored password.
    ''' </summary>
    Private Sub ReadAdmins()
        txtAdminName.Text = ""
        txtPassword.Text = ""
        grdAdmin.Rows.Clear()

        CloseRecordset(Admin)
        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        SQL += " Order By AdminName"

        Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not Admin.EOF = True Then
            Do While Not Admin.EOF
                grdAdmin.Rows.Add(Admin.Fields("DNu").Value.ToString, Admin.Fields("AdminName").Value.ToString, "************")
                Admin.MoveNext()
            Loop
        End If
    End Sub

    Private Sub SaveAdmin()
        Dim c As String
        Dim l As String


        ' Both a name and a password are required; the first empty one gets a message and the
        ' focus, and nothing is written.
        If txtAdminName.Text = "" Then
            m = mLanguage.strCaptionTexts(123)
            MsgBox(m, , mLanguage.strCaptionTexts(505))
            txtAdminName.Focus()
            Exit Sub
        End If
        If txtPassword.Text = "" Then
            m = mLanguage.strCaptionTexts(124)
            MsgBox(m, , mLanguage.strCaptionTexts(505))
            txtPassword.Focus()
            Exit Sub
        End If

        ' Insert path, taken only after the user confirms. Answering No also skips the update
        ' branch below, because the flag is still 0.
        If AktAdminFindFlag = 0 Then
            m = mLanguage.strCaptionTexts(125)
            jn = MsgBox(m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
            If jn = vbYes Then
                CloseRecordset(Admin)
                Admin = New ADODB.Recordset
                SQL = "select * from Admin_Table"
                ' Single quotes are doubled so they stay inside the SQL literal, e.g. O'Neil
                ' becomes O''Neil.
                SQL += " Where AdminName = '" & Replace(txtAdminName.Text, "'", "''") & "'"
                Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' An existing row with the same name blocks the insert; the fields are kept so the
                ' user can change the name.
                If Not Admin.EOF = True Then
                    m = txtAdminName.Text & " " & mLanguage.strCaptionTexts(126)
                    MsgBox(m, , mLanguage.strCaptionTexts(505))
                    txtAdminName.Focus()
                    Exit Sub
                End If

                ' Only AdminName and Password are assigned; DNu is not set here.
                Admin.AddNew()
                Admin.Fields("AdminName").Value = txtAdminName.Text

                c = txtPassword.Text
                c = mLicense.Encrypt(c)
                Admin.Fields("Password").Value = c
                Admin.Update()
                ' ClearFields leaves the flag at 0, and ReadAdmins shows the new row in name
                ' order.
                ClearFields()
                ReadAdmins()
                Exit Sub
            End If
        End If

        ' Update path: the record is found again by its key, and the name and a freshly encrypted
        ' password overwrite the stored values.
        If AktAdminFindFlag = 1 Then
            m = mLanguage.strCaptionTexts(508)
            jn = MsgBox(m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
            If jn = vbYes Then
                CloseRecordset(Admin)
                Admin = New ADODB.Recordset
                SQL = "select * from Admin_Table"
                SQL += " Where Cdbl(DNu) = '" & CDbl(bezDNu.Text) & "'"
                Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Not Admin.EOF = True Then
                    Admin.Update()
                    Admin.Fields("AdminName").Value = txtAdminName.Text
                    l = txtPassword.Text
                    l = mLicense.Encrypt(l)
                    Admin.Fields("Password").Value = l
                    Admin.Update()
                    ClearFields()
                    ReadAdmins()
                Else

                End If
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' bezDNu is filled only by selecting a grid row, so an empty value means nothing is selected
    ''' to delete.
    ''' </summary>
    Private Sub DeleteAdmin()
        If bezDNu.Text = "" Then
            m = mLanguage.strCaptionTexts(128)
            MsgBox(m, , mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        CloseRecordset(Admin)
        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        SQL += " Where Cdbl(DNu) = '" & CDbl(bezDNu.Text) & "'"
        Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Not Admin.EOF = True Then
            ' The confirmation shows the name read from the database rather than from the text
            ' box.
            m = mLanguage.strCaptionTexts(59) & " " & Admin.Fields("AdminName").Value.ToString
            jn = MsgBox(m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
            If jn = vbYes Then
                ' Delete acts on the current row of the open recordset, which is the single row
                ' matched by the key.
                Admin.Delete()
                ClearFields()
                ReadAdmins()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the grid read-only for the user: no adding, deleting, resizing or in-cell editing, and
    ''' a click selects the whole row.
    ''' </summary>
    Public Sub LoadDG_ListAdmin()
        With grdAdmin
            .GridColor = Color.Gray                                  'Gitterlinienfarbe
            .CellBorderStyle = DataGridViewCellBorderStyle.None

            .BackgroundColor = Color.White                           'Hintergrund Tabelle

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
    ''' The column order (key, name, password) must match the value order in ReadAdmins' Rows.Add
    ''' and the Cells(0) lookup in grdAdmin_CellClick. The key column stays hidden but still holds
    ''' its value.
    ''' </summary>
    Public Sub LoadDG_AdminColumns()
        With grdAdmin.Columns
            Dim col1 = New DataGridViewTextBoxColumn()
            With col1
                .HeaderText = "Nº"
                .Width = 50
                .DisplayIndex = 0
                .Visible = False
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(col1)

            Dim col2 = New DataGridViewTextBoxColumn()
            With col2
                .HeaderText = mLanguage.strCaptionTexts(121)
                .Width = 200
                .DisplayIndex = 1
                .ToolTipText = mLanguage.strCaptionTexts(121)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(col2)

            Dim col3 = New DataGridViewTextBoxColumn()
            With col3
                .HeaderText = mLanguage.strCaptionTexts(122)
                .Width = 155
                .DisplayIndex = 2
                .ToolTipText = mLanguage.strCaptionTexts(122)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(col3)
        End With
    End Sub
End Class
