''' <summary>
''' Lists and edits the remote PBX entries kept as rows of ExtLine_Table with LineType 'x-PBX',
''' using a grid and a set of edit fields. On load the grid is styled and given its four columns,
''' then filled from the table, and the fields are reset with a proposed next ID. Clicking a row
''' loads that record into the fields; Save checks the fields, asks whether to insert or overwrite,
''' writes the record with an encrypted password, then refreshes the fields and grid; Delete removes
''' the row last clicked. Every query here goes through the one ExtLine recordset, so each step
''' closes and recreates it before opening its own query. When bStatusRun is set, a successful save
''' also updates the line combo on frmDialPlan and the line list on frmStart.
''' </summary>
Public Class frmDirectPBX

    ''' <summary>
    ''' Reused by every query in the form; each method rebuilds the text from scratch before opening
    ''' ExtLine.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' Holds the ID from the first grid column of the last clicked row; DeleteRemotPBX uses it
    ''' instead of the ID text box, so New or edits to the fields do not change which row is
    ''' deleted, and before any click it is 0.
    ''' </summary>
    Dim nPBX_ID As Integer = 0
    ''' <summary>
    ''' Set only when SaveRemotePBX actually writes a row and reset at the start of each save, so
    ''' CheckSaveRemotePBX updates the other forms only after a completed save.
    ''' </summary>
    Dim bSavedRemotePBX As Boolean = False

    Private Sub frmDirectPBX_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The grid must be styled and given its columns before ReadRemotePBX adds four-value rows;
    ''' ClearFields runs last so the ID box shows the next free ID.
    ''' </summary>
    Private Sub frmDirectPBX_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' *************** Texte TOOLS ***************************************
        ToolTip1.SetToolTip(cmdSave, strCaptionTexts(1401))
        ToolTip1.SetToolTip(cmdNew, strCaptionTexts(1402))
        ToolTip1.SetToolTip(cmdDelete, strCaptionTexts(1403))

        LoadDG_Direct_PBX_List()
        Load_Direct_PBX_ListCols()

        ReadRemotePBX()
        ClearFields()

    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        Dim nLineID As Integer
        ' Val reads the leading number of the text, so "12x" gives 12 and non-numeric text gives
        ' 0, which skips the frmStart update in CheckSaveRemotePBX.
        nLineID = Val(txtRemotePBX_ID.Text)
        CheckSaveRemotePBX(nLineID)
    End Sub
    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click
        ClearFields()
    End Sub
    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        DeleteRemotPBX()
    End Sub

    Private Sub picPassword_Click(sender As System.Object, e As System.EventArgs) Handles picPassword.Click
        ' Toggles masking; assigning an empty string to the Char property clears the mask, and the
        ' next click restores "*".
        If CStr(txtPassword.PasswordChar) = "*" Then
            txtPassword.PasswordChar = ""
        Else
            txtPassword.PasswordChar = CChar("*")
        End If
    End Sub

    Private Sub grdPBX_List_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPBX_List.CellClick
        ' Clicks on the column header report row index -1 and have no record to load.
        If e.RowIndex < 0 Then Exit Sub
        nPBX_ID = grdPBX_List.CurrentRow.Cells(0).Value

        Dim PassWord As String

        CloseRecordset(ExtLine)
        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        ' LineID is converted with Cdbl in the query so the row is matched by its numeric value.
        SQL = SQL & " Where Cdbl(LineID) = '" & nPBX_ID & "'"

        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If ExtLine.EOF <> True Then
            txtRemotePBX_ID.Text = ExtLine.Fields("LineID").Value.ToString
            txtPbxName.Text = ExtLine.Fields("LineName").Value.ToString
            txtAuthUser.Text = ExtLine.Fields("AuthUser").Value.ToString
            PassWord = Trim(ExtLine.Fields("Password").Value.ToString)
            ' SaveRemotePBX stores the password encrypted, so it is decrypted before it is shown.
            PassWord = Decrypt(PassWord) 'decrypts PassWord
            txtPassword.Text = PassWord
            txtDomainRealm.Text = ExtLine.Fields("DomainRealm").Value.ToString
            ' RegOnStartUp is read as text and parsed with CBool to set the checkbox.
            CheckBoxRegRemotePBX.Checked = CBool(ExtLine.Fields("RegOnStartUp").Value.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Empties the text fields (the register checkbox keeps its state) and proposes a new ID one
    ''' above the highest LineID in the whole table, not only x-PBX rows; for example IDs 3, 10 and
    ''' 702 give 703.
    ''' </summary>
    Private Sub ClearFields()

        txtPbxName.Text = ""
        txtAuthUser.Text = ""
        txtPassword.Text = ""
        txtDomainRealm.Text = ""

        Dim nLineID As Integer = 0

        CloseRecordset(ExtLine)
        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        SQL = SQL & " Order by Cdbl(LineID)"

        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' An empty table starts numbering at 701.
        If ExtLine.EOF = True Then
            nLineID = 701
            txtRemotePBX_ID.Text = nLineID
        Else
            ' Sorting by Cdbl(LineID) makes the last row the numerically largest, so MoveLast
            ' finds the maximum; a text sort would put "9" after "10".
            ExtLine.MoveLast()
            nLineID = ExtLine.Fields("LineID").Value
            nLineID = nLineID + 1
            txtRemotePBX_ID.Text = nLineID
        End If

        txtPbxName.Focus()

    End Sub

    ''' <summary>
    ''' The grid and field refresh happen inside SaveRemotePBX; this wrapper only passes the result
    ''' on to other forms.
    ''' </summary>
    Private Sub CheckSaveRemotePBX(ByVal nLineID As Integer)

        Dim strLineName As String = txtPbxName.Text
        ' The stored name is read before saving, so an edited PBX can be found by its old name.
        Dim strOldLineName As String = StoredLineName(nLineID, strLineName)
        SaveRemotePBX()

        If bStatusRun = True And bSavedRemotePBX = True Then
            ' Removing before adding keeps the name in the combo once when it is already listed;
            ' Remove does nothing if the name is absent.
            frmDialPlan.ComboLine.Items.Remove(strLineName)
            frmDialPlan.ComboLine.Items.Add(strLineName)
            '################################################################
            'Add Remote PBX to Global Line List
            If nLineID > 0 Then
                ' The entry is removed under its old name and added under the new one, so a rename
                ' replaces the old entry.
                frmStart.RemoveLine(nLineID, strOldLineName)
                frmStart.AddRemotePBX(nLineID, strLineName)
            End If
            '################################################################
        End If
    End Sub

    ''' <summary>
    ''' Checks the four fields in order and stops at the first empty one with a message and focus on
    ''' that field, leaving bSavedRemotePBX False; then confirms and either inserts a new row or
    ''' overwrites the row with the same ID.
    ''' </summary>
    Private Sub SaveRemotePBX()
        Dim Password As String
        Dim Password_Encrypted As String
        Dim Modusvar As Boolean
        Modusvar = False
        bSavedRemotePBX = False

        '*************************************************************************
        ' Kontrollieren ob Felder ausgefüllt sind
        If txtPbxName.Text.Length = 0 Then
            m = strCaptionTexts(1405)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPbxName.Focus()
            Exit Sub
        End If

        If txtAuthUser.Text.Length = 0 Then
            m = strCaptionTexts(1406)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAuthUser.Focus()
            Exit Sub
        End If

        If txtPassword.Text.Length = 0 Then
            m = strCaptionTexts(1407)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPassword.Focus()
            Exit Sub
        End If

        If txtDomainRealm.Text.Length = 0 Then
            m = strCaptionTexts(1408)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDomainRealm.Focus()
            Exit Sub
        End If

        ' Checken ob Remote PBX in Datenbank schon vorhanden ist
        ' -------------------------------------------------------

        Dim nLineID As Integer = 0
        CloseRecordset(ExtLine)
        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        ' Looks up the ID from the text box to choose between insert (no row found) and overwrite
        ' (row found).
        SQL = SQL & " Where Val(LineID) = '" & Val(txtRemotePBX_ID.Text) & "'"

        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If ExtLine.EOF = True Then
            m = strCaptionTexts(1409)
            ' Answering No to either confirmation leaves the table unchanged.
            jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
            If jn = vbYes Then
                Modusvar = False
            Else
                Exit Sub
            End If
        Else
            m = strCaptionTexts(1404)
            jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
            If jn = vbYes Then
                ' The found row's ID is kept so the update branch can reopen exactly that row.
                nLineID = ExtLine.Fields("LineID").Value
                Modusvar = True
            Else
                Exit Sub
            End If
        End If

        ' Speichern der RemotePBX
        ' ------------------------
        If Modusvar = False Then

            CloseRecordset(ExtLine)
            ExtLine = New ADODB.Recordset
            SQL = "select * from ExtLine_Table"

            ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ExtLine.AddNew()

            ' UserName and AuthUser both take the auth user field, DisplayName takes the PBX name,
            ' and Proxy and DomainRealm both take the domain field.
            ExtLine.Fields("LineID").Value = txtRemotePBX_ID.Text   ' Getrennt vergeben damit getrennte Nummerierung
            ExtLine.Fields("LineName").Value = txtPbxName.Text
            ExtLine.Fields("UserName").Value = txtAuthUser.Text
            ExtLine.Fields("AuthUser").Value = txtAuthUser.Text

            Password = txtPassword.Text
            Password_Encrypted = Encrypt(Password) 'encrypts Password Function
            ExtLine.Fields("Password").Value = Password_Encrypted

            ExtLine.Fields("Codec").Value = "234"
            ExtLine.Fields("DisplayName").Value = txtPbxName.Text
            ExtLine.Fields("TelNb").Value = ""
            ExtLine.Fields("IncallTo").Value = ""
            ExtLine.Fields("IncallType").Value = ""

            ExtLine.Fields("Proxy").Value = txtDomainRealm.Text
            ExtLine.Fields("DomainRealm").Value = txtDomainRealm.Text
            ExtLine.Fields("RegOnStartUp").Value = CheckBoxRegRemotePBX.Checked
            ' This value must match the filter in ReadRemotePBX, or the saved row would not appear
            ' in the grid.
            ExtLine.Fields("LineType").Value = "x-PBX"

            ExtLine.Update()
            bSavedRemotePBX = True

            ' ClearFields runs after the write, so the proposed next ID already counts the new
            ' row.
            ClearFields()
            ReadRemotePBX()

        End If

        ' Reopens the row found during the check and rewrites the same field set as the insert
        ' branch; the LineID written equals the one looked up, since both come from the ID box.
        If Modusvar = True Then
            CloseRecordset(ExtLine)
            ExtLine = New ADODB.Recordset
            SQL = "select * from ExtLine_Table"
            SQL = SQL & " Where Val(LineID) = '" & nLineID & "'"
            ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ExtLine.Update()

            ExtLine.Fields("LineID").Value = txtRemotePBX_ID.Text
            ExtLine.Fields("LineName").Value = txtPbxName.Text
            ExtLine.Fields("UserName").Value = txtAuthUser.Text
            ExtLine.Fields("AuthUser").Value = txtAuthUser.Text

            Password = txtPassword.Text
            Password_Encrypted = Encrypt(Password) 'encrypts Password Function
            ExtLine.Fields("Password").Value = Password_Encrypted

            ExtLine.Fields("Codec").Value = "234"
            ExtLine.Fields("DisplayName").Value = txtPbxName.Text
            ExtLine.Fields("TelNb").Value = ""
            ExtLine.Fields("IncallTo").Value = ""
            ExtLine.Fields("IncallType").Value = ""

            ExtLine.Fields("Proxy").Value = txtDomainRealm.Text
            ExtLine.Fields("DomainRealm").Value = txtDomainRealm.Text
            ExtLine.Fields("RegOnStartUp").Value = CheckBoxRegRemotePBX.Checked
            ExtLine.Fields("LineType").Value = "x-PBX"
            ExtLine.Update()
            bSavedRemotePBX = True

            ClearFields()
            ReadRemotePBX()
        End If
    End Sub

    Private Sub DeleteRemotPBX()
        ' The confirmation shows the name in the edit field, while the row deleted is the one
        ' matching nPBX_ID from the last grid click.
        m = strCaptionTexts(1410) & " " & txtPbxName.Text
        jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
        If jn = vbYes Then
            'aus ExtLine_Table den Datensatz mit der ausgewählten LineID löschen
            CloseRecordset(ExtLine)
            ExtLine = New ADODB.Recordset

            SQL = "select LineID, LineName from ExtLine_Table"
            SQL = SQL & " Where Cdbl(LineID) = '" & nPBX_ID & "'"

            ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' If no row matches, nothing is deleted and the fields and grid stay as they are.
            If ExtLine.EOF <> True Then
                ExtLine.Delete()
                ClearFields()
                ReadRemotePBX()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch with all x-PBX rows sorted by name.
    ''' </summary>
    Private Sub ReadRemotePBX()
        'Aktuelle Line aufzeichnen selektieren
        Dim nLineID As Integer = 0
        Dim LineName As String = ""
        Dim DomainRealm As String = ""
        Dim Modus As String = ""
        Dim bRegister As Boolean = False

        grdPBX_List.Rows.Clear()

        CloseRecordset(ExtLine)
        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"

        SQL += " Where LineType = 'x-PBX'"

        SQL += " Order by LineName ASC"

        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The loop body reads fields before its first EOF test, so it runs only when at least one
        ' row exists.
        If ExtLine.EOF <> True Then
            Do
                nLineID = ExtLine.Fields("LineID").Value
                LineName = ExtLine.Fields("Linename").Value.ToString
                DomainRealm = ExtLine.Fields("DomainRealm").Value.ToString
                bRegister = CBool(ExtLine.Fields("RegOnStartUp").Value.ToString)
                If bRegister = True Then
                    ' "X" in the R column marks a PBX that registers on start-up.
                    Modus = "X"
                Else
                    Modus = ""
                End If

                ' Values go in column order: ID, name, domain, register mark; the cell click
                ' handler reads the ID from column 0.
                grdPBX_List.Rows.Add(nLineID, LineName, DomainRealm, Modus)

                ExtLine.MoveNext()
            Loop Until ExtLine.EOF = True
        End If

    End Sub

    Public Sub LoadDG_Direct_PBX_List()

        With grdPBX_List
            .GridColor = System.Drawing.Color.Gray
            .CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
            .BackgroundColor = System.Drawing.Color.White
            .ScrollBars = System.Windows.Forms.ScrollBars.Vertical

            ' With no blank new-row line, every clickable row is a data row whose first cell holds
            ' an ID.
            .AllowUserToAddRows = False

            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 8.0!)
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8.0!)
            .DefaultCellStyle.ForeColor = Color.Black

            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False

            .AllowUserToDeleteRows = False

            ' Cells can only change through code, so the grid always shows what ReadRemotePBX
            ' loaded.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]

            ' Selection Color
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(75, 192, 255)
            .DefaultCellStyle.SelectionForeColor = System.Drawing.Color.FromArgb(0, 0, 180)

            .ColumnHeadersVisible = True
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(216, 228, 248)
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue

            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray

        End With

    End Sub

    ''' <summary>
    ''' Adds the four text columns in the order ReadRemotePBX fills them; column 0 must stay the ID
    ''' because the click handler reads it by index.
    ''' </summary>
    Public Sub Load_Direct_PBX_ListCols()

        Dim nCol1, nCol2, nCol3, nCol4 As DataGridViewTextBoxColumn

        With grdPBX_List.Columns

            nCol1 = New DataGridViewTextBoxColumn
            With nCol1
                .HeaderText = "ID"
                .Width = 60
                .DisplayIndex = 0
                .Visible = True
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(nCol1)

            nCol2 = New DataGridViewTextBoxColumn
            With nCol2
                .HeaderText = "PBX Name"
                .Width = 160
                .DisplayIndex = 1
                .ToolTipText = "PBX Name"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(nCol2)

            nCol3 = New DataGridViewTextBoxColumn
            With nCol3
                .HeaderText = "PBX IP / FQDN"
                .Width = 125
                .DisplayIndex = 2
                .ToolTipText = "PBX IP / FQDN"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(nCol3)

            nCol4 = New DataGridViewTextBoxColumn
            With nCol4
                .HeaderText = "R"
                .Width = 40
                .DisplayIndex = 3
                .ToolTipText = "Register"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(nCol4)

        End With

    End Sub

End Class
