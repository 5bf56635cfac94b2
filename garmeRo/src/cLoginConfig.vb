''' <summary>
''' Manages extension records in Login_Table and keeps the add/edit form, the login list, the
''' provisioning form and the running frmStart user list in step with them. CheckSaveLogin is the
''' save entry point: it rejects a MAC already held by another login, then SaveLogin validates the
''' forms, inserts or updates the row through SaveLoginDatos and re-registers the user in frmStart
''' while bStatusRun is set; afterwards provisioning XML may be generated, ClearLogin resets the
''' forms and ReadLogins reloads the list. DeleteLogin removes provisioning files and the row, then
''' refreshes the same views. All database work goes through the shared Login recordset and oConn,
''' so each query builds a fresh Login, and SaveLoginDatos writes to whatever row Login is
''' positioned on.
''' </summary>
Public Class cLoginConfig
    ''' <summary>
    ''' Query text shared by every method here; each query rebuilds it from an empty select, so
    ''' nothing carries over between calls.
    ''' </summary>
    Dim SQL As String = ""

    ''' <summary>
    ''' Puts both forms into their state for entering a new extension: empty text fields, default
    ''' checkboxes, no phone model, and the default codec split between the enabled and disabled
    ''' lists.
    ''' </summary>
    Public Sub ClearLogin()

        'Clear Login

        frmAddEditLogin.txtLogin.Text = ""
        frmAddEditLogin.txtPassword.Text = ""
        frmAddEditLogin.txtName.Text = ""
        frmAddEditLogin.txtAlias.Text = ""
        frmAddEditLogin.txtEMail.Text = ""
        frmProvisioning.ListBoxEnableCodec.Items.Clear()
        frmProvisioning.ListBoxDisableCodec.Items.Clear()

        frmAddEditLogin.chkBoxBlockAccount.Checked = False
        frmAddEditLogin.chkRingIncomingCall.Checked = True

        frmAddEditLogin.chkNationalCalls.Checked = True
        frmAddEditLogin.chkInternxtNationalCalls.Checked = False

        frmAddEditLogin.chkDivAlways.Checked = False
        frmAddEditLogin.txtDivAlwaysNb.Text = ""


        ' These five names are cleared again further down before both lists are rebuilt from
        ' cCodec, so the final enabled list comes only from myCodec.
        frmProvisioning.ListBoxEnableCodec.Items.Add("G711u-Law")
        frmProvisioning.ListBoxEnableCodec.Items.Add("G711a-Law")
        frmProvisioning.ListBoxEnableCodec.Items.Add("iLBC")
        frmProvisioning.ListBoxEnableCodec.Items.Add("GSM6.10")
        frmProvisioning.ListBoxEnableCodec.Items.Add("G729")


        'Clear Provisioning
        frmProvisioning.cmbModell.Text = ""
        frmProvisioning.txtMAC.Text = ""
        frmProvisioning.rdbDHCP.Checked = False
        frmProvisioning.rdbStaticIP.Checked = False
        frmProvisioning.txtTelIP.Text = ""
        ' Index 0 is the no-model choice; SaveLogin treats index 0 as "no provisioning" and then
        ' requires an empty MAC.
        frmProvisioning.cmbModell.SelectedIndex = 0

        frmAddEditLogin.txtLogin.Enabled = True
        frmAddEditLogin.txtLogin.Focus()

        'Selected Codec
        Dim myCodec As String

        ' Each character is a codec number passed to cCodec.GetCodecName; these numbers form the
        ' default enabled set.
        myCodec = "234"
        frmProvisioning.ListBoxEnableCodec.Items.Clear()
        frmProvisioning.ListBoxDisableCodec.Items.Clear()

        'Disable Codec
        Dim stCodec As New cCodec
        Dim i As Integer
        Dim MyCodecName As String

        ' The disabled list starts with the names for codec numbers "0" through "4", so it holds
        ' all five before the defaults are moved out.
        For i = 0 To 4
            frmProvisioning.ListBoxDisableCodec.Items.Add(stCodec.GetCodecName(Convert.ToString(i)))
        Next

        ' Each default codec is added to the enabled list and removed from the disabled one by
        ' matching name; with "234" the names for 2, 3 and 4 end up enabled and those for 0 and 1
        ' stay disabled.
        For i = 0 To myCodec.Length - 1
            'Enable Codec
            MyCodecName = stCodec.GetCodecName(myCodec(i))
            frmProvisioning.ListBoxEnableCodec.Items.Add(MyCodecName)
            frmProvisioning.ListBoxDisableCodec.Items.Remove(MyCodecName)
        Next


    End Sub

    ''' <summary>
    ''' Rebuilds grdUsers from every Login_Table row ordered by Login, turning the four yes/no
    ''' columns into "X" or an empty cell.
    ''' </summary>
    Public Sub ReadLogins()
        Dim BlockedOld As String
        Dim DivAlwaysOld As String
        Dim DivExtMovileOld As String
        Dim RingIncomingCallOld As String
        Dim SAux As String = ""
        Dim SAux2 As String = ""

        ' Clearing first keeps repeated calls from stacking duplicate rows.
        frmLoginList.grdUsers.Rows.Clear()
        frmLoginList.grdUsers.Refresh()

        Login = New ADODB.Recordset

        SQL = "select * from Login_Table"
        SQL = SQL + " Order By Login"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The Edit button is enabled only when at least one login exists, so editing always has a
        ' row to work on.
        If Login.EOF = False Then
            Do While Login.EOF = False
                If Login.Fields.Item("Blocked").Value = True Then
                    BlockedOld = "X"
                Else
                    BlockedOld = ""
                End If

                If Login.Fields.Item("DivAlways").Value = True Then
                    DivAlwaysOld = "X"
                Else
                    DivAlwaysOld = ""
                End If

                If Login.Fields.Item("DivExtMovile").Value = True Then
                    DivExtMovileOld = "X"
                Else
                    DivExtMovileOld = ""
                End If

                If Login.Fields.Item("RingIncomingCall").Value = True Then
                    RingIncomingCallOld = "X"
                Else
                    RingIncomingCallOld = ""
                End If

                ' ToString turns a database null into an empty string, so blank numbers or
                ' addresses show as empty cells instead of failing.
                SAux = Login.Fields.Item("DivAlwaysNb").Value.ToString
                SAux2 = Login.Fields.Item("EMail").Value.ToString

                ' Argument order must match the grid's columns: Login, Alias, Nombre, Blocked,
                ' DivAlways, DivExtMovile, RingIncomingCall, DivAlwaysNb, EMail.
                frmLoginList.grdUsers.Rows.Add(Login.Fields.Item("Login").Value.ToString, Login.Fields.Item("Alias").Value.ToString, Login.Fields.Item("Nombre").Value.ToString, BlockedOld, DivAlwaysOld, DivExtMovileOld, RingIncomingCallOld, SAux, SAux2)
                Login.MoveNext()
            Loop
            frmLoginList.grdUsers.Refresh()
            frmLoginList.cmdEdit.Enabled = True
        Else
            frmLoginList.cmdEdit.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picks the configuration generator by exact match of bezTelType's text and passes that text
    ''' on; a value matching none of the five writes nothing.
    ''' </summary>
    Private Sub CreateXML()
        Dim sTelType As String

        sTelType = frmProvisioning.bezTelType.Text

        If sTelType = "gxp280" Then Create_GXP280(sTelType)
        If sTelType = "gxp1405" Then Create_GXP1405(sTelType)
        If sTelType = "gxp1610_20_25_28_30" Then Create_gxp1610_20_25_28_30(sTelType)
        If sTelType = "gxp2100" Then Create_GXP2100(sTelType)
        If sTelType = "gxp2130_40_60" Then Create_GXP2130_40_60(sTelType)

    End Sub
    ''' <summary>
    ''' Guards against one MAC being assigned to two extensions, then saves and, on success,
    ''' refreshes the forms and returns to the list view.
    ''' </summary>
    Public Sub CheckSaveLogin(ByVal mLoginID As Integer)
        Dim bSave As Boolean = False
        Dim sAux As String
        Dim mMac As String = frmProvisioning.txtMAC.Text
        Dim sLogin As String = frmAddEditLogin.txtLogin.Text
        sAux = ""

        ' The check runs only when a MAC was entered. If the first row holding that MAC belongs to
        ' a different login, the save stops here; the same login passes, so editing an extension
        ' keeps its own MAC.
        If mMac.Length > 0 Then
            Login = New ADODB.Recordset

            SQL = "select Login, MAC from Login_Table"
            ' Doubling single quotes keeps a typed apostrophe inside the SQL string literal.
            SQL = SQL + " Where MAC = '" + Replace(mMac, "'", "''") + "'"
            Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Login.EOF = False Then
                sAux = Login.Fields.Item("Login").Value.ToString
                If sAux <> sLogin Then
                    m = strCaptionTexts(469) + " " + sAux
                    MsgBox(m, vbOKOnly, strCaptionTexts(505))
                    Exit Sub
                End If
            End If
        End If

        bSave = SaveLogin()
        If bSave = True Then
            ' With no model selected no configuration file is needed. Otherwise CreateXML runs
            ' before ClearLogin, while the forms still hold the values just saved.
            If frmProvisioning.cmbModell.SelectedIndex = 0 Then
                ClearLogin()
                ReadLogins()
                m = strCaptionTexts(456)
                MsgBox(m, vbOKOnly, strCaptionTexts(509))
            Else
                CreateXML()
                ClearLogin()
                ReadLogins()
                m = strCaptionTexts(456)
                MsgBox(m, vbOKOnly, strCaptionTexts(509))
            End If
            ' Once the save succeeds the edit view is hidden and the list and provisioning views
            ' are shown.
            frmLoginMain.Visible = False
            frmLoginList.Visible = True
            frmProvisioning.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Returns False when a validation fails, the user answers No or any exception occurs, and True
    ''' otherwise; an existing row is updated and a missing one is inserted.
    ''' </summary>
    Public Function SaveLogin() As Boolean
        Dim nCodec As Integer
        Dim bExist As Boolean
        Dim Password As String = ""
        Dim NewLogin As String = ""
        Dim Alias1 As String = ""
        Dim sCodec As String
        Dim sAllow As String
        Dim i As Integer

        Try
            If frmAddEditLogin.txtLogin.Text.Length = 0 Then
                m = strCaptionTexts(457)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmAddEditLogin.txtLogin.Focus()
                Return False
            End If

            ' Only digits are accepted: "201" passes, while "20a" fails at index 2 and shows the
            ' warning.
            sAllow = "0123456789"
            For i = 0 To frmAddEditLogin.txtLogin.Text.Length - 1
                If sAllow.IndexOf(frmAddEditLogin.txtLogin.Text.Chars(i)) = -1 Then
                    m = strCaptionTexts(458)
                    MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Next

            If frmAddEditLogin.txtPassword.Text.Length = 0 Then
                m = strCaptionTexts(459)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmAddEditLogin.txtPassword.Focus()
                Return False
            End If

            If frmAddEditLogin.txtName.Text.Length = 0 Then
                m = strCaptionTexts(460)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmAddEditLogin.txtName.Focus()
                Return False
            End If

            ' At least one enabled codec is required, because sCodec below is built from this
            ' list.
            If frmProvisioning.ListBoxEnableCodec.Items.Count = 0 Then
                m = strCaptionTexts(461)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Always-divert needs a target number before it can be stored.
            If frmAddEditLogin.chkDivAlways.Checked = True And frmAddEditLogin.txtDivAlwaysNb.Text.Length = 0 Then
                m = strCaptionTexts(462)
                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmAddEditLogin.txtDivAlwaysNb.Focus()
                Return False
            End If

            ' Trim("") is an empty string, so this compares the MAC with "". A chosen model needs
            ' a MAC, and the main tab control jumps to its second page so the field is visible.
            If frmProvisioning.cmbModell.SelectedIndex > 0 And frmProvisioning.txtMAC.Text = Trim("") Then
                m = strCaptionTexts(463)
                MsgBox(m, vbOKOnly, strCaptionTexts(505))
                frmProvisioning.txtMAC.Focus()
                frmLoginMain.TabCtrlMain.SelectedTab = frmLoginMain.TabCtrlMain.TabPages(1)
                Return False
            End If

            ' The reverse case: a MAC with no model is rejected as well.
            If frmProvisioning.cmbModell.SelectedIndex = 0 And frmProvisioning.txtMAC.Text <> Trim("") Then
                m = strCaptionTexts(465)
                MsgBox(m, vbOKOnly, strCaptionTexts(505))
                frmProvisioning.txtMAC.Focus()
                frmLoginMain.TabCtrlMain.SelectedTab = frmLoginMain.TabCtrlMain.TabPages(1)
                Return False
            End If

            ' A provisioned phone must have either DHCP or a static IP chosen.
            If frmProvisioning.cmbModell.SelectedIndex > 0 And frmProvisioning.rdbDHCP.Checked = False And frmProvisioning.rdbStaticIP.Checked = False Then
                m = strCaptionTexts(464)
                MsgBox(m, vbOKOnly, strCaptionTexts(505))
                frmLoginMain.TabCtrlMain.SelectedTab = frmLoginMain.TabCtrlMain.TabPages(1)
                Return False
            End If

            'Selected Codec
            Dim stCodec As New cCodec

            ' Concatenates each enabled codec's number in list order. If the entries map to 2, 3
            ' and 4, sCodec becomes "234", the same string format ClearLogin uses for its
            ' defaults.
            sCodec = ""
            For nCodec = 0 To frmProvisioning.ListBoxEnableCodec.Items.Count - 1
                sCodec = sCodec + stCodec.GetCodecNo(frmProvisioning.ListBoxEnableCodec.Items.Item(nCodec))
            Next


            ' Whether a row with this login already exists decides between the insert path and the
            ' update path below.
            bExist = False
            Login = New ADODB.Recordset
            SQL = "select Login, MAC from Login_Table"
            SQL = SQL + " Where Login = '" + frmAddEditLogin.txtLogin.Text + "'"
            Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Login.EOF = False Then
                bExist = True
            End If

            If bExist = False Then
                Login = New ADODB.Recordset
                SQL = "select * from Login_Table"
                SQL = SQL + " Where Login = '" + frmAddEditLogin.txtLogin.Text + "'"
                Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Login.EOF = False Then
                    m = strCaptionTexts(326)
                    MsgBox(m, vbOKOnly, strCaptionTexts(505))
                    Return False
                End If
                m = strCaptionTexts(466) + " " + frmAddEditLogin.txtLogin.Text + " " + frmAddEditLogin.txtName.Text + " ?"
                jn = MsgBox(m, vbYesNo, strCaptionTexts(505))
                If jn = vbYes Then
                    Login = New ADODB.Recordset
                    ' The unfiltered table is opened only so AddNew can append to it. The key is
                    ' set first, SaveLoginDatos fills the other fields, and Update commits the
                    ' row.
                    SQL = "select * from Login_Table"

                    Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Login.AddNew()
                    Login.Fields.Item("Login").Value = frmAddEditLogin.txtLogin.Text
                    SaveLoginDatos(sCodec)
                    Login.Update()

                    Password = frmAddEditLogin.txtPassword.Text
                    NewLogin = frmAddEditLogin.txtLogin.Text
                    Alias1 = frmAddEditLogin.txtAlias.Text

                    ' While the server runs, the user is removed from frmStart, its first matching
                    ' grid row is deleted, and the user is added back with the saved password,
                    ' codecs and alias.
                    If bStatusRun = True Then
                        frmStart.RemoveUser(NewLogin)
                        For intRow As Integer = 0 To frmStart.grdUser.RowCount - 1
                            If NewLogin = frmStart.grdUser.Rows(intRow).Cells(0).Value.ToString Then
                                frmStart.grdUser.Rows.RemoveAt(intRow)
                                frmStart.grdUser.Refresh()
                                Exit For
                            End If
                        Next
                        frmStart.AddUser(NewLogin, Password, sCodec, False, PEER_TYPE_USER, Alias1)
                        LogStatus("Extension added " + NewLogin + " - " + NewLogin)
                    End If
                Else
                    Return False
                End If
            End If

            ' Update path, after the user confirms the change.
            If bExist = True Then
                m = strCaptionTexts(467) + " " + frmAddEditLogin.txtLogin.Text + " " + frmAddEditLogin.txtName.Text + " ?"
                jn = MsgBox(m, vbYesNo, strCaptionTexts(505))
                If jn = vbYes Then
                    Login = New ADODB.Recordset
                    SQL = "select * from Login_Table"
                    SQL = SQL + " Where Login = '" + frmAddEditLogin.txtLogin.Text + "'"
                    Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' If the row is gone by now nothing is written, yet the method still reaches
                    ' Return True.
                    If Login.EOF = False Then
                        Login.Update()
                        SaveLoginDatos(sCodec)
                        Login.Update()

                        Password = frmAddEditLogin.txtPassword.Text
                        NewLogin = frmAddEditLogin.txtLogin.Text
                        Alias1 = frmAddEditLogin.txtAlias.Text
                        If bStatusRun = True Then
                            frmStart.RemoveUser(NewLogin)
                            For intRow As Integer = 0 To frmStart.grdUser.RowCount - 1
                                If NewLogin = frmStart.grdUser.Rows(intRow).Cells(0).Value.ToString Then
                                    frmStart.grdUser.Rows.RemoveAt(intRow)
                                    frmStart.grdUser.Refresh()
                                    Exit For
                                End If
                            Next
                            frmStart.AddUser(NewLogin, Password, sCodec, False, PEER_TYPE_USER, Alias1)
                            LogStatus("Extension modifyed " + NewLogin + " - " + NewLogin)
                        End If
                    End If
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Copies the form values into the current row of the shared Login recordset. The caller must
    ''' already have positioned Login, through AddNew or by opening the row, and must call Update
    ''' afterwards.
    ''' </summary>
    Private Sub SaveLoginDatos(ByVal sCodec As String)

        Dim Password As String = frmAddEditLogin.txtPassword.Text
        ' Only the result of Encrypt is stored in the Password column.
        Password = Encrypt(Password)
        Login.Fields.Item("Password").Value = Password
        Login.Fields.Item("Nombre").Value = frmAddEditLogin.txtName.Text
        Login.Fields.Item("Alias").Value = frmAddEditLogin.txtAlias.Text
        Login.Fields.Item("EMail").Value = frmAddEditLogin.txtEMail.Text
        Login.Fields.Item("RingIncomingCall").Value = frmAddEditLogin.chkRingIncomingCall.Checked
        Login.Fields.Item("Blocked").Value = frmAddEditLogin.chkBoxBlockAccount.Checked
        Login.Fields.Item("NationalCalls").Value = frmAddEditLogin.chkNationalCalls.Checked
        Login.Fields.Item("InternationalCalls").Value = frmAddEditLogin.chkInternxtNationalCalls.Checked
        Login.Fields.Item("DivAlways").Value = frmAddEditLogin.chkDivAlways.Checked
        Login.Fields.Item("DivAlwaysNb").Value = frmAddEditLogin.txtDivAlwaysNb.Text

        ' These divert fields are not on the form, so every save resets them to these fixed values
        ' and overwrites what the row held before.
        Login.Fields.Item("DivExtMovile").Value = "False"
        Login.Fields.Item("DivExtMovileNb").Value = ""
        Login.Fields.Item("DivDisconnected").Value = "False"
        Login.Fields.Item("DivDisconnectedNb").Value = ""
        Login.Fields.Item("DivNoAnswer").Value = "False"
        Login.Fields.Item("DivNoAnswerNb").Value = ""
        Login.Fields.Item("DivNoAnswerTime").Value = "0"

        Login.Fields.Item("Codec").Value = sCodec

        ' Every save writes this fixed country prefix.
        Login.Fields.Item("CountryPrefix").Value = "34"


        Login.Fields.Item("Modell").Value = frmProvisioning.cmbModell.Text
        Login.Fields.Item("MAC").Value = frmProvisioning.txtMAC.Text
        ' Only the static-IP choice is stored; False stands for the DHCP choice.
        Login.Fields.Item("StaticIP").Value = frmProvisioning.rdbStaticIP.Checked
        Login.Fields.Item("TelIP").Value = frmProvisioning.txtTelIP.Text

        Login.Fields.Item("RingToneExtern").Value = frmProvisioning.bezExtToneIndex.Text
        Login.Fields.Item("RingToneIntern").Value = frmProvisioning.bezInternToneIndex.Text
        Login.Fields.Item("Language").Value = frmProvisioning.cmbLanguage.Text
        Login.Fields.Item("LanguageID").Value = frmProvisioning.bezLanguageID.Text

    End Sub

    ''' <summary>
    ''' Deletes the provisioning files for the MAC currently shown on frmProvisioning, then, after
    ''' confirmation, deletes the Login_Table row and removes the user from the running server.
    ''' </summary>
    Sub DeleteLogin(ByVal mLoginID As Integer, ByVal sLoginName As String)
        Dim sProvIP As String = ""


        Dim mMac = frmProvisioning.txtMAC.Text
        Dim mMacXML = frmProvisioning.txtMAC.Text + ".xml"


        Try
            ' Files are named "cfg" plus the MAC, with and without ".xml", under
            ' LocalPath\Provisioning. Any error here is ignored, and this happens before the
            ' confirmation question.
            sProvIP = LocalPath + "\Provisioning\" + "cfg" + mMac

            If System.IO.File.Exists(sProvIP) = True Then Kill(sProvIP)
            sProvIP = LocalPath + "\Provisioning\" + "cfg" + mMacXML

            If System.IO.File.Exists(sProvIP) = True Then Kill(sProvIP)


        Catch ex As Exception

        End Try


        Try
            m = strCaptionTexts(468) + " " + CStr(mLoginID) + " " + sLoginName + " ?"
            jn = MsgBox(m, vbYesNo)
            If jn = vbYes Then
                Login = New ADODB.Recordset
                SQL = "select Login from Login_Table"
                ' The row is found by the numeric ID converted to text, which matches the
                ' digits-only Login values that SaveLogin enforces.
                SQL = SQL + " Where Login = '" + CStr(mLoginID) + "'"
                Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Login.EOF = False Then
                    ' Only the current row is deleted; the Login column is unique in practice
                    ' because SaveLogin updates rather than inserts when the login already exists.
                    Login.Delete(ADODB.AffectEnum.adAffectCurrent)
                    ClearLogin()
                    ReadLogins()
                    m = strCaptionTexts(471)
                    MsgBox(m, vbOKOnly, strCaptionTexts(509))
                    If bStatusRun = True Then
                        frmStart.RemoveUser(CStr(mLoginID))
                        For intRow As Integer = 0 To frmStart.grdUser.RowCount - 1
                            ' The grid cell is converted with CDbl to compare numerically; a
                            ' non-numeric cell throws and lands in the catch below.
                            If mLoginID = CDbl(frmStart.grdUser.Rows(intRow).Cells(0).Value.ToString) Then
                                frmStart.grdUser.Rows.RemoveAt(intRow)
                                frmStart.grdUser.Refresh()
                                Exit For
                            End If
                        Next
                    End If
                    ' The list is reloaded again after the running-server cleanup, then the list
                    ' and provisioning views are shown.
                    ReadLogins()
                    frmLoginMain.Visible = False
                    frmLoginList.Visible = True
                    frmProvisioning.Visible = True
                Else
                    m = "No Extension selected to delete"
                    MsgBox(m, vbOKOnly, strCaptionTexts(509))
                End If
            End If
        Catch ex As Exception
            m = strCaptionTexts(470)
            MsgBox(m, vbOKOnly, strCaptionTexts(505))
        End Try
    End Sub

End Class
