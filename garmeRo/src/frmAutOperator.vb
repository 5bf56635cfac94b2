''' <summary>
''' The automatic operator page of the settings hub. One AutOperator_Table row per operator (name,
''' inbound number, the wave file played to the caller) and one AutOperatorDetail_Table row per
''' digit, both keyed by AutOperatorName. A line or gateway with IncallType 5 names the operator in
''' IncallTo; during the call cCallSession looks the pressed digit up in AutOperatorDetail_Table and
''' dials its DigitUser.
''' </summary>
Public Class frmAutOperator

    Private SQL As String = ""

    ''' <summary>
    ''' Set when an operator is read from the grid, or when the user agrees to overwrite an existing
    ''' name, and cleared by NewAutOperator.
    ''' </summary>
    Private mAutOpFindFlag As Boolean = False

    Private Sub frmAutOperator_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form disposes itself on close, so reopening it needs a new instance.
        Me.Dispose()
    End Sub

    Private Sub frmAutOperator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = mFormColor.mFormBackColor

        ' 657 is the tree node of this page, 1167 the inbound number of the queue page, and 425 to
        ' 427 the digit list columns of frmLineConfig / frmGatewayConfig.
        grpAutOperator.Text = mLanguage.strCaptionTexts(657)
        lblInboundTelNb.Text = mLanguage.strCaptionTexts(1167)
        lblDigit.Text = mLanguage.strCaptionTexts(425)
        lblDigitUser.Text = mLanguage.strCaptionTexts(426)
        lblDescription.Text = mLanguage.strCaptionTexts(427)

        Call LoadDG_AutOperatorList()
        Call Load_AutOperatorListCols()

        lstDigits.Clear()
        With lstDigits
            .View = View.Details
            .Columns.Add(mLanguage.strCaptionTexts(425), 60, HorizontalAlignment.Center)
            .Columns.Add(mLanguage.strCaptionTexts(426), 100, HorizontalAlignment.Center)
            .Columns.Add(mLanguage.strCaptionTexts(427), 250, HorizontalAlignment.Left)
        End With

        Call ReadLogins()
        Call NewAutOperator()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        CheckSaveAutOperator()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        NewAutOperator()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        DeleteAutOperator()
    End Sub

    Private Sub cmdDigitPlayWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDigitPlayWave.Click
        ' When the dialog is cancelled, the existing path is kept.
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        txtDigitPlayWave.Text = Me.OpenFileDialog1.FileName
    End Sub

    Private Sub grdAutOperatorList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAutOperatorList.CellClick
        ' A click on the header row gives -1. The name is in column 1, after the hidden ID.
        If e.RowIndex < 0 Then Exit Sub
        FindAutOperatorDetails(grdAutOperatorList.Rows(e.RowIndex).Cells(1).Value.ToString)
    End Sub

    Private Sub lstDigits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDigits.Click
        ' The clicked digit is copied into the edit fields, where Add replaces it.
        If lstDigits.SelectedItems.Count = 0 Then Exit Sub
        txtDigit.Text = lstDigits.SelectedItems(0).Text
        cmbDigitUser.Text = lstDigits.SelectedItems(0).SubItems(1).Text
        txtDescription.Text = lstDigits.SelectedItems(0).SubItems(2).Text
    End Sub

    Private Sub cmdAddDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDigit.Click
        Dim i As Integer
        Dim sDigit As String = Trim(txtDigit.Text)

        ' The digit is compared with the DTMF string the caller keys in, so it may hold only keypad
        ' characters.
        If sDigit.Length = 0 Then
            m = mLanguage.strCaptionTexts(1181)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDigit.Focus()
            Exit Sub
        End If
        For i = 0 To sDigit.Length - 1
            If "0123456789*#".IndexOf(sDigit.Chars(i)) = -1 Then
                m = mLanguage.strCaptionTexts(1182)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDigit.Focus()
                Exit Sub
            End If
        Next
        If cmbDigitUser.Text.Length = 0 Then
            m = mLanguage.strCaptionTexts(1183)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmbDigitUser.Focus()
            Exit Sub
        End If

        ' A digit already in the list is replaced, so each digit appears once per operator.
        For i = lstDigits.Items.Count - 1 To 0 Step -1
            If lstDigits.Items(i).Text = sDigit Then lstDigits.Items.RemoveAt(i)
        Next

        With lstDigits.Items.Add(sDigit)
            .SubItems.Add(cmbDigitUser.Text)
            .SubItems.Add(txtDescription.Text)
        End With

        txtDigit.Text = ""
        txtDescription.Text = ""
        txtDigit.Focus()
    End Sub

    Private Sub cmdRemoveDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveDigit.Click
        If lstDigits.SelectedItems.Count = 0 Then Exit Sub
        lstDigits.Items.Remove(lstDigits.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Checks run in this order: empty name, overwrite prompt for a new entry with an existing
    ''' name, empty wave path, wave file exists, at least one digit.
    ''' </summary>
    Private Sub CheckSaveAutOperator()
        Dim sAutOpName As String = Trim(txtAutOperatorName.Text)
        Dim flagSave As Boolean = False
        Dim objAutOp As cAutOpData

        If sAutOpName.Length = 0 Then
            m = mLanguage.strCaptionTexts(1184)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAutOperatorName.Focus()
            Exit Sub
        End If

        If mAutOpFindFlag = False Then
            AutOperator = OpenAutOpTable("AutOperator_Table", sAutOpName)
            If AutOperator.EOF = False Then
                m = mLanguage.strCaptionTexts(1185) & " -> " & sAutOpName & vbNewLine
                m = m & mLanguage.strCaptionTexts(1169)
                jn = MsgBox(m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
                If jn = vbYes Then
                    mAutOpFindFlag = True
                Else
                    Exit Sub
                End If
            End If
        End If

        If txtDigitPlayWave.Text.Length = 0 Then
            m = mLanguage.strCaptionTexts(1186)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDigitPlayWave.Focus()
            Exit Sub
        End If

        If System.IO.File.Exists(txtDigitPlayWave.Text) = False Then
            m = mLanguage.strCaptionTexts(1187) & vbNewLine
            m = m & txtDigitPlayWave.Text
            MsgBox(m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            txtDigitPlayWave.Focus()
            Exit Sub
        End If

        If lstDigits.Items.Count = 0 Then
            m = mLanguage.strCaptionTexts(1188)
            MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDigit.Focus()
            Exit Sub
        End If

        flagSave = SaveAutOperator(sAutOpName)

        If flagSave = True Then
            LogStatus("AutOperator " & sAutOpName & " updated")
            ShowSystemMessages("AutOperator " & sAutOpName & " updated")

            ' A running exchange holds the operator's wave only while a line or gateway uses it.
            ' The new wave replaces it there; the digits are read from the table on every call.
            If bStatusRun = True Then
                objAutOp = frmStart.FindAutOperator(sAutOpName)
                If Not objAutOp Is Nothing Then
                    frmStart.UnLoadWaveFile(objAutOp.m_nAutOpPlayWaveID)
                    frmStart.ResetAutOperator(sAutOpName, frmStart.LoadWaveFile(txtDigitPlayWave.Text))

                    LogStatus("AutOperator " & sAutOpName & " reseted")
                    ShowSystemMessages("AutOperator " & sAutOpName & " reseted")
                End If
            End If

            NewAutOperator()
        Else
            LogStatus("AutOperator " & sAutOpName & " NOT updated")
            ShowSystemMessages("AutOperator " & sAutOpName & " NOT updated")
        End If
    End Sub

    ''' <summary>
    ''' Updates (or adds) the operator row and replaces all its digit rows. Returns False after
    ''' showing a message if any step throws.
    ''' </summary>
    Private Function SaveAutOperator(ByVal sAutOpName As String) As Boolean
        Dim Y As Integer

        Try
            AutOperator = OpenAutOpTable("AutOperator_Table", sAutOpName)
            If AutOperator.EOF = True Then
                AutOperator.AddNew()
            End If
            AutOperator.Fields("AutOperatorName").Value = sAutOpName
            AutOperator.Fields("InboundTelNb").Value = txtInboundTelNb.Text
            AutOperator.Fields("DigitPlayWave").Value = txtDigitPlayWave.Text
            AutOperator.Update()

            DeleteAutOpRows("AutOperatorDetail_Table", sAutOpName)

            ' The whole table is opened only to get an updatable recordset for AddNew.
            AutOperatorDetail = New ADODB.Recordset
            SQL = "select AutOperatorName, Digit, DigitUser, Op, Description from AutOperatorDetail_Table"
            AutOperatorDetail.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            For Y = 0 To lstDigits.Items.Count - 1
                AutOperatorDetail.AddNew()
                AutOperatorDetail.Fields("AutOperatorName").Value = sAutOpName
                AutOperatorDetail.Fields("Digit").Value = lstDigits.Items(Y).Text
                AutOperatorDetail.Fields("DigitUser").Value = lstDigits.Items(Y).SubItems(1).Text
                ' Nothing reads Op; it is always written as 0, as cQueue writes ProcessType.
                AutOperatorDetail.Fields("Op").Value = "0"
                AutOperatorDetail.Fields("Description").Value = lstDigits.Items(Y).SubItems(2).Text
                AutOperatorDetail.Update()
            Next Y
        Catch ex As Exception
            m = mLanguage.strCaptionTexts(1189) & vbNewLine & ex.Message
            MsgBox(m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Deletes by the name currently in txtAutOperatorName, the head row and all digit rows. The
    ''' form is reset only after Yes.
    ''' </summary>
    Private Sub DeleteAutOperator()
        Dim sAutOpName As String = Trim(txtAutOperatorName.Text)

        If sAutOpName.Length = 0 Then Exit Sub

        m = mLanguage.strCaptionTexts(1190) & " " & sAutOpName & " ?"
        jn = MsgBox(m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))

        If jn = vbYes Then
            DeleteAutOpRows("AutOperator_Table", sAutOpName)
            DeleteAutOpRows("AutOperatorDetail_Table", sAutOpName)

            LogStatus("AutOperator " & sAutOpName & " deleted")
            NewAutOperator()
        End If
    End Sub

    ''' <summary>
    ''' Clears the form for a new entry and rebuilds the grid.
    ''' </summary>
    Private Sub NewAutOperator()
        mAutOpFindFlag = False

        txtAutOperatorName.Text = ""
        txtAutOperatorName.Enabled = True
        txtInboundTelNb.Text = ""
        txtDigitPlayWave.Text = ""
        txtDigit.Text = ""
        txtDescription.Text = ""
        lstDigits.Items.Clear()

        ReadAutOperators()
        txtAutOperatorName.Focus()
    End Sub

    ''' <summary>
    ''' Reads one operator and its digits back into the form. The name is the key, so it cannot be
    ''' changed while editing.
    ''' </summary>
    Private Sub FindAutOperatorDetails(ByVal sAutOpName As String)
        lstDigits.Items.Clear()

        AutOperator = OpenAutOpTable("AutOperator_Table", sAutOpName)
        If AutOperator.EOF = False Then
            txtAutOperatorName.Text = AutOperator.Fields("AutOperatorName").Value.ToString
            txtInboundTelNb.Text = AutOperator.Fields("InboundTelNb").Value.ToString
            txtDigitPlayWave.Text = AutOperator.Fields("DigitPlayWave").Value.ToString
            txtAutOperatorName.Enabled = False
            mAutOpFindFlag = True
        End If

        AutOperatorDetail = OpenAutOpTable("AutOperatorDetail_Table", sAutOpName)
        Do While AutOperatorDetail.EOF = False
            With lstDigits.Items.Add(Trim(AutOperatorDetail.Fields("Digit").Value.ToString))
                .SubItems.Add(Trim(AutOperatorDetail.Fields("DigitUser").Value.ToString))
                .SubItems.Add(Trim(AutOperatorDetail.Fields("Description").Value.ToString))
            End With
            AutOperatorDetail.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Opens the rows of one operator in AutOperator_Table or AutOperatorDetail_Table. The name
    ''' travels as a parameter, not inside the SQL text.
    ''' </summary>
    Private Function OpenAutOpTable(ByVal sTable As String, ByVal sAutOpName As String) As ADODB.Recordset
        Dim cmdAutOp As New ADODB.Command
        Dim rsAutOp As New ADODB.Recordset

        SQL = "select * from " & sTable
        SQL = SQL & " Where AutOperatorName = ?"
        cmdAutOp.ActiveConnection = oConn
        cmdAutOp.CommandText = SQL
        cmdAutOp.Parameters.Append(cmdAutOp.CreateParameter("AutOperatorName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, sAutOpName))
        rsAutOp.Open(cmdAutOp, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Return rsAutOp
    End Function

    ''' <summary>
    ''' Deletes every row of one operator in that table. The current row is deleted first, then the
    ''' recordset moves on, so the loop stops at EOF with all of them removed.
    ''' </summary>
    Private Sub DeleteAutOpRows(ByVal sTable As String, ByVal sAutOpName As String)
        Dim rsAutOp As ADODB.Recordset = OpenAutOpTable(sTable, sAutOpName)
        Do While rsAutOp.EOF = False
            rsAutOp.Delete(ADODB.AffectEnum.adAffectCurrent)
            rsAutOp.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from AutOperator_Table, sorted by name. Columns are ID, name and inbound
    ''' number.
    ''' </summary>
    Private Sub ReadAutOperators()
        grdAutOperatorList.Rows.Clear()

        AutOperator = New ADODB.Recordset
        SQL = "select DNu, AutOperatorName, InboundTelNb from AutOperator_Table"
        SQL = SQL & " Order by AutOperatorName ASC"
        AutOperator.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Do While AutOperator.EOF = False
            grdAutOperatorList.Rows.Add(AutOperator.Fields("DNu").Value.ToString, AutOperator.Fields("AutOperatorName").Value.ToString, AutOperator.Fields("InboundTelNb").Value.ToString)
            AutOperator.MoveNext()
        Loop

        grdAutOperatorList.Refresh()
    End Sub

    ''' <summary>
    ''' The extensions a digit can dial: cCallSession dials DigitUser as a registered login.
    ''' </summary>
    Private Sub ReadLogins()
        cmbDigitUser.Items.Clear()

        Login = New ADODB.Recordset
        SQL = "select Login from Login_Table"
        SQL = SQL + " Order By Login"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Login.EOF = False
            cmbDigitUser.Items.Add(Login.Fields("Login").Value.ToString)
            Login.MoveNext()
        Loop
    End Sub

    Sub LoadDG_AutOperatorList()
        With Me.grdAutOperatorList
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
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(75, 192, 255)
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb(0, 0, 180)
            .ColumnHeadersVisible = True
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(216, 228, 248)
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue
            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
    End Sub

    ''' <summary>
    ''' Columns are added to the grid in this order: ID, Automatic Operator, Incoming Nb. The cell
    ''' click depends on this order.
    ''' </summary>
    Sub Load_AutOperatorListCols()
        With Me.grdAutOperatorList
            ' ID
            Dim oCol1 As New DataGridViewTextBoxColumn
            With oCol1
                .HeaderText = "ID"
                .Width = 40
                .DisplayIndex = 0
                ' The ID column stays hidden but keeps index 0, which is why the name is at index
                ' 1.
                .Visible = False
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(oCol1)

            ' Automatic Operator
            Dim oCol2 As New DataGridViewTextBoxColumn
            With oCol2
                .HeaderText = "Automatic Operator"
                .Width = 160
                .DisplayIndex = 1
                .ToolTipText = "Automatic Operator"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(oCol2)

            ' Incoming Phone Number
            Dim oCol3 As New DataGridViewTextBoxColumn
            With oCol3
                .HeaderText = "Incoming Nb"
                .Width = 120
                .DisplayIndex = 2
                .ToolTipText = "Incoming Phone Nº"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(oCol3)

        End With
    End Sub
End Class
