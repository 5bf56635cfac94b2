' Lists the ATA gateway lines from ExtLine_Table in a read-only grid and routes the user into the
' add/edit screen. On load the grid is styled and given six columns, then ReadGateways fills it,
' and frmGatewayMain is embedded once into the main form's right panel. Clicking a row stores its
' LineID in mGatewayID. Edit, New and double-click hide this form, show frmGatewayMain and call
' AddEditGateway. AddEditGateway either passes the ID to frmAddEditGateway or clears its fields,
' then selects the first tab. Delete hands the stored ID and the row's name cell to
' cGatewayConfig.
Imports ADODB
Imports System.Data
Imports System.Data.SqlClient

Public Class frmGatewayList
    Dim SQL As String = ""
	''' <summary>
	''' LineID of the last clicked grid row; 0 means no row is chosen, which Edit rejects and New
	''' forces.
	''' </summary>
	Dim mGatewayID As Integer = 0
    ''' <summary>
    ''' Shared helper used here for deleting a gateway and for clearing the edit form's fields.
    ''' </summary>
    Dim m_objGatewayConfig As New cGatewayConfig
	
    Private Sub frmGatewayList_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub

    Private Sub frmGatewayList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor

        ToolTip1.SetToolTip(cmdEdit, mLanguage.strCaptionTexts(1501))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(1502))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(1503))

        ' Order matters: the grid is styled first, then its six columns must exist before
        ' ReadGateways adds six-value rows, and the hosting form is embedded last.
        LoadDG_Gateway_List()
        Load_Gateway_ListCols()
        ReadGateways()
        LoadForms()

    End Sub

    Private Sub frmGatewayList_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Keeps the grid a fixed margin inside the form, so an 800 by 600 form gives a 770 by 450
        ' grid.
        grdGatewayList.Width = Me.Width - 30
        grdGatewayList.Height = Me.Height - 150

    End Sub
    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click

        ' mGatewayID is only set by clicking a row, so 0 here means the user has not picked one
        ' yet.
        If mGatewayID = 0 Then
            'No gateway chosen to edit
            m = mLanguage.strCaptionTexts(1508)
            MsgBox(m, vbOKOnly, mLanguage.strCaptionTexts(505))
            Exit Sub
        End If
        Me.Visible = False
        frmGatewayMain.Visible = True
        AddEditGateway(mGatewayID)

    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click

        Me.Visible = False
        frmGatewayMain.Visible = True
        ' Zero makes AddEditGateway clear the fields instead of loading an existing gateway.
        mGatewayID = 0
        AddEditGateway(mGatewayID)

    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim mGatewayName As String
        ' Index 2 is read as the name column, so with fewer than three selected cells there is no
        ' full row to take a name from and nothing is deleted.
        If grdGatewayList.SelectedCells.Count < 3 Then
            Exit Sub
        End If
        mGatewayName = grdGatewayList.SelectedCells(2).Value
        m_objGatewayConfig.DeleteGateway(mGatewayID, mGatewayName)
	End Sub
	
    Private Sub grdGatewayList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdGatewayList.CellClick
        ' RowIndex is -1 for a header click, which has no data row to read.
        If e.RowIndex < 0 Then Exit Sub
        ' The first selected cell is taken as the LineID, which ReadGateways put in the first
        ' column as an integer.
        mGatewayID = grdGatewayList.SelectedCells(0).Value

    End Sub

    Private Sub grdGatewayList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdGatewayList.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        mGatewayID = grdGatewayList.SelectedCells(0).Value

        Me.Visible = False
        frmGatewayMain.Visible = True
        AddEditGateway(mGatewayID)

    End Sub
	
    ''' <summary>
    ''' The parameter shadows the field of the same name. A nonzero ID is written into
    ''' frmAddEditGateway's ID box, while zero resets its fields through cGatewayConfig. Either way
    ''' the first tab, which hosts frmAddEditGateway, is brought to the front.
    ''' </summary>
    Private Sub AddEditGateway(mGatewayID As Integer)
        If mGatewayID <> 0 Then
            'editgateway
			frmAddEditGateway.txtGatewayID.Text = mGatewayID
            frmAddEditGateway.txtGatewayName.Focus()
        Else
			m_objGatewayConfig.ClearFields()
        End If

		mGatewayID = 0
	
        'select tabpage 
        frmGatewayMain.TabCtrlMain.SelectedTab = frmGatewayMain.TabCtrlMain.TabPages(0)

    End Sub
    Sub ReadGateways()
		
		' Clearing first lets the method be called again to refresh the list without duplicating
		' rows.
		grdGatewayList.Rows.Clear()

        Dim mGatewayReg As String
        Dim mGatewayTyp, mGatewayDest As String
        Dim mGatewayID As Integer
        Dim mGatewayName, mGatewayTelNb, mGatewayIncallTyp, mGatewayIncallTo As String
		
        'open gateways 
        mMain.ExtLine = New ADODB.Recordset

        ' Only lines of type ATA are listed, ordered by LineID so the grid shows them in ID order.
        SQL = "select LineID, LineName, RegOnStartUp, TelNb, IncallType, IncallTo from ExtLine_Table"
        SQL = SQL & " Where LineType = 'ATA'"
        SQL = SQL & " Order By LineID"
        mMain.ExtLine.Open(SQL, mMain.oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' An empty result leaves the grid empty and disables Edit; otherwise Edit is enabled again
        ' after the loop.
        If mMain.ExtLine.EOF Then
            cmdEdit.Enabled = False
        Else
            Do While mMain.ExtLine.EOF = False

                ' The field's text is parsed as a Boolean and shown as an X in the second column,
                ' or left blank when false.
                If CBool(mMain.ExtLine.Fields("RegOnStartUp").Value.ToString) = True Then
                    mGatewayReg = "X"
                Else
                    mGatewayReg = ""
                End If

                mGatewayID = mMain.ExtLine.Fields("LineID").Value
                mGatewayName = mMain.ExtLine.Fields("LineName").Value.ToString
                mGatewayTelNb = mMain.ExtLine.Fields("TelNb").Value.ToString
                mGatewayIncallTyp = mMain.ExtLine.Fields("IncallType").Value.ToString
                mGatewayIncallTo = mMain.ExtLine.Fields("IncallTo").Value.ToString()

                mGatewayTyp = ""
                mGatewayDest = ""

                ' Incall type codes 0, 1, 2, 4 and 5 each map to a caption text, and only 0 shows
                ' no destination. Any other code, such as 3, leaves both cells empty. Example:
                ' type 2 with IncallTo 20 shows caption 913 and destination 20.
                If mGatewayIncallTyp = 0 Then
                    mGatewayTyp = mLanguage.strCaptionTexts(911)
                    mGatewayDest = ""
                End If
                If mGatewayIncallTyp = 1 Then
                    mGatewayTyp = mLanguage.strCaptionTexts(912)
                    mGatewayDest = mGatewayIncallTo
                End If
                If mGatewayIncallTyp = 2 Then
                    mGatewayTyp = mLanguage.strCaptionTexts(913)
                    mGatewayDest = mGatewayIncallTo
                End If
                If mGatewayIncallTyp = 4 Then
                    mGatewayTyp = mLanguage.strCaptionTexts(914)
                    mGatewayDest = mGatewayIncallTo
                End If
                If mGatewayIncallTyp = 5 Then
                    mGatewayTyp = mLanguage.strCaptionTexts(915)
                    mGatewayDest = mGatewayIncallTo
                End If

                ' Value order matches the six columns from Load_Gateway_ListCols: ID, startup
                ' flag, name, number, incall type text, destination.
                grdGatewayList.Rows.Add(mGatewayID, mGatewayReg, mGatewayName, mGatewayTelNb, mGatewayTyp, mGatewayDest)

                mMain.ExtLine.MoveNext()
            Loop
            cmdEdit.Enabled = True

        End If
        ' The recordset is held in the shared mMain.ExtLine and is closed once all rows have been
        ' copied into the grid.
        mMain.ExtLine.Close()

    End Sub

    Private Sub LoadForms()
        ' frmGatewayMain is embedded only once; if it is already among the open forms it is left
        ' where it is.
        If My.Application.OpenForms.Cast(Of Form).Contains(frmGatewayMain) Then
            Exit Sub
        Else

            ' A form must stop being top-level before it can be added as a child control. It
            ' starts hidden until Edit, New or a double-click shows it.
            frmGatewayMain.TopLevel = False
            frmGatewayMain.Visible = False
            frmGatewayMain.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmGatewayMain.Dock = DockStyle.Fill

            frmMainForm.SplitContainer1.Panel2.Controls.Add(frmGatewayMain)

        End If
    End Sub


    Sub LoadDG_Gateway_List()
        With grdGatewayList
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
            ' Cells can't be typed into; the grid only displays data and serves for picking a row.
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            ' Full-row selection makes a click select every cell of the row, which the click
            ' handlers and Delete rely on when they read SelectedCells.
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

    Sub Load_Gateway_ListCols()
        With grdGatewayList.Columns
            ' Columns get no names, so the rest of the form addresses them by position, and widths
            ' stay fixed because column resizing is disabled.
            Dim col1 = New DataGridViewTextBoxColumn()
            With col1
                .HeaderText = "ID"

                .Width = 80
                .DisplayIndex = 0

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(col1)

            Dim col2 = New DataGridViewTextBoxColumn()
            With col2
                .HeaderText = mLanguage.strCaptionTexts(1504)
                .ToolTipText = mLanguage.strCaptionTexts(1504)
                .Width = 50
                .DisplayIndex = 1

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Add(col2)

            Dim col3 = New DataGridViewTextBoxColumn()
            With col3
                .HeaderText = mLanguage.strCaptionTexts(1505)
                .ToolTipText = mLanguage.strCaptionTexts(1505)
                .Width = 150
                .DisplayIndex = 2

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(col3)

            Dim col4 = New DataGridViewTextBoxColumn()
            With col4
                .HeaderText = mLanguage.strCaptionTexts(1506)
                .ToolTipText = mLanguage.strCaptionTexts(1506)
                .Width = 150
                .DisplayIndex = 3

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(col4)

            Dim col5 = New DataGridViewTextBoxColumn()
            With col5
                .HeaderText = ""
                .Width = 210
                .DisplayIndex = 4

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(col5)

            Dim col6 = New DataGridViewTextBoxColumn()
            With col6
                .HeaderText = mLanguage.strCaptionTexts(1507)
                .Width = 220
                .DisplayIndex = 5
                .ToolTipText = mLanguage.strCaptionTexts(1507)

                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Add(col6)

        End With
    End Sub

End Class
