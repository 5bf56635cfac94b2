''' <summary>
''' Lists the extensions of Login_Table and opens the shared edit host frmLoginMain. cLoginConfig
''' fills grdUsers and sets cmdEdit. mLogin holds the login of the clicked row and is empty when
''' none is chosen.
''' </summary>
Public Class frmLoginList
    Dim mLogin As String = ""
    Dim m_objLoginConfig As New cLoginConfig

    Private Sub frmLoginList_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub

    Private Sub frmLoginList_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor

        ' 419 and 420 are the new and delete captions of the extension page (frmProvisioning).
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(419))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(420))

        ' The grid must be styled and given its nine columns before ReadLogins adds rows of nine
        ' values. LoadForms runs last because it only embeds the edit host.
        LoadDG_Login_List()
        Load_Login_ListCols()
        m_objLoginConfig.ReadLogins()
        LoadForms()

    End Sub

    Private Sub frmLoginList_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

        grdUsers.Width = Me.Width - 30
        grdUsers.Height = Me.Height - 150

    End Sub

    Private Sub cmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click

        If mLogin = "" Then
            'No extension chosen to edit
            m = "No Extension selected"
            MsgBox(m, vbOKOnly, mLanguage.strCaptionTexts(505))
            Exit Sub
        End If
        AddEditLogin(mLogin)

    End Sub

    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click

        mLogin = ""
        AddEditLogin(mLogin)

    End Sub

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click

        If mLogin = "" Then
            m = "No Extension selected to delete"
            MsgBox(m, vbOKOnly, mLanguage.strCaptionTexts(509))
            Exit Sub
        End If

        ' DeleteLogin takes the MAC from frmProvisioning and switches back to this list itself, so
        ' the extension is opened in the edit host first. After "No" it stays open there.
        AddEditLogin(mLogin)

        m_objLoginConfig.DeleteLogin(CInt(Val(mLogin)), frmAddEditLogin.txtName.Text)
        mLogin = ""

    End Sub

    Private Sub grdUsers_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdUsers.CellClick
        ' A click on the header row gives -1.
        If e.RowIndex < 0 Then Exit Sub
        mLogin = grdUsers.Rows(e.RowIndex).Cells(0).Value.ToString

    End Sub

    Private Sub grdUsers_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdUsers.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        mLogin = grdUsers.Rows(e.RowIndex).Cells(0).Value.ToString

        AddEditLogin(mLogin)

    End Sub

    Private Sub AddEditLogin(ByVal sLogin As String)
        ' The list is hidden and the embedded host is shown in its place in the same panel.
        Me.Visible = False
        frmLoginMain.Visible = True

        ' An existing login is read back into both pages of the edit host. An empty login clears
        ' them for a new extension.
        If sLogin <> "" Then
            'editlogin
            frmAddEditLogin.FindLoginDetails(sLogin)
            frmAddEditLogin.txtName.Focus()
        Else
            m_objLoginConfig.ClearLogin()
        End If

        'select tabpage 
        frmLoginMain.TabCtrlMain.SelectedTab = frmLoginMain.TabCtrlMain.TabPages(0)

    End Sub

    Private Sub LoadForms()
        ' The host form is embedded only once. If it is already open, it keeps its current parent.
        If My.Application.OpenForms.Cast(Of Form).Contains(frmLoginMain) Then
            Exit Sub
        Else

            ' TopLevel must be False before the form can be added to the panel's controls. It
            ' starts hidden until an extension is opened.
            frmLoginMain.TopLevel = False
            frmLoginMain.Visible = False
            frmLoginMain.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmLoginMain.Dock = DockStyle.Fill

            frmMainForm.SplitContainer1.Panel2.Controls.Add(frmLoginMain)

        End If
    End Sub


    Sub LoadDG_Login_List()
        With grdUsers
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
            ' Cells change only from code, so the grid is read-only to the user.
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
    ''' Columns are added in the order of the values cLoginConfig.ReadLogins adds to each row:
    ''' login, alias, name, blocked, divert always, divert to mobile, ring on incoming calls,
    ''' divert number, e-mail.
    ''' </summary>
    Sub Load_Login_ListCols()
        AddCol("Login", "Login", 70, DataGridViewContentAlignment.MiddleCenter)
        AddCol("Alias", "Alias", 50, DataGridViewContentAlignment.MiddleCenter)
        AddCol("Name", "Name", 150, DataGridViewContentAlignment.MiddleLeft)
        AddCol("B", "Blocked", 30, DataGridViewContentAlignment.MiddleCenter)
        AddCol("D", "Divert always", 30, DataGridViewContentAlignment.MiddleCenter)
        AddCol("M", "Divert to mobile", 30, DataGridViewContentAlignment.MiddleCenter)
        AddCol("R", "Ring on incoming calls", 30, DataGridViewContentAlignment.MiddleCenter)
        AddCol("Divert Nb", "Divert always to number", 120, DataGridViewContentAlignment.MiddleLeft)
        AddCol("E-Mail", "E-Mail", 200, DataGridViewContentAlignment.MiddleLeft)
    End Sub

    Private Sub AddCol(ByVal sHeader As String, ByVal sToolTip As String, ByVal nWidth As Integer, ByVal nAlign As DataGridViewContentAlignment)
        Dim col = New DataGridViewTextBoxColumn()
        With col
            .HeaderText = sHeader
            .ToolTipText = sToolTip
            .Width = nWidth

            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = nAlign
        End With
        grdUsers.Columns.Add(col)
    End Sub

End Class
