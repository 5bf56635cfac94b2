' Shows every external line of type 'Line' from ExtLine_Table in a grid and sends the user to the
' line editor. On load it styles the grid, builds six columns, fills the rows through ReadLines
' and places frmLineMain, hidden, in the right panel of the main form. Clicking a row stores its
' ID in mLineID. Edit, New and double-click hide this list, show frmLineMain, and call
' AddEditLine, which either puts the ID into the editor or clears it through cLineConfig. The
' columns must exist before ReadLines runs, because rows are added by position.
Imports ADODB

Public Class frmLinesList
    ''' <summary>
    ''' Query text for ReadLines, rebuilt from scratch on each call.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' ID of the row last clicked in the grid; 0 means no line is chosen, which blocks Edit and
    ''' makes AddEditLine clear the editor.
    ''' </summary>
    Dim mLineID As Integer = 0
    ''' <summary>
    ''' Used to clear the editor for a new line and to delete lines.
    ''' </summary>
    Dim m_objLineConfig As New cLineConfig

    Private Sub frmLinesList_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()
    End Sub

    Private Sub frmLines_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        ' *** Tool Tip
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ToolTip1.SetToolTip(cmdEdit, mLanguage.strCaptionTexts(901))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(902))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(903))

        ' Order matters: styling and columns first, then the rows, then the editor host; ReadLines
        ' adds six values per row and needs the six columns to be present.
        LoadDG_ListLines()
        LoadDG_LinesColumns()
        ReadLines()
        LoadForms()

    End Sub

    Private Sub frmLines_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Keeps fixed margins so the grid grows and shrinks with the form; the 150 leaves room for
        ' the buttons.
        grdLines.Width = Me.Width - 30
        grdLines.Height = Me.Height - 150

    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click

        ' Edit needs an earlier row click to set mLineID; without one, text 904 is shown and
        ' nothing opens.
        If mLineID = 0 Then
            m = mLanguage.strCaptionTexts(904)
            MsgBox(m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            Exit Sub
        End If

        Me.Visible = False
        frmLineMain.Visible = True

        AddEditLine(mLineID)

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click

        Me.Visible = False
        frmLineMain.Visible = True
        ' Reset to 0 so AddEditLine takes the clearing branch rather than loading the last clicked
        ' line.
        mLineID = 0
        AddEditLine(mLineID)

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        Dim mLineID As String

        mLineID = CStr(grdLines.SelectedCells(2).Value)

        m_objLineConfig.DeleteLine(Me.mLineID, mLineID)

    End Sub

    Private Sub grdLines_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLines.CellClick

        ' Row index -1 is the column header, so a header click leaves the current selection alone.
        If e.RowIndex < 0 Then Exit Sub
        mLineID = CInt(grdLines.SelectedCells(0).Value)

    End Sub

    Private Sub grdLines_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdLines.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub
        mLineID = CInt(grdLines.SelectedCells(0).Value)
        Me.Visible = False
        frmLineMain.Visible = True

        AddEditLine(mLineID)

    End Sub

    Private Sub AddEditLine(ByVal mLineID As Integer)

        ' A non-zero ID is written into the editor's ID box and focus moves to the name box; 0
        ' means a new line, so the editor fields are cleared instead.
        If Not mLineID = 0 Then
            frmAddEditLine.txtLineID.Text = CStr(mLineID)
            frmAddEditLine.txtLineName.Focus()
        Else
            m_objLineConfig.ClearLine()
        End If

        mLineID = 0

        ' Always brings the editor page (tab 0) forward, even if the user last left frmLineMain on
        ' the configuration tab.
        frmLineMain.TabCtrlMain.SelectedTab = frmLineMain.TabCtrlMain.TabPages.Item(0)

    End Sub

    Public Sub ReadLines()

        Dim LineRegOnStartUp As String
        Dim LineID As Integer
        Dim LineName As String
        Dim LineTelNb As String
        Dim lngIncallType As String
        Dim lngIncallTo As String
        Dim linefollow As String
        Dim linefollowTo As String


        ' Empties the grid first so that repeated calls replace the rows rather than add to them.
        grdLines.Rows.Clear()

        ' ExtLine
        ExtLine = New ADODB.Recordset
        SQL = "select LineID, LineName, RegOnStartUp, TelNb, IncallType, IncallTo from ExtLine_Table"
        SQL = SQL & " Where LineType = 'Line'"
        SQL = SQL & " Order By LineID"
        ' Opens on the shared connection oConn; rows come back sorted by LineID.
        ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' An empty result skips the loop and disables Edit, since there is no row to pick.
        If Not ExtLine.EOF = True Then
            Do
                ' The start-up registration flag is shown as an "X" mark, or left blank when
                ' false.
                If CBool(ExtLine.Fields("RegOnStartUp").Value.ToString) = True Then
                    LineRegOnStartUp = "X"
                Else
                    LineRegOnStartUp = ""
                End If

                LineID = CInt(ExtLine.Fields("LineID").Value)
                LineName = ExtLine.Fields("LineName").Value.ToString
                LineTelNb = ExtLine.Fields("TelNb").Value.ToString
                lngIncallType = ExtLine.Fields("IncallType").Value.ToString
                lngIncallTo = ExtLine.Fields("IncallTo").Value.ToString

                linefollow = ""
                linefollowTo = ""

                ' IncallType picks the routing caption: reject shows no target, while user, group,
                ' queue and auto operator also show IncallTo. For example, a value equal to eQueue
                ' gives caption 914 with IncallTo in the last column. A value that matches none of
                ' the five leaves both cells empty.
                If CDbl(lngIncallType) = eIncallType.eReject Then
                    linefollow = mLanguage.strCaptionTexts(911)
                    linefollowTo = ""
                End If

                If CDbl(lngIncallType) = eIncallType.eUser Then
                    linefollow = mLanguage.strCaptionTexts(912)
                    linefollowTo = lngIncallTo
                End If

                If CDbl(lngIncallType) = eIncallType.eGroup Then
                    linefollow = mLanguage.strCaptionTexts(913)
                    linefollowTo = lngIncallTo
                End If

                If CDbl(lngIncallType) = eIncallType.eQueue Then
                    linefollow = mLanguage.strCaptionTexts(914)
                    linefollowTo = lngIncallTo
                End If

                If CDbl(lngIncallType) = eIncallType.eAutOperator Then
                    linefollow = mLanguage.strCaptionTexts(915)
                    linefollowTo = lngIncallTo
                End If

                With grdLines.Rows
                    ' The value order matches the column order built in LoadDG_LinesColumns: ID,
                    ' start-up mark, name, number, routing type, routing target.
                    .Add(LineID, LineRegOnStartUp, LineName, LineTelNb, linefollow, linefollowTo)
                End With
                ExtLine.MoveNext()
            Loop While Not ExtLine.EOF
            ' Reached only after at least one row was added.
            cmdEdit.Enabled = True

        Else
            cmdEdit.Enabled = False
        End If

    End Sub

    Private Sub LoadForms()

        ' If frmLineMain is already in the application's open forms, setup is skipped so it is not
        ' added to the panel a second time.
        If My.Application.OpenForms.Cast(Of Form).Contains(frmLineMain) Then Exit Sub

        ' A form must stop being top-level before WinForms allows it inside another control's
        ' collection; it stays hidden until a button or double-click shows it.
        frmLineMain.TopLevel = False
        frmLineMain.Visible = False
        frmLineMain.FormBorderStyle = FormBorderStyle.None
        frmLineMain.Dock = DockStyle.Fill
        ' From here on frmLineMain shares Panel2 with this list; the two take turns through their
        ' Visible flags.
        frmMainForm.SplitContainer1.Panel2.Controls.Add(frmLineMain)

    End Sub

    Public Sub LoadDG_ListLines()

        With grdLines

            'Style the dgList DataGridView
            .GridColor = Drawing.Color.Gray
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Drawing.Color.White
            .ScrollBars = ScrollBars.Vertical
            ' No blank new-row placeholder, so the grid holds exactly one row per record read.
            .AllowUserToAddRows = False
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 8)
            .DefaultCellStyle.Font = New Font("Arial", 8)
            .DefaultCellStyle.ForeColor = Drawing.Color.Black
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToDeleteRows = False


            ' Cells can't be typed into; every change comes from ReadLines.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            ' A click selects the whole row, so the selected cells hold that row's values,
            ' including its ID.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = Drawing.Color.FromArgb(75, 192, 255)
            .DefaultCellStyle.SelectionForeColor = Drawing.Color.FromArgb(0, 0, 180)
            .ColumnHeadersVisible = True
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Drawing.Color.FromArgb(216, 228, 248)
            .ColumnHeadersDefaultCellStyle.ForeColor = Drawing.Color.DarkBlue

            ' Row headers are hidden, so the LightGray back colour set next has no visible effect.
            .RowHeadersVisible = False
            .RowHeadersDefaultCellStyle.BackColor = Drawing.Color.LightGray

        End With

    End Sub

    Public Sub LoadDG_LinesColumns()

        With grdLines.Columns

            ' LineID
            Dim LineIDColumn As New DataGridViewTextBoxColumn
            With LineIDColumn
                .HeaderText = "ID"
                .Width = 80
                .DisplayIndex = 0
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(LineIDColumn)

            ' RegOnStartUp
            Dim RegOnStartUpColumn As New DataGridViewTextBoxColumn
            With RegOnStartUpColumn
                .HeaderText = mLanguage.strCaptionTexts(905)
                .ToolTipText = mLanguage.strCaptionTexts(906)
                .Width = 50
                .DisplayIndex = 1
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(RegOnStartUpColumn)

            ' LineName
            Dim LineNameColumn As New DataGridViewTextBoxColumn
            With LineNameColumn
                .HeaderText = mLanguage.strCaptionTexts(907)
                .ToolTipText = mLanguage.strCaptionTexts(908)
                .Width = 150
                .DisplayIndex = 2
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(LineNameColumn)

            ' TelNb
            Dim LineTelNbColumn As New DataGridViewTextBoxColumn
            With LineTelNbColumn
                .HeaderText = mLanguage.strCaptionTexts(909)
                .ToolTipText = mLanguage.strCaptionTexts(909)
                .Width = 150
                .DisplayIndex = 3
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(LineTelNbColumn)

            ' linefollow
            Dim linefollowColumn As New DataGridViewTextBoxColumn
            With linefollowColumn
                ' This column has no header text; the header on the next column (text 916) labels
                ' the routing pair.
                .HeaderText = ""
                .Width = 210
                .DisplayIndex = 4
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(linefollowColumn)

            ' linefollowTo
            Dim linefollowToColumn As New DataGridViewTextBoxColumn
            With linefollowToColumn

                .HeaderText = mLanguage.strCaptionTexts(916)
                .Width = 220
                .DisplayIndex = 5
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            ' The last of six columns, which matches the six values that ReadLines passes to
            ' Rows.Add.
            .Add(linefollowToColumn)

        End With

    End Sub

End Class
