' Runs a phone book form that keeps contacts in the PhoneBook_Table recordset on PhoneBookConn and
' mirrors them into two XML address-book files. Load styles the grid and fills it from the table;
' clicking a row copies its cells into the text boxes and remembers its ID in aktID. Save, Delete
' and New act on that ID. After each successful save or delete, the grid is reloaded, both XML
' files are rebuilt from the whole table, and the fields are cleared. The grid column order, the
' Rows.Add argument order and the cell indexes read on click must all stay the same.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Public Class frmPhoneBook
    ''' <summary>
    ''' Reused by every query in the form; each method overwrites it before opening a recordset.
    ''' </summary>
    Private SQL As String = ""
    ''' <summary>
    ''' ID of the contact shown in the text boxes, or 0 after ClearFields. Save and Delete look up
    ''' the row by this value, so it decides whether Save updates or inserts.
    ''' </summary>
    Dim aktID As Integer = 0
    Private Sub frmPhoneBook_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
    Private Sub frmPhoneBook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions come from strCaptionTexts by fixed index; labels 472 to 479 reuse the same
        ' texts as the grid column headers.
        Me.BackColor = mFormColor.mFormBackColor
        ToolTip1.SetToolTip(Me.cmdSave, strCaptionTexts(484))
        ToolTip1.SetToolTip(Me.cmdNew, strCaptionTexts(485))
        ToolTip1.SetToolTip(Me.cmdDelete, strCaptionTexts(486))
        Label1.Text = strCaptionTexts(472)
        Label2.Text = strCaptionTexts(473)
        Label3.Text = strCaptionTexts(474)
        Label4.Text = strCaptionTexts(475)
        Label5.Text = strCaptionTexts(476)
        Label6.Text = strCaptionTexts(477)
        Label7.Text = strCaptionTexts(478)
        Label8.Text = strCaptionTexts(479)
        ' Columns are added here and then rebuilt by ReadPhonebookDB, which clears them first, so
        ' they are not doubled.
        LoadDG_PhoneBook()
        LoadDG_PhoneBookColumns()

        ReadPhonebookDB()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SavePhoneBook()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        ClearFields()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        DeletePhoneBook()
    End Sub

    Private Sub txtPhoneNb_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhoneNb.KeyPress
        ' Any typed character that IsNumeric rejects is swallowed, except Backspace so the user
        ' can still erase.
        If Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then 'return only digits
            e.Handled = True
        End If
    End Sub

    Private Sub dg_PhoneBook_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg_PhoneBook.CellClick
        ' A click on the column header gives a row index of -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' Cell indexes follow the column order built in LoadDG_PhoneBookColumns: 0 is the hidden
        ' ID, then name, contact, phone, e-mail, address, zip, town, country. With full-row
        ' selection the clicked row is the current row.
        aktID = dg_PhoneBook.CurrentRow.Cells(0).Value
        txtName.Text = dg_PhoneBook.CurrentRow.Cells(1).Value.ToString
        txtContact.Text = dg_PhoneBook.CurrentRow.Cells(2).Value.ToString
        txtPhoneNb.Text = dg_PhoneBook.CurrentRow.Cells(3).Value.ToString
        txtEMail.Text = dg_PhoneBook.CurrentRow.Cells(4).Value.ToString
        txtAddress.Text = dg_PhoneBook.CurrentRow.Cells(5).Value.ToString
        txtZip.Text = dg_PhoneBook.CurrentRow.Cells(6).Value.ToString
        txtTown.Text = dg_PhoneBook.CurrentRow.Cells(7).Value.ToString
        txtCountry.Text = dg_PhoneBook.CurrentRow.Cells(8).Value.ToString
    End Sub

    Private Sub ClearFields()
        ' Resetting the ID means the next save takes the insert branch unless a row has ID 0.
        aktID = 0
        txtName.Text = ""
        txtContact.Text = ""
        txtPhoneNb.Text = ""
        txtEMail.Text = ""
        txtAddress.Text = ""
        txtZip.Text = ""
        txtTown.Text = ""
        txtCountry.Text = ""
        txtName.Focus()
    End Sub

    Private Sub ReadPhonebookDB()
        Dim ID As Integer = 0
        Dim l_Name As String = ""
        Dim l_Contact As String = ""
        Dim l_PhoneNb As String = ""
        Dim l_email As String = ""
        Dim l_Address As String = ""
        Dim l_Zip As String = ""
        Dim l_Town As String = ""
        Dim l_Country As String = ""

        ' Both rows and columns are dropped and the columns rebuilt, so repeated reloads after
        ' save or delete start from the same fixed layout.
        dg_PhoneBook.Rows.Clear()
        dg_PhoneBook.Columns.Clear()
        LoadDG_PhoneBookColumns()

        PhoneBook = New ADODB.Recordset

        SQL = "select * from PhoneBook_Table"
        SQL = SQL + " Order By Name"
        PhoneBook.Open(SQL, PhoneBookConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The EOF check comes first because a Do ... Loop Until body always runs once, and an
        ' empty table would otherwise read fields with no current row.
        If PhoneBook.EOF <> True Then
            Do
                ID = PhoneBook.Fields("ID").Value.ToString
                l_Name = PhoneBook.Fields("Name").Value.ToString
                l_Contact = PhoneBook.Fields("Contact").Value.ToString
                l_PhoneNb = PhoneBook.Fields("PhoneNb").Value.ToString
                l_email = PhoneBook.Fields("EMail").Value.ToString
                l_Address = PhoneBook.Fields("Address").Value.ToString
                l_Zip = PhoneBook.Fields("Zip").Value.ToString
                l_Town = PhoneBook.Fields("Town").Value.ToString
                l_Country = PhoneBook.Fields("Country").Value.ToString

                ' Argument order must match the column order; the ID goes into the hidden first
                ' column, where CellClick reads it back.
                dg_PhoneBook.Rows.Add(ID, l_Name, l_Contact, l_PhoneNb, l_email, l_Address, l_Zip, l_Town, l_Country)

                PhoneBook.MoveNext()
            Loop Until PhoneBook.EOF
        End If
    End Sub

    ''' <summary>
    ''' Validates the name and phone number, then writes the text boxes to the row whose ID equals
    ''' aktID, or adds a new row when none matches. On success it reloads the grid, rebuilds the XML
    ''' files and clears the fields, in that order.
    ''' </summary>
    Private Sub SavePhoneBook()
        ' A name made only of spaces counts as empty and is rejected here.
        If Trim(txtName.Text) = "" Then
            ' Name is checked before phone number, so only the first missing field is reported and
            ' gets focus.
            m = strCaptionTexts(480)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            txtName.Focus()
            Exit Sub
        End If

        If Trim(txtPhoneNb.Text) = "" Then
            m = strCaptionTexts(481)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            txtPhoneNb.Focus()
            Exit Sub
        End If

        PhoneBook = New ADODB.Recordset

        SQL = "select * from PhoneBook_Table"
        ' The ID is compared with Val(ID) against the quoted aktID. For example, after clicking
        ' the row with ID 12 the filter reads Val(ID) = '12'; after ClearFields it reads Val(ID) =
        ' '0'.
        SQL = SQL + " Where Val(ID) = " & "'" & aktID & "'"
        PhoneBook.Open(SQL, PhoneBookConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' A matching row means an existing contact is being edited; no match sends the data to the
        ' AddNew branch.
        If PhoneBook.EOF <> True Then
            PhoneBook.Update()

            PhoneBook.Fields("Name").Value = txtName.Text
            PhoneBook.Fields("Contact").Value = txtContact.Text
            PhoneBook.Fields("PhoneNb").Value = txtPhoneNb.Text
            PhoneBook.Fields("EMail").Value = txtEMail.Text
            PhoneBook.Fields("Address").Value = Me.txtAddress.Text
            PhoneBook.Fields("Zip").Value = txtZip.Text
            PhoneBook.Fields("Town").Value = txtTown.Text
            PhoneBook.Fields("Country").Value = txtCountry.Text
            PhoneBook.Update()

            ' The grid is reloaded before SaveDB so both show the table after the change, and
            ' ClearFields runs last so aktID goes back to 0 only after the write.
            Call ReadPhonebookDB()
            SaveDB()
            ClearFields()
        Else
            PhoneBook.AddNew()

            PhoneBook.Fields("Name").Value = txtName.Text
            PhoneBook.Fields("Contact").Value = txtContact.Text
            PhoneBook.Fields("PhoneNb").Value = txtPhoneNb.Text
            PhoneBook.Fields("EMail").Value = txtEMail.Text
            PhoneBook.Fields("Address").Value = Me.txtAddress.Text
            PhoneBook.Fields("Zip").Value = txtZip.Text
            PhoneBook.Fields("Town").Value = txtTown.Text
            PhoneBook.Fields("Country").Value = txtCountry.Text
            PhoneBook.Update()

            Call ReadPhonebookDB()
            SaveDB()
            ClearFields()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds phonebook.xml and gs_phonebook.xml under LocalPath from every row of
    ''' PhoneBook_Table, sorted by name. Only Name, Contact and PhoneNb are exported; e-mail and
    ''' address fields stay in the table.
    ''' </summary>
    Sub SaveDB()
        Dim path As String = LocalPath & "\Provisioning\PhoneBook\phonebook.xml"
        Dim gspath As String = LocalPath & "\Provisioning\PhoneBook\gs_phonebook.xml"
        Dim l_Name As String = ""
        Dim l_Contact As String = ""
        Dim l_PhoneNb As String = ""

        Dim xmld As XmlDocument
        Dim xmlE, xmlPerson, xmlNumber, xmlGroups, xmlGroupID, xmlFName, xmlLName, xmlAccount As XmlElement
        Dim xmlT As XmlText

        xmld = New XmlDocument()
        ' Resets both files to an empty AddressBook root before contacts are added. With an
        ' empty table they stay that way, so deleting the last contact empties both.
        xmld.LoadXml("<?xml version=""1.0"" encoding=""UTF-8""?><AddressBook/>")
        xmld.Save(path)
        xmld.Save(gspath)
        ' The empty document is read back from path, so each contact is appended to that file's
        ' AddressBook root.
        xmld.Load(path)

        PhoneBook = New ADODB.Recordset

        SQL = "select * from PhoneBook_Table"
        SQL = SQL + " Order By Name"
        PhoneBook.Open(SQL, PhoneBookConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If PhoneBook.EOF <> True Then
            Do
                l_Name = PhoneBook.Fields("Name").Value.ToString
                l_Contact = PhoneBook.Fields("Contact").Value.ToString
                l_PhoneNb = PhoneBook.Fields("PhoneNb").Value.ToString

                ' Each contact becomes Contact with LastName taken from Name, FirstName from
                ' Contact, a Phone element holding phonenumber and accountindex, and Groups
                ' holding groupid. The constant texts 1 and 0 are written for every contact.
                xmlPerson = xmld.CreateElement("Contact")

                xmlLName = xmld.CreateElement("LastName")
                xmlFName = xmld.CreateElement("FirstName")
                xmlNumber = xmld.CreateElement("Phone")

                xmlE = xmld.CreateElement("phonenumber")
                xmlAccount = xmld.CreateElement("accountindex")
                xmlT = xmld.CreateTextNode(l_Name)
                xmlLName.AppendChild(xmlT)
                xmlT = xmld.CreateTextNode(l_Contact)
                xmlFName.AppendChild(xmlT)
                xmlT = xmld.CreateTextNode(l_PhoneNb)
                xmlE.AppendChild(xmlT)

                xmlT = xmld.CreateTextNode("1")
                xmlAccount.AppendChild(xmlT)

                xmlPerson.AppendChild(xmlLName)
                xmlPerson.AppendChild(xmlFName)

                ' Phone is attached to the contact before its children are filled; both orders
                ' give the same tree, because the document is only written after the contact is
                ' complete.
                xmlPerson.AppendChild(xmlNumber)

                xmlNumber.AppendChild(xmlE)
                xmlNumber.AppendChild(xmlAccount)

                xmlGroups = xmld.CreateElement("Groups")
                xmlGroupID = xmld.CreateElement("groupid")
                xmlT = xmld.CreateTextNode("0")
                xmlGroupID.AppendChild(xmlT)
                xmlGroups.AppendChild(xmlGroupID)
                xmlPerson.AppendChild(xmlGroups)

                ' New contacts go under the root element, so the files keep a single AddressBook
                ' root holding one Contact per row.
                xmld.DocumentElement.AppendChild(xmlPerson)
                ' Both files are written again after each row, so after the loop they hold every
                ' contact, and a failure partway leaves the rows done so far.
                xmld.Save(path)
                xmld.Save(gspath)
                Call PhoneBook.MoveNext()
            Loop Until PhoneBook.EOF
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation with the name and phone number, then deletes the row whose ID equals
    ''' aktID. It refreshes the grid, the XML files and the fields only when that row exists.
    ''' </summary>
    Private Sub DeletePhoneBook()
        If txtName.Text = Trim("") Then
            m = strCaptionTexts(482)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            Exit Sub
        End If
        ' The prompt shows the text box contents, which are the values of the clicked row unless
        ' the user has edited them since.
        m = strCaptionTexts(483) & " " & txtName.Text & " - " & txtPhoneNb.Text & " ?"
        jn = MsgBox(m, MsgBoxStyle.YesNo, Nothing)
        If jn = vbYes Then
            PhoneBook = New ADODB.Recordset
            SQL = "select * from PhoneBook_Table"
            SQL = SQL + " Where Val(ID) = " & "'" & aktID & "'"
            PhoneBook.Open(SQL, PhoneBookConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' When no row has that ID nothing is deleted and the fields keep their contents.
            If PhoneBook.EOF <> True Then
                ' The XML files are rewritten by SaveDB, which this path calls after the grid
                ' is reloaded.
                PhoneBook.Delete()
                Call ReadPhonebookDB()
                SaveDB()
                ClearFields()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the grid's look and behavior once on load; these settings are not touched by the column
    ''' rebuild in ReadPhonebookDB.
    ''' </summary>
    Sub LoadDG_PhoneBook()
        With dg_PhoneBook
            .GridColor = Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.White
            .ScrollBars = ScrollBars.Both
            ' With no blank new-row line, every row the user can click has cells filled by
            ' ReadPhonebookDB, so CellClick finds values to copy.
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 8)
            .DefaultCellStyle.Font = New Font("Arial", 8)
            .DefaultCellStyle.ForeColor = Color.Black
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False
            ' Users cannot edit cells directly; changes go through the text boxes and Save, which
            ' keeps the grid and the table in step.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            ' Full-row selection makes a click on any cell make that row current, which CellClick
            ' relies on.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The quoted numbers are converted to Integer when FromArgb is called, so they act the
            ' same as the plain numbers used for the header color.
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
    ''' Adds nine text columns in the fixed order ID, name, contact, phone, e-mail, address, zip,
    ''' town, country; each DisplayIndex equals its position. ReadPhonebookDB and CellClick depend
    ''' on this order, so a new column must be added in all three places.
    ''' </summary>
    Sub LoadDG_PhoneBookColumns()
        With dg_PhoneBook.Columns
            Dim ColID As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColID
                .HeaderText = "ID"
                .Width = 40
                .DisplayIndex = 0
                ' The ID column stays hidden but holds the key CellClick copies into aktID, so it
                ' must not be removed.
                .Visible = False
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(ColID)
            Dim ColLName As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColLName
                .HeaderText = strCaptionTexts(472)
                .Width = 150
                .DisplayIndex = 1
                .ToolTipText = strCaptionTexts(472)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColLName)
            Dim ColFName As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColFName
                .HeaderText = strCaptionTexts(473)
                .Width = 100
                .DisplayIndex = 2
                .ToolTipText = strCaptionTexts(473)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColFName)
            Dim ColNb As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColNb
                .HeaderText = strCaptionTexts(474)
                .Width = 150
                .DisplayIndex = 3
                .ToolTipText = strCaptionTexts(474)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColNb)
            Dim ColeMail As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColeMail
                .HeaderText = strCaptionTexts(475)
                .Width = 200
                .DisplayIndex = 4
                .ToolTipText = strCaptionTexts(475)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColeMail)
            Dim ColAddress As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColAddress
                .HeaderText = strCaptionTexts(476)
                .Width = 170
                .DisplayIndex = 5
                .ToolTipText = strCaptionTexts(476)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColAddress)
            Dim ColZip As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColZip
                .HeaderText = strCaptionTexts(477)
                .Width = 60
                .DisplayIndex = 6
                .ToolTipText = strCaptionTexts(477)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColZip)
            Dim ColTown As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColTown
                .HeaderText = strCaptionTexts(478)
                .Width = 100
                .DisplayIndex = 7
                .ToolTipText = strCaptionTexts(478)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColTown)
            Dim ColCountry As Windows.Forms.DataGridViewTextBoxColumn = New Windows.Forms.DataGridViewTextBoxColumn
            With ColCountry
                .HeaderText = strCaptionTexts(479)
                .Width = 100
                .DisplayIndex = 8
                .ToolTipText = strCaptionTexts(479)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(ColCountry)
        End With
    End Sub

End Class
