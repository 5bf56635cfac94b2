''' <summary>
''' Maintains dial plan rows in DialPlan_Table, each holding a user prefix (Prefijo), a line name
''' and a call prefix. Loading sets the captions, fills the list view from DialPlan_Table and fills
''' the line combo from ExtLine_Table. Saving checks the entered prefix and the chosen line, inserts
''' a row, then appends the same values to the list. Deleting confirms the selected row, removes the
''' matching table row and then the list item at the selected index. Every method opens a new
''' recordset into the shared mMain.DialPlan or mMain.ExtLine, replacing whatever the previous call
''' left there.
''' </summary>
Public Class frmDialPlan

    ''' <summary>
    ''' Query text rebuilt from scratch by each reading method before it opens its recordset.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' Index of a list view row, set by a mouse click and set again from the selection when a
    ''' delete starts.
    ''' </summary>
    Private DialPlanDNu As Integer = 0

    ''' <summary>
    ''' Disposes the form as soon as its MaximumSize property changes.
    ''' </summary>
    Private Sub frmDialPlan_MaximumSizeChanged(sender As Object, e As EventArgs) Handles Me.MaximumSizeChanged
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Captions come from the shared caption table; the list is filled before the combo.
    ''' </summary>
    Private Sub frmDialPlan_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor
        ToolTip1.SetToolTip(Me.cmdSave, mLanguage.strCaptionTexts(315))
        ToolTip1.SetToolTip(Me.cmdDelete, mLanguage.strCaptionTexts(313))
        grpDialPlan.Text = mLanguage.strCaptionTexts(301) 'Configuración Dialplan
        Label1.Text = mLanguage.strCaptionTexts(302) 'Si el usuario marca el número de teléfono con prefijo
        Label2.Text = mLanguage.strCaptionTexts(303) 'agregue el prefijo
        Label3.Text = mLanguage.strCaptionTexts(304) 'al número de teléfono
        Label4.Text = mLanguage.strCaptionTexts(305) 'y marcar llamadas utilizando la línea
        grpDialPlanList.Text = mLanguage.strCaptionTexts(306) 'Lista de dialplan(s)
        ReadDialPlans()
        ReadLines()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveDialPlan()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        DeleteDialPlan()
    End Sub

    ''' <summary>
    ''' Key code 8 (backspace) falls through untouched; any other character that IsNumeric rejects
    ''' is swallowed, so "7" is typed and "a" is dropped.
    ''' </summary>
    Private Sub txtUserPrefix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUserPrefix.KeyPress
        If Asc(e.KeyChar) = 8 Then
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the user prefix box: only digits and backspace get through.
    ''' </summary>
    Private Sub txtCallPrefix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCallPrefix.KeyPress
        If Asc(e.KeyChar) = 8 Then
        ElseIf Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Records the index of the first selected row; a click that leaves nothing selected keeps the
    ''' old value.
    ''' </summary>
    Private Sub ListDialPlan_MouseClick(sender As Object, e As MouseEventArgs) Handles ListDialPlan.MouseClick
        If ListDialPlan.SelectedItems.Count > 0 Then
            DialPlanDNu = ListDialPlan.SelectedItems.Item(0).Index
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo with the trimmed LineName of every ExtLine_Table row in LineID order; the
    ''' other selected columns are not read here.
    ''' </summary>
    Private Sub ReadLines()
        Dim LineaActual As String = ""

        ComboLine.Items.Clear()
        mMain.ExtLine = New ADODB.Recordset
        SQL = "select LineID, LineName, RegOnStartUp, TelNb from ExtLine_Table"
        SQL = SQL & " Order By LineID"
        mMain.ExtLine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The loop tests EOF only at its bottom, so an empty table must be caught here before the
        ' first field read.
        If mMain.ExtLine.EOF <> True Then
            Do
                ComboLine.Items.Add(Microsoft.VisualBasic.Trim(mMain.ExtLine.Fields("LineName").Value.ToString))
                mMain.ExtLine.MoveNext()
            Loop Until mMain.ExtLine.EOF = True
        End If
    End Sub

    ''' <summary>
    ''' Clear removes the columns as well as the items, so the three columns are added again on
    ''' every call.
    ''' </summary>
    Sub ReadDialPlans()
        ListDialPlan.Clear()
        ListDialPlan.Columns.Add(mLanguage.strCaptionTexts(316), 80, HorizontalAlignment.Center)
        ListDialPlan.Columns.Add(mLanguage.strCaptionTexts(317), 170, HorizontalAlignment.Left)
        ListDialPlan.Columns.Add(mLanguage.strCaptionTexts(316), 167, HorizontalAlignment.Center)

        mMain.DialPlan = New ADODB.Recordset
        SQL = "select * from DialPlan_Table"
        SQL = SQL & " Order By Prefijo"
        mMain.DialPlan.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If mMain.DialPlan.EOF <> True Then
            Do
                ' Each row becomes an item whose text is Prefijo, with LineName and CallPrefix as
                ' sub-items, the same order SaveDialPlan uses.
                With ListDialPlan.Items.Add(Microsoft.VisualBasic.Trim(mMain.DialPlan.Fields("Prefijo").Value.ToString))
                    .SubItems.Add(Microsoft.VisualBasic.Trim(mMain.DialPlan.Fields("LineName").Value.ToString))
                    .SubItems.Add(Microsoft.VisualBasic.Trim(mMain.DialPlan.Fields("CallPrefix").Value.ToString))
                End With
                mMain.DialPlan.MoveNext()
            Loop Until mMain.DialPlan.EOF = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: prefix not empty, prefix not already stored, line chosen. Each
    ''' failed check warns, focuses the field concerned and stops before any insert.
    ''' </summary>
    Private Sub SaveDialPlan()
        Dim DireccionHostCopia As String
        Dim RecuperarCadena As String
        If txtUserPrefix.Text.Length = 0 Then
            mMain.m = mLanguage.strCaptionTexts(307)
            MessageBox.Show(mMain.m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtUserPrefix.Focus()
            Exit Sub
        End If

        mMain.DialPlan = New ADODB.Recordset
        SQL = "select * from DialPlan_Table"
        ' Single quotes are doubled, so 0'1 is sent as '0''1'.
        SQL = SQL & " Where Prefijo = " & "'" & Replace(txtUserPrefix.Text, "'", "''") & "'"
        mMain.DialPlan.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Any existing row with this prefix blocks the save; the message is caption 308, the
        ' prefix, then caption 309.
        If mMain.DialPlan.EOF <> True Then
            RecuperarCadena = mLanguage.strCaptionTexts(308)
            DireccionHostCopia = mLanguage.strCaptionTexts(309)
            mMain.m = RecuperarCadena & " " & txtUserPrefix.Text & " " & DireccionHostCopia
            MessageBox.Show(mMain.m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            mMain.DialPlan.Close()
            txtUserPrefix.Focus()
            Exit Sub
        End If
        mMain.DialPlan.Close()

        ' SelectedIndex stays -1 until an item from the list is picked.
        If ComboLine.SelectedIndex = -1 Then
            mMain.m = mLanguage.strCaptionTexts(310)
            MessageBox.Show(mMain.m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ComboLine.Focus()
            Exit Sub
        End If

        ' A failure in opening, AddNew, the field writes or Update jumps to Catch, so the list and
        ' the inputs are left unchanged and caption 320 is shown.
        Try
            mMain.DialPlan = New ADODB.Recordset
            mMain.DialPlan.Open("select * from DialPlan_Table", mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            mMain.DialPlan.AddNew()
            mMain.DialPlan.Fields("Prefijo").Value = Microsoft.VisualBasic.Trim(txtUserPrefix.Text)
            mMain.DialPlan.Fields("LineName").Value = Microsoft.VisualBasic.Trim(ComboLine.Text)
            mMain.DialPlan.Fields("CallPrefix").Value = Microsoft.VisualBasic.Trim(txtCallPrefix.Text)
            ' Description is always written as an empty string.
            mMain.DialPlan.Fields("Description").Value = ""
            mMain.DialPlan.Update()
            ' The new row is shown in the list after the database insert has run.
            With ListDialPlan.Items.Add(Microsoft.VisualBasic.Trim(txtUserPrefix.Text))
                .SubItems.Add(Microsoft.VisualBasic.Trim(ComboLine.Text))
                .SubItems.Add(Microsoft.VisualBasic.Trim(txtCallPrefix.Text))
            End With
            ClearDialPlan()
            mMain.m = mLanguage.strCaptionTexts(319)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
        Catch ex As Exception
            mMain.m = mLanguage.strCaptionTexts(320)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
        End Try

    End Sub

    Private Sub DeleteDialPlan()
        Dim Prefijo As String

        If ListDialPlan.SelectedItems.Count > 0 Then
            Prefijo = ListDialPlan.SelectedItems(0).Text
            ' Overrides any index stored by a mouse click, so the removed list item is the one
            ' currently selected.
            DialPlanDNu = ListDialPlan.SelectedItems(0).Index
            mMain.m = mLanguage.strCaptionTexts(313) & " " & Prefijo & " ?"
            mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(505))
            If mMain.jn = vbYes Then
                mMain.DialPlan = New ADODB.Recordset
                SQL = "select * from DialPlan_Table"
                SQL = SQL & " Where Prefijo = " & "'" & Replace(Prefijo, "'", "''") & "'"
                mMain.DialPlan.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Only the current row, the first match, is deleted. When no row matches, the list
                ' keeps its item and no message is shown.
                If mMain.DialPlan.EOF <> True Then
                    mMain.DialPlan.Delete(ADODB.AffectEnum.adAffectCurrent)
                    mMain.m = mLanguage.strCaptionTexts(314)
                    MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
                    ' DialPlanDNu is the row index read from the current selection at the start of
                    ' the delete.
                    ListDialPlan.Items.RemoveAt(DialPlanDNu)
                    ClearDialPlan()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the three inputs after a successful save or delete.
    ''' </summary>
    Private Sub ClearDialPlan()
        ComboLine.Text = ""
        txtUserPrefix.Text = ""
        txtCallPrefix.Text = ""
    End Sub

End Class
