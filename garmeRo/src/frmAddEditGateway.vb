' Edits one gateway (ATA) record in ExtLine_Table through the shared oConn connection and the
' module-level ExtLine recordset. On load the form sets its captions, reads the lookup lists
' through a cGatewayConfig helper, and then clears the entry fields. The ID box drives the form: a
' positive ID loads that row, while zero or blank proposes the next free ATA ID. Setting that
' proposed ID fires TextChanged again, which runs the lookup. Save, new and delete pass the ID to
' the helper, and incoming-call settings are written into frmGatewayConfig's controls.
Imports ADODB

Public Class frmAddEditGateway

    Private SQL As String = ""
    ''' <summary>
    ''' One helper instance is kept for the form's life, so load, save, new and delete all work on
    ''' the same cGatewayConfig state.
    ''' </summary>
    Private m_objGatewayConfig As New cGatewayConfig

    Private Sub frmGateway_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close means this instance cannot be shown again, so callers need a new form
        ' each time.
        Me.Dispose()
    End Sub

    Private Sub frmGateway_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(1451))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(1464))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(1453))
        ToolTip1.SetToolTip(picPassword, mLanguage.strCaptionTexts(934))

        '-- GroupBox Gateway / ATA

        bezAktLineID.Text = mLanguage.strCaptionTexts(1454)
        lblGatewayName.Text = mLanguage.strCaptionTexts(1455)
        lblPhnoneNb.Text = mLanguage.strCaptionTexts(1456)


        lblAutUser.Text = mLanguage.strCaptionTexts(1457)
        lblPwd.Text = mLanguage.strCaptionTexts(1458)
        lblGatwayIP.Text = mLanguage.strCaptionTexts(1459)
        CheckBoxRegGateway.Text = mLanguage.strCaptionTexts(1460)
        lblConfCodecs.Text = mLanguage.strCaptionTexts(1461)
        lblCodecEnabled.Text = mLanguage.strCaptionTexts(1462)
        lblCodecDisabled.Text = mLanguage.strCaptionTexts(1463)

        ' The lookup lists are read first, and only then does ClearFields reset the entry fields
        ' for a new gateway.
        Call m_objGatewayConfig.ReadLogins()
        Call m_objGatewayConfig.ReadRingGroups()
        Call m_objGatewayConfig.ReadAutOperator()
        Call m_objGatewayConfig.ReadQueues()

        Call m_objGatewayConfig.ClearFields()

    End Sub

    ' Save Gateway

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        ' Val reads only the leading number, so "12a" gives 12, and a blank or non-numeric box
        ' gives 0.
        Dim CGatewayID As Integer = Val(txtGatewayID.Text)

        m_objGatewayConfig.CheckSaveGateway(CGatewayID)

    End Sub

    ' New Gateway

    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click

        m_objGatewayConfig.ClearFields()

    End Sub

    ' Delete Gateway

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click

        Dim CGatewayID As Integer = Val(txtGatewayID.Text)
        Dim CGatewayName As String = txtGatewayName.Text

        m_objGatewayConfig.DeleteGateway(CGatewayID, CGatewayName)

    End Sub

    ' Click Button Disable Codec

    Private Sub BtnDisableCodec_Click(sender As System.Object, e As System.EventArgs) Handles BtnDisableCodec.Click

        ' With nothing selected, SelectedItem is Nothing and ToString would throw. Only the first
        ' selected item is moved.
        If ListBoxEnableCodec.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' The text is added before removing, because removing first would clear SelectedItem.
        ListBoxDisableCodec.Items.Add(ListBoxEnableCodec.SelectedItem.ToString)
        ListBoxEnableCodec.Items.Remove(ListBoxEnableCodec.SelectedItem)

    End Sub

    Private Sub BtnEnableCodec_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnableCodec.Click

        ' This mirrors the disable button: the guard stops a Nothing SelectedItem, and only the
        ' first selected item moves.
        If ListBoxDisableCodec.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ListBoxEnableCodec.Items.Add(ListBoxDisableCodec.SelectedItem.ToString)
        ListBoxDisableCodec.Items.Remove(ListBoxDisableCodec.SelectedItem)

    End Sub

    Private Sub txtTelNb_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelNb.KeyPress

        ' Digits and control keys such as Backspace pass through, and any other key is swallowed.
        If Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True

    End Sub

    Private Sub txtGatewayIP_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtGatewayIP.KeyPress

    End Sub

    Private Sub txtGatewayName_LostFocus(sender As Object, e As System.EventArgs) Handles txtGatewayName.LostFocus

        Dim CGatewayID As Integer = Val(txtGatewayID.Text)

        ' Only a new gateway (ID 0) gets a proposed ID. If the name already exists,
        ' GetNewGatewayID leaves the ID as it is.
        If CGatewayID = 0 Then
            Call GetNewGatewayID()
        End If

    End Sub


    Private Sub txtGatewayID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGatewayID.TextChanged

        Dim nGatewayID As Integer = Val(txtGatewayID.Text)

        ' When GetNewGatewayID writes a new ID, this handler runs again with a positive value.
        ' FindGatewayDetails then finds no row and fills nothing.
        If nGatewayID > 0 Then
            Call FindGatewayDetails(nGatewayID)
        Else
            Call GetNewGatewayID()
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

    Private Sub GetNewGatewayID()

        Dim nGatewayID As Integer = 0

        Dim sGatewayName As String = txtGatewayName.Text

        Dim cmdGateway As New ADODB.Command

        ExtLine = New ADODB.Recordset

        SQL = "select * from ExtLine_Table"
        SQL = SQL & " Where LineName = ?"
        cmdGateway.ActiveConnection = oConn
        cmdGateway.CommandText = SQL
        ' The name is bound to the ? placeholder as input text of up to 255 characters, not pasted
        ' into the SQL.
        cmdGateway.Parameters.Append(cmdGateway.CreateParameter("LineName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, sGatewayName))
        ExtLine.Open(cmdGateway, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If ExtLine.EOF = True Then

            ExtLine.Close()

            ExtLine = Nothing
            ExtLine = New ADODB.Recordset

            SQL = "select * from ExtLine_Table"
            SQL = SQL & " Where LineType = 'ATA'"
            ' LineID is sorted as a number through Cdbl, so "1000" comes after "999", and MoveLast
            ' lands on the highest ID.
            SQL = SQL & " Order by Cdbl(LineID)"

            ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If ExtLine.EOF = True Then
                nGatewayID = 701
                ExtLine.Close()
                ' Writing Text fires txtGatewayID_TextChanged, which looks up this new ID.
                txtGatewayID.Text = nGatewayID
            Else
                ExtLine.MoveLast()
                nGatewayID = ExtLine.Fields("LineID").Value
                nGatewayID = nGatewayID + 1
                ExtLine.Close()
                txtGatewayID.Text = nGatewayID
            End If

        Else

            ' The name already exists, so the ID box is left unchanged.
            ExtLine.Close()

        End If


    End Sub

    ''' <summary>
    ''' Loads the row whose numeric LineID matches and fills the fields; the stored password is
    ''' decrypted before display. The IncallType codes 0, 1, 2, 4 and 5 each select one radio on
    ''' frmGatewayConfig and, except for 0, set its target from IncallTo. Any other code leaves
    ''' those controls as they were.
    ''' </summary>
    Private Sub FindGatewayDetails(ByVal nGatewayID As Integer)

        Dim sCodec As String = ""
        Dim i As Integer
        Dim C As cCodec

        Dim sCodecName As String
        Dim sPassword As String

        ExtLine = New ADODB.Recordset
        SQL = "select * from ExtLine_Table"
        ' Val(LineID) matches the row numerically; the value is concatenated into the SQL, but it
        ' comes from an Integer.
        SQL = SQL & " Where Val(LineID) = '" & nGatewayID & "'"

        ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If Not ExtLine.EOF = True Then

            txtGatewayName.Text = Trim(ExtLine.Fields("LineName").Value.ToString)

            txtTelNb.Text = Trim(ExtLine.Fields("TelNb").Value.ToString)

            txtAuthUser.Text = Trim(ExtLine.Fields("AuthUser").Value.ToString)

            sPassword = Trim(ExtLine.Fields("Password").Value.ToString)
            sPassword = Decrypt(sPassword)
            txtPassword.Text = sPassword

            txtGatewayIP.Text = Trim(ExtLine.Fields("DomainRealm").Value.ToString)

            ' The check box simply mirrors the RegOnStartUp flag.
            If ExtLine.Fields("RegOnStartUp").Value = True Then
                CheckBoxRegGateway.Checked = True
            Else
                CheckBoxRegGateway.Checked = False
            End If

            ' Incall Type

            If ExtLine.Fields("IncallType").Value = "0" Then ' Reject Call
                frmGatewayConfig.RadioRejectCall.Checked = True
            End If

            If ExtLine.Fields("IncallType").Value = "1" Then ' Connect to User
                frmGatewayConfig.RadioConnectToUser.Checked = True
                frmGatewayConfig.cmbConnectToUser.Text = Trim(ExtLine.Fields("IncallTo").Value.ToString)
            End If

            If ExtLine.Fields("IncallType").Value = "2" Then ' Ring all Telephones
                frmGatewayConfig.RadioRingAllTelephones.Checked = True
                frmGatewayConfig.cmbRingGroup.Text = Trim(ExtLine.Fields("IncallTo").Value.ToString)
            End If

            If ExtLine.Fields("IncallType").Value = "4" Then ' Queue
                frmGatewayConfig.RadioPutInQueue.Checked = True
                frmGatewayConfig.cmbQueue.Text = Trim(ExtLine.Fields("IncallTo").Value.ToString)
            End If

            If ExtLine.Fields("IncallType").Value = "5" Then ' Automatic operator
                frmGatewayConfig.RadioAutomaticOperator.Checked = True
                frmGatewayConfig.cmbAutOperator.Text = Trim(ExtLine.Fields("IncallTo").Value.ToString)
            End If

            ' Codec

            sCodec = Trim(ExtLine.Fields("Codec").Value.ToString)

            ListBoxEnableCodec.Items.Clear()
            ListBoxDisableCodec.Items.Clear()

            C = New cCodec

            ' The disabled list is first filled with the names of codec codes 0 to 4.
            For i = 0 To 4
                ListBoxDisableCodec.Items.Add(C.GetCodecName(Convert.ToString(i)))
            Next

            ' Each character of the stored Codec string names one codec, which is moved to the
            ' enabled list in stored order. For example, "20" enables codec 2 and then codec 0,
            ' while 1, 3 and 4 stay disabled.
            For i = 0 To sCodec.Length - 1

                sCodecName = C.GetCodecName(sCodec(i))

                ListBoxEnableCodec.Items.Add(sCodecName)
                ListBoxDisableCodec.Items.Remove(sCodecName)

            Next


        End If

        ' The recordset is closed whether or not a row was found.
        ExtLine.Close()

    End Sub


End Class
