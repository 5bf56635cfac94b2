''' <summary>
''' The extension page (tab 0 of frmLoginMain). cLoginConfig reads and writes its fields together
''' with frmProvisioning (tab 1); the provisioning writers (mCreateXML, mGXP1610_20_25_28_30) read
''' login, password and name from here.
''' </summary>
Public Class frmAddEditLogin

    Private SQL As String = ""
    Private m_objLoginConfig As New cLoginConfig

    Private Sub frmAddEditLogin_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmAddEditLogin_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        ' The same save, new and delete captions as the buttons of frmProvisioning, which do the
        ' same through cLoginConfig.
        ToolTip1.SetToolTip(cmdSave, mLanguage.strCaptionTexts(418))
        ToolTip1.SetToolTip(cmdNew, mLanguage.strCaptionTexts(419))
        ToolTip1.SetToolTip(cmdDelete, mLanguage.strCaptionTexts(420))

    End Sub

    ' Save Login

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        ' Val gives 0 for an empty login, so SaveLogin reaches its own empty-login message.
        Dim nLogin As Integer = Val(txtLogin.Text)

        m_objLoginConfig.CheckSaveLogin(nLogin)

    End Sub

    ' New Login

    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click

        m_objLoginConfig.ClearLogin()

    End Sub

    ' Delete Login

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click

        Dim nLogin As Integer = Val(txtLogin.Text)
        Dim sName As String = txtName.Text

        m_objLoginConfig.DeleteLogin(nLogin, sName)

    End Sub

    ''' <summary>
    ''' Reads one Login_Table row back into this page and frmProvisioning, for editing. Both pages
    ''' are reset through ClearLogin first. The login is the row's key, so it cannot be changed
    ''' while editing; ClearLogin enables it again for a new extension.
    ''' </summary>
    Public Sub FindLoginDetails(ByVal sLogin As String)

        Dim sCodec As String = ""
        Dim sCodecName As String
        Dim sModell As String
        Dim i As Integer
        Dim C As cCodec
        Dim cmdLogin As New ADODB.Command

        m_objLoginConfig.ClearLogin()

        Login = New ADODB.Recordset
        SQL = "select * from Login_Table"
        SQL = SQL & " Where Login = ?"
        cmdLogin.ActiveConnection = oConn
        cmdLogin.CommandText = SQL
        cmdLogin.Parameters.Append(cmdLogin.CreateParameter("Login", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, sLogin))
        Login.Open(cmdLogin, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Not Login.EOF = True Then

            txtLogin.Text = Trim(Login.Fields("Login").Value.ToString)
            ' The stored password is encrypted and is shown decrypted.
            txtPassword.Text = mLicense.Decrypt(Trim(Login.Fields("Password").Value.ToString))
            txtName.Text = Trim(Login.Fields("Nombre").Value.ToString)
            txtAlias.Text = Trim(Login.Fields("Alias").Value.ToString)
            txtEMail.Text = Trim(Login.Fields("EMail").Value.ToString)

            chkBoxBlockAccount.Checked = CBool(Login.Fields("Blocked").Value)
            chkRingIncomingCall.Checked = CBool(Login.Fields("RingIncomingCall").Value)
            chkNationalCalls.Checked = CBool(Login.Fields("NationalCalls").Value)
            chkInternxtNationalCalls.Checked = CBool(Login.Fields("InternationalCalls").Value)
            chkDivAlways.Checked = CBool(Login.Fields("DivAlways").Value)
            txtDivAlwaysNb.Text = Trim(Login.Fields("DivAlwaysNb").Value.ToString)

            ' Codec

            sCodec = Trim(Login.Fields("Codec").Value.ToString)

            frmProvisioning.ListBoxEnableCodec.Items.Clear()
            frmProvisioning.ListBoxDisableCodec.Items.Clear()

            C = New cCodec

            ' All codes 0 to 4 start as disabled. Each character of the Codec field then moves its
            ' codec to the enabled list, in stored order.
            For i = 0 To 4
                frmProvisioning.ListBoxDisableCodec.Items.Add(C.GetCodecName(Convert.ToString(i)))
            Next

            For i = 0 To sCodec.Length - 1
                sCodecName = C.GetCodecName(sCodec(i))
                frmProvisioning.ListBoxEnableCodec.Items.Add(sCodecName)
                frmProvisioning.ListBoxDisableCodec.Items.Remove(sCodecName)
            Next

            ' Provisioning

            ' The MAC comes first: twelve characters enable the model combo.
            frmProvisioning.txtMAC.Text = Trim(Login.Fields("MAC").Value.ToString)

            ' Choosing the model looks up its type and sets the tone and language defaults, so the
            ' stored tone, language and address settings are applied after it. A model that is no
            ' longer in the list leaves index 0 (no desk phone).
            sModell = Trim(Login.Fields("Modell").Value.ToString)
            If sModell <> "" AndAlso frmProvisioning.cmbModell.Items.IndexOf(sModell) > 0 Then
                frmProvisioning.cmbModell.SelectedIndex = frmProvisioning.cmbModell.Items.IndexOf(sModell)

                If CBool(Login.Fields("StaticIP").Value) = True Then
                    frmProvisioning.rdbStaticIP.Checked = True
                    frmProvisioning.txtTelIP.Text = Trim(Login.Fields("TelIP").Value.ToString)
                Else
                    frmProvisioning.rdbDHCP.Checked = True
                End If
            End If

            If Trim(Login.Fields("RingToneExtern").Value.ToString) <> "" Then
                frmProvisioning.cmbExtenRingTone.SelectedValue = Trim(Login.Fields("RingToneExtern").Value.ToString)
                frmProvisioning.bezExtToneIndex.Text = Trim(Login.Fields("RingToneExtern").Value.ToString)
            End If
            If Trim(Login.Fields("RingToneIntern").Value.ToString) <> "" Then
                frmProvisioning.cmbInternRingTone.SelectedValue = Trim(Login.Fields("RingToneIntern").Value.ToString)
                frmProvisioning.bezInternToneIndex.Text = Trim(Login.Fields("RingToneIntern").Value.ToString)
            End If
            If Trim(Login.Fields("LanguageID").Value.ToString) <> "" Then
                frmProvisioning.cmbLanguage.SelectedValue = Trim(Login.Fields("LanguageID").Value.ToString)
                frmProvisioning.bezLanguageID.Text = Trim(Login.Fields("LanguageID").Value.ToString)
            End If

            txtLogin.Enabled = False

        End If

    End Sub

End Class
