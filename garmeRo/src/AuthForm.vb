''' <summary>
''' Login dialog that checks a typed admin name and password against Admin_Table through oConn. It
''' reports the result in m_bConnected, which the caller can read after the form closes. On Shown,
''' it fills in "admin" when that row exists, so focus goes straight to the password box. Connect
''' looks up the row by name as a parameter, decrypts the stored password and compares it. Both
''' handlers close and reopen the same Admin recordset.
''' </summary>
Public Class AuthForm
    Private SQL As String

    ''' <summary>
    ''' Set to True only on a password match, so closing through Exit or the window leaves it False.
    ''' </summary>
    Public m_bConnected As Boolean = False

    Private Sub AuthForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mFormColor.mFormBackColor

        Me.Text = mLanguage.strCaptionTexts(101)
        bezName.Text = mLanguage.strCaptionTexts(102)
        bezPassword.Text = mLanguage.strCaptionTexts(103)
        BtnConnect.Text = mLanguage.strCaptionTexts(104)
        btnExit.Text = mLanguage.strCaptionTexts(105)
    End Sub

    Private Sub BtnConnect_Click(sender As System.Object, e As System.EventArgs) Handles BtnConnect.Click
        Dim strPass As String

        CloseRecordset(Admin)
        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        SQL = SQL + " Where AdminName = ?"
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = oConn
        cmd.CommandText = SQL
        ' Math.Max keeps the parameter size at least 1 when the login box is empty.
        cmd.Parameters.Append(cmd.CreateParameter("AdminName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(EditLogin.Text)), EditLogin.Text))
        Admin.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' ADO reports EOF as -1 when no row matched the name.
        If Admin.EOF <> -1 Then

            strPass = Trim(Admin.Fields("Password").Value.ToString)
            strPass = Decrypt(strPass)

            ' Exact, case-sensitive comparison; the stored value is trimmed but the typed password
            ' is not.
            If EditPassword.Text = strPass Then
                m_bConnected = True
                Me.Close()
            Else
                m = mLanguage.strCaptionTexts(106)

                MsgBox(m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
                Me.EditLogin.Text = ""
                Me.EditPassword.Text = ""
                Me.EditLogin.Focus()
            End If
        Else
            ' Shows the same message as a wrong password, so the dialog does not reveal whether
            ' the name exists.
            m = mLanguage.strCaptionTexts(106)

            MsgBox(m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(505))
            Me.EditLogin.Text = ""
            Me.EditPassword.Text = ""
            Me.EditLogin.Focus()
        End If


    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub AuthForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        ' set focus to an pre-entered login name?

        CloseRecordset(Admin)
        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        SQL = SQL + " Where AdminName = 'admin'"
        ' Fixed query text with no user input.
        Admin.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Admin.EOF <> -1 Then
            Me.EditLogin.Text = "admin"
            Me.EditPassword.Focus()
        Else
            Me.EditLogin.Focus()
        End If
    End Sub
End Class
