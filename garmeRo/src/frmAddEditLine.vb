''' <summary>
''' Edits one external line record. The line ID box drives lookups in ExtLine_Table: it either loads
''' an existing row into the controls or proposes the next free ID for a new line. Save, new and
''' delete are handed to a cLineConfig instance. Lookups share the mMain.ExtLine recordset over
''' mMain.oConn, which is closed before each reuse. Any change to txtLineID fires TextChanged, so
''' the ID set by GetNewLineID leads straight into FindLineDetails. Incoming-call settings go to
''' controls on frmLineConfig, and codecs are split between an enabled and a disabled list box.
''' </summary>
Public Class frmAddEditLine

    ''' <summary>
    ''' Query text shared by GetNewLineID and FindLineDetails; each rebuilds it from scratch before
    ''' opening the recordset.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' One helper per form instance; Load runs its Read calls before any button can hand it a save,
    ''' new or delete.
    ''' </summary>
    Dim m_objLineConfig As New cLineConfig

    Private Sub frmAddEditLine_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form and its controls as soon as it closes.
        Dispose()

    End Sub

    Private Sub frmAddEditLine_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        '===========================Language Control=========================
        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(931))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(932))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(933))
        ToolTip1.SetToolTip(picPassword, mLanguage.strCaptionTexts(934))

        ' Captions are looked up in mLanguage.strCaptionTexts by fixed index.
        bezAktLineID.Text = mLanguage.strCaptionTexts(935)
        lblLineName.Text = mLanguage.strCaptionTexts(936)
        lblOutgoingPhnoneNb.Text = mLanguage.strCaptionTexts(937)
        grpLineDetail.Text = mLanguage.strCaptionTexts(938)

        lblAutUser.Text = mLanguage.strCaptionTexts(939)
        lblPwd.Text = mLanguage.strCaptionTexts(940)
        lblLineIP.Text = mLanguage.strCaptionTexts(941)
        CheckBoxRegLine.Text = mLanguage.strCaptionTexts(942)

        lblConfCodecs.Text = mLanguage.strCaptionTexts(415)
        lblCodecEnabled.Text = mLanguage.strCaptionTexts(977)
        lblCodecDisabled.Text = mLanguage.strCaptionTexts(978)

        '===================================================================
        m_objLineConfig.ReadLogins()
        m_objLineConfig.ReadRingGroups()
        m_objLineConfig.ReadAutOperator()
        m_objLineConfig.ReadQueues()

    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        ' Val gives 0 for empty or non-numeric text and reads a leading number otherwise, so "12a"
        ' gives 12.
        Dim mLineID As Integer = Val(txtLineID.Text)
        m_objLineConfig.CheckSaveLine(mLineID)

    End Sub

    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click
        m_objLineConfig.ClearLine()

    End Sub

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        ' Delete receives both the ID and the name currently in the box, with the same Val
        ' conversion for the ID.
        Dim mLineID As Integer = Val(txtLineID.Text)
        Dim mLineName As String = txtLineName.Text
        m_objLineConfig.DeleteLine(mLineID, mLineName)

    End Sub

    Private Sub BtnDisableCodec_Click(sender As System.Object, e As System.EventArgs) Handles BtnDisableCodec.Click
        ' With nothing selected, SelectedItem would be Nothing and ToString would throw, so the
        ' handler stops here.
        If ListBoxEnableCodec.SelectedItems.Count = 0 Then Exit Sub
        ' The text is copied before the removal because removing the item changes the selection.
        ListBoxDisableCodec.Items.Add(ListBoxEnableCodec.SelectedItem.ToString)
        ListBoxEnableCodec.Items.Remove(ListBoxEnableCodec.SelectedItem)

    End Sub

    Private Sub BtnEnableCodec_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnableCodec.Click
        If ListBoxDisableCodec.SelectedItems.Count = 0 Then Exit Sub
        ListBoxEnableCodec.Items.Add(ListBoxDisableCodec.SelectedItem.ToString)
        ListBoxDisableCodec.Items.Remove(ListBoxDisableCodec.SelectedItem)

    End Sub

    Private Sub txtTelNb_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNb.KeyPress

        ' Only digits and Backspace get through; any other key is marked handled and dropped.
        If Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDomainRealm_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDomainRealm.KeyPress

    End Sub

    Private Sub txtLineName_LostFocus(sender As Object, e As System.EventArgs) Handles txtLineName.LostFocus

        Dim mLineID As Integer = Val(txtLineID.Text)
        ' A zero ID means no line is loaded, so leaving the name box proposes an ID.
        If mLineID = 0 Then
            GetNewLineID()
        End If

    End Sub

    Private Sub txtLineID_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtLineID.TextChanged

        Dim mLineID As Integer = Val(txtLineID.Text)

        ' Any positive ID, whether typed or set by GetNewLineID, triggers a load; empty or zero
        ' text asks for a new ID instead.
        If mLineID > 0 Then
            FindLineDetails(mLineID)
        Else
            'Neu Line oder neue Queue
            GetNewLineID()
        End If

    End Sub

    Private Sub picPassword_Click(sender As System.Object, e As System.EventArgs) Handles picPassword.Click
        ' Clicking the picture toggles between masked and plain display of the password.
        If txtPassword.PasswordChar = "*" Then
            txtPassword.PasswordChar = ""
        Else
            txtPassword.PasswordChar = "*"
        End If

    End Sub

    ''' <summary>
    ''' Proposes an ID only when the name in txtLineName is not yet in ExtLine_Table.
    ''' </summary>
    Private Sub GetNewLineID()

        Dim mLineName As String = txtLineName.Text
        Dim mLineID As Integer = 0

        CloseRecordset(mMain.ExtLine)
        mMain.ExtLine = New ADODB.Recordset

        SQL = "select * from ExtLine_Table"
        ' Single quotes in the name are doubled so the name fits inside the quoted SQL literal.
        SQL = SQL & " Where LineName = '" & Replace(mLineName, "'", "''") & "'"

        mMain.ExtLine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If mMain.ExtLine.EOF = True Then

            mMain.ExtLine.Close()
            mMain.ExtLine = Nothing

            mMain.ExtLine = New ADODB.Recordset
            SQL = "select LineID from ExtLine_Table"

            ' Sorting by Val(LineID) orders IDs numerically, so the last row holds the highest
            ' Line ID. With 100, 101 and 105 stored, MoveLast lands on 105 and the proposal is
            ' 106.
            SQL = SQL & " Where LineType = 'Line' Order By Val(LineID)"
            mMain.ExtLine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If mMain.ExtLine.EOF = False Then
                mMain.ExtLine.MoveLast()
                mLineID = mMain.ExtLine.Fields("LineID").Value + 1 'letzter Eintrag
                mMain.ExtLine.Close()
                ' This assignment fires txtLineID_TextChanged, which calls FindLineDetails with
                ' the new ID.
                txtLineID.Text = mLineID
            Else
                mMain.ExtLine.Close()
                ' With no Line rows yet, numbering starts at 100.
                txtLineID.Text = "100"
            End If
        Else
            mMain.ExtLine.Close()
            ' An existing name leaves txtLineID as it is.
            Exit Sub
        End If

    End Sub

    Private Sub FindLineDetails(mLineID As Integer)

        Dim mCodec As String = ""

        CloseRecordset(mMain.ExtLine)
        mMain.ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        ' The comparison uses the numeric value of LineID rather than its text.
        SQL = SQL & " Where Val(LineID) = '" & mLineID & "'"
        mMain.ExtLine.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' With no matching row, no control is changed.
        If mMain.ExtLine.EOF = False Then

            txtLineName.Text = Trim(mMain.ExtLine.Fields("LineName").Value.ToString)
            txtTelNb.Text = Trim(mMain.ExtLine.Fields("TelNb").Value.ToString)
            txtAuthUser.Text = Trim(mMain.ExtLine.Fields("AuthUser").Value.ToString)

            'password
            Dim mPassword As String = Trim(mMain.ExtLine.Fields("Password").Value.ToString)
            ' The stored password is passed through mLicense.Decrypt, and the box shows the
            ' result.
            mPassword = mLicense.Decrypt(mPassword)
            txtPassword.Text = mPassword
            txtDomainRealm.Text = Trim(mMain.ExtLine.Fields("DomainRealm").Value.ToString)

            If mMain.ExtLine.Fields("RegOnStartUp").Value = True Then
                CheckBoxRegLine.Checked = True
            Else
                CheckBoxRegLine.Checked = False
            End If

            ' IncallType codes 0, 1, 2, 4 and 5 each check one radio button on frmLineConfig.
            ' Codes other than 0 also copy IncallTo into the matching combo. Any other code leaves
            ' those controls as they were.
            If mMain.ExtLine.Fields("IncallType").Value = "0" Then
                frmLineConfig.RadioRejectCall.Checked = True
            End If

            If mMain.ExtLine.Fields("IncallType").Value = "1" Then
                frmLineConfig.RadioConnectToUser.Checked = True
                frmLineConfig.cmbConnectToUser.Text = Trim(mMain.ExtLine.Fields("IncallTo").Value.ToString)
            End If

            If mMain.ExtLine.Fields("IncallType").Value = "2" Then
                frmLineConfig.RadioRingAllTelephones.Checked = True
                frmLineConfig.cmbRingGroup.Text = Trim(mMain.ExtLine.Fields("IncallTo").Value.ToString)
            End If

            If mMain.ExtLine.Fields("IncallType").Value = "4" Then
                frmLineConfig.RadioPutInQueue.Checked = True
                frmLineConfig.cmbQueue.Text = Trim(mMain.ExtLine.Fields("IncallTo").Value.ToString)
            End If

            If mMain.ExtLine.Fields("IncallType").Value = "5" Then
                frmLineConfig.RadioAutomaticOperator.Checked = True
                frmLineConfig.cmbAutOperator.Text = Trim(mMain.ExtLine.Fields("IncallTo").Value.ToString)
            End If

            mCodec = Trim(mMain.ExtLine.Fields("Codec").Value.ToString)
            ListBoxEnableCodec.Items.Clear()
            ListBoxDisableCodec.Items.Clear()

            Dim objCodec As New cCodec
            Dim iCodecNb As Integer
            Dim iCodecName As String
            ' The names for codec codes 0 to 4 all start in the disabled list.
            For iCodecNb = 0 To 4
                ListBoxDisableCodec.Items.Add(objCodec.GetCodecName(Convert.ToString(iCodecNb)))
            Next

            ' Each character of the Codec field is one code, and its name moves to the enabled
            ' list. For example, "02" enables the names for codes 0 and 2 and leaves three
            ' disabled.
            For iCodecNb = 0 To mCodec.Length - 1
                iCodecName = objCodec.GetCodecName(mCodec(iCodecNb))
                ListBoxEnableCodec.Items.Add(iCodecName)
                ListBoxDisableCodec.Items.Remove(iCodecName)
            Next

        End If

    End Sub


End Class
