''' <summary>
''' A phone provisioning form. On load it sets localized captions and builds the lookup tables for
''' the ring-tone and language combos. It then fills the model combo from TelModell_Table and resets
''' every field. A 12-character MAC enables the model combo. Choosing a real model enables the
''' IP-mode radio buttons and option combos, and looks up the model's type, which can change the
''' default internal ring tone. The bez* labels mirror the chosen combo values, the codec list boxes
''' swap items between enabled and disabled lists, and Save, New and Delete hand off to cLoginConfig
''' using the login typed on frmAddEditLogin.
''' </summary>
Public Class frmProvisioning
    
    ''' <summary>
    ''' Shared by ReadTelModells and the model handler, and rebuilt in full before each use.
    ''' </summary>
    Dim SQL As String = ""

    ''' <summary>
    ''' Created with the form and used by all three toolbar buttons.
    ''' </summary>
    Dim m_objLoginConfig As New cLoginConfig

    Private Sub frmProvisioning_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The steps run in order: captions, combo tables, disabling, then ReadTelModells before
    ''' ClearFields, because ClearFields sets cmbModell.SelectedIndex to 0 and needs the placeholder
    ''' item that ReadTelModells adds first.
    ''' </summary>
    Private Sub frmProvisioning_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Backcolor des fensters aufzwingen
        '---------------------------------
        Me.BackColor = mFormColor.mFormBackColor

        ' Tool Tip
        ToolTip1.SetToolTip(Me.cmdSave, mLanguage.strCaptionTexts(418))
        ToolTip1.SetToolTip(Me.cmdNew, mLanguage.strCaptionTexts(419))
        ToolTip1.SetToolTip(Me.cmdDelete, mLanguage.strCaptionTexts(420))

        Me.grpTelefono.Text = mLanguage.strCaptionTexts(431)
        Me.Label7.Text = mLanguage.strCaptionTexts(432)
        Me.Label6.Text = mLanguage.strCaptionTexts(433)
        Me.Label8.Text = mLanguage.strCaptionTexts(434)
        Me.Label9.Text = mLanguage.strCaptionTexts(435)
        Me.Label11.Text = mLanguage.strCaptionTexts(436)
        lblTelLanguage.Text = mLanguage.strCaptionTexts(437)
        lblConfCodecs.Text = mLanguage.strCaptionTexts(415)
        lblEnable.Text = mLanguage.strCaptionTexts(416)
        lblDisable.Text = mLanguage.strCaptionTexts(417)

        ' Only the MAC box starts editable; the IP controls wait until a model is picked.
        Me.txtMAC.Enabled = True
        Me.rdbStaticIP.Enabled = False
        Me.rdbStaticIP.Checked = False
        Me.rdbDHCP.Enabled = False
        Me.rdbDHCP.Checked = False
        Me.txtTelIP.Enabled = False

        ' Column a holds the stored value and column b the shown text for every combo table here.
        Dim mTable As New DataTable
        With mTable
            .Columns.Add("a")
            .Columns.Add("b")
        End With

        ' Aufbauen der ComboBox für Ring Tone extern
        '-------------------------------------------
        With mTable
            ' The values 0 to 3 equal the row positions, so SelectedIndex and SelectedValue agree,
            ' e.g. the third row gives index 2 and value "2".
            .LoadDataRow(New String() {"0", mLanguage.strCaptionTexts(441)}, True)
            .LoadDataRow(New String() {"1", mLanguage.strCaptionTexts(442)}, True)
            .LoadDataRow(New String() {"2", mLanguage.strCaptionTexts(443)}, True)
            .LoadDataRow(New String() {"3", mLanguage.strCaptionTexts(444)}, True)
        End With
        cmbExtenRingTone.DataSource = mTable
        cmbExtenRingTone.DisplayMember = "b"
        cmbExtenRingTone.ValueMember = "a"

        ' Aufbauen der ComboBox für Ring Tone intern
        '-------------------------------------------
        mTable = New DataTable
        mTable.Columns.Add("a")
        mTable.Columns.Add("b")
        With mTable
            .LoadDataRow(New String() {"0", mLanguage.strCaptionTexts(441)}, True)
            .LoadDataRow(New String() {"1", mLanguage.strCaptionTexts(442)}, True)
            .LoadDataRow(New String() {"2", mLanguage.strCaptionTexts(443)}, True)
            .LoadDataRow(New String() {"3", mLanguage.strCaptionTexts(444)}, True)
        End With
        cmbInternRingTone.DataSource = mTable
        cmbInternRingTone.DisplayMember = "b"
        cmbInternRingTone.ValueMember = "a"

        ' Aufbauen der ComboBox für lEANGUAGE TELEFON
        '--------------------------------------------
        mTable = New DataTable
        mTable.Columns.Add("a")
        mTable.Columns.Add("b")
        With mTable
            ' "auto" sits at index 0, which matches the "auto" written to bezLanguageID wherever
            ' the combo is reset to index 0.
            .LoadDataRow(New String() {"auto", "Automatic"}, True)
            .LoadDataRow(New String() {"ar", "Arabic"}, True)
            .LoadDataRow(New String() {"cz", "Czech"}, True)
            .LoadDataRow(New String() {"de", "Deutsch"}, True)
            .LoadDataRow(New String() {"en", "English"}, True)
            .LoadDataRow(New String() {"es", "Español"}, True)
            .LoadDataRow(New String() {"fr", "Francais"}, True)
            .LoadDataRow(New String() {"he", "Hebrew"}, True)
            .LoadDataRow(New String() {"hr", "Hrvatski"}, True)
            .LoadDataRow(New String() {"hu", "Magyar"}, True)
            .LoadDataRow(New String() {"it", "Italiano"}, True)
            .LoadDataRow(New String() {"ja", "Japanese"}, True)
            .LoadDataRow(New String() {"ko", "Korean"}, True)
            .LoadDataRow(New String() {"nl", "Nederlands"}, True)
            .LoadDataRow(New String() {"pl", "Polski"}, True)
            .LoadDataRow(New String() {"pt", "Portugues"}, True)
            .LoadDataRow(New String() {"ru", "Russioan"}, True)
            .LoadDataRow(New String() {"sl", "Slovenian"}, True)
            .LoadDataRow(New String() {"se", "Svenska"}, True)
            .LoadDataRow(New String() {"tr", "Türk"}, True)
            .LoadDataRow(New String() {"zh-tw", "Traditional Chinese"}, True)
            .LoadDataRow(New String() {"zh", "Simplified Chinese"}, True)
        End With
        cmbLanguage.DataSource = mTable
        cmbLanguage.DisplayMember = "b"
        cmbLanguage.ValueMember = "a"

        ' These combos stay locked until cmbModell_SelectedIndexChanged sees a real model.
        cmbExtenRingTone.Enabled = False
        cmbInternRingTone.Enabled = False
        cmbLanguage.Enabled = False

        Call ReadTelModells()

        Call ClearFields()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' Val gives 0 for an empty login, so SaveLogin reaches its own empty-login message.
        Dim GemertragLogin As String = frmAddEditLogin.txtLogin.Text

        ' Val reads leading digits, so "12ab" gives 12, and CInt rounds "7.5" to 8; numbers
        ' outside Integer range make CInt throw.
        m_objLoginConfig.CheckSaveLogin(CInt(Val(GemertragLogin)))

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        ' Only the login object is reset; this form's own fields are left as they are.
        m_objLoginConfig.ClearLogin()

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        ' Parsed the same way as in Save, then rounded by CInt at the call.
        Dim GemertragLogin As Double = Val(frmAddEditLogin.txtLogin.Text)
        Dim GemertragName As String = frmAddEditLogin.txtName.Text

        m_objLoginConfig.DeleteLogin(CInt(GemertragLogin), GemertragName)

    End Sub

    Private Sub txtTelIP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelIP.KeyPress
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If

        If Asc(e.KeyChar) = 46 Then
            Exit Sub
        End If

        ' Setting Handled drops every other key that is not a digit.
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMAC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMAC.TextChanged
        ' The model combo opens only at exactly 12 characters, and it is not locked again if the
        ' text later gets shorter.
        If txtMAC.TextLength = 12 Then
            Me.cmbModell.Enabled = True
        End If

    End Sub

    Private Sub BtnDisableCodec_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisableCodec.Click
        If ListBoxEnableCodec.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Adding before removing matters, because SelectedItem is Nothing once the item has left
        ' the list; with several items selected, only the first one moves.
        ListBoxDisableCodec.Items.Add(ListBoxEnableCodec.SelectedItem.ToString)
        ListBoxEnableCodec.Items.Remove(ListBoxEnableCodec.SelectedItem)
    End Sub

    Private Sub BtnEnableCodec_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnableCodec.Click
        If ListBoxDisableCodec.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Same order as the disable button, in the opposite direction.
        ListBoxEnableCodec.Items.Add(ListBoxDisableCodec.SelectedItem.ToString)
        ListBoxDisableCodec.Items.Remove(ListBoxDisableCodec.SelectedItem)
    End Sub

    Private Sub cmbModell_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbModell.SelectedIndexChanged
        Dim sTelType As String = ""

        ' Index 0 is the placeholder caption added by ReadTelModells, so only real models pass
        ' this test.
        If cmbModell.SelectedIndex > 0 Then
            Me.rdbStaticIP.Enabled = True
            Me.rdbDHCP.Enabled = True

            ' Defaults are set first, so a model with no table row or an ordinary type still ends
            ' up with tone 0, 0 and language "auto".
            cmbExtenRingTone.SelectedIndex = 0
            Me.bezExtToneIndex.Text = cmbExtenRingTone.SelectedIndex
            Me.cmbExtenRingTone.Enabled = True
            cmbInternRingTone.SelectedIndex = 0
            Me.bezInternToneIndex.Text = cmbInternRingTone.SelectedIndex
            Me.cmbInternRingTone.Enabled = True
            Me.cmbLanguage.SelectedIndex = 0
            Me.bezLanguageID.Text = "auto"
            Me.cmbLanguage.Enabled = True

            ' mMain.TelModell is shared with ReadTelModells, so the old recordset is closed before
            ' the new one replaces it.
            CloseRecordset(mMain.TelModell)
            mMain.TelModell = New ADODB.Recordset
            SQL = "select Modell, Type from TelModell_Table"
            SQL = SQL & " Where Modell = ?"
            Dim cmdModell As New ADODB.Command
            cmdModell.ActiveConnection = mMain.oConn
            cmdModell.CommandText = SQL
            ' The model name goes in as a bound parameter of up to 255 characters, not as text
            ' spliced into the query.
            cmdModell.Parameters.Append(cmdModell.CreateParameter("Modell", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Me.cmbModell.Text))
            mMain.TelModell.Open(cmdModell, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If mMain.TelModell.EOF = False Then
                Me.bezTelType.Text = mMain.TelModell.Fields("Type").Value.ToString
                sTelType = mMain.TelModell.Fields("Type").Value.ToString
                ' For these three types, the internal tone is reset to index 2, e.g. a model of
                ' type "gxp1405" leaves bezInternToneIndex at "2" while the external tone stays
                ' "0".
                If sTelType = "gxp1405" Or sTelType = "gxp1610_20_25_28_30" Or sTelType = "gxp2130_40_60" Then
                    cmbExtenRingTone.SelectedIndex = 0
                    Me.bezExtToneIndex.Text = cmbExtenRingTone.SelectedIndex
                    Me.cmbExtenRingTone.Enabled = True
                    cmbInternRingTone.SelectedIndex = 2
                    Me.bezInternToneIndex.Text = cmbInternRingTone.SelectedIndex
                    Me.cmbInternRingTone.Enabled = True
                End If
            End If
        Else
            ' The placeholder is selected, so the form returns to its load state: IP mode cleared,
            ' the tone and language combos back at 0 and locked.
            Me.rdbStaticIP.Checked = False
            Me.rdbStaticIP.Enabled = False
            Me.rdbDHCP.Checked = False
            Me.rdbDHCP.Enabled = False
            Me.txtTelIP.Enabled = False
            Me.txtTelIP.Text = ""
            Me.bezTelType.Text = Trim("")

            cmbExtenRingTone.SelectedIndex = 0
            Me.bezExtToneIndex.Text = cmbExtenRingTone.SelectedIndex
            Me.cmbExtenRingTone.Enabled = False
            cmbInternRingTone.SelectedIndex = 0
            Me.bezInternToneIndex.Text = cmbInternRingTone.SelectedIndex
            Me.cmbInternRingTone.Enabled = False
            Me.cmbLanguage.SelectedIndex = 0
            Me.bezLanguageID.Text = "auto"
            Me.cmbLanguage.Enabled = False
        End If

    End Sub

    Private Sub cmbExtenRingTone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExtenRingTone.SelectedIndexChanged
        ' Before ValueMember is set, SelectedValue can be a DataRowView, and converting it to text
        ' throws; the empty Catch ignores that during binding.
        Try
            Me.bezExtToneIndex.Text = cmbExtenRingTone.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbInternRingTone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInternRingTone.SelectedIndexChanged
        Try
            Me.bezInternToneIndex.Text = cmbInternRingTone.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguage.SelectedIndexChanged
        Try
            Me.bezLanguageID.Text = cmbLanguage.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rdbStaticIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbStaticIP.CheckedChanged
        ' This runs on each change of rdbStaticIP. When DHCP is checked, the IP box is emptied and
        ' locked; in every other case it opens, even when both buttons were just unchecked, as
        ' ClearFields does.
        If rdbDHCP.Checked = True Then
            txtTelIP.Text = ""
            txtTelIP.Enabled = False
            Exit Sub
        End If
        txtTelIP.Enabled = True
    End Sub

    ''' <summary>
    ''' Setting cmbModell to index 0 can fire its handler, which resets the combos too; the bez
    ''' labels are also set here directly because no handler fires when an index is already 0.
    ''' </summary>
    Private Sub ClearFields()
        Me.txtMAC.Text = ""
        Me.cmbModell.SelectedIndex = 0
        Me.rdbStaticIP.Checked = False
        Me.rdbDHCP.Checked = False
        Me.txtTelIP.Text = ""
        Me.cmbExtenRingTone.SelectedIndex = 0
        Me.cmbInternRingTone.SelectedIndex = 0
        Me.cmbLanguage.SelectedIndex = 0
        Me.bezTelType.Text = ""
        Me.bezExtToneIndex.Text = "0"
        Me.bezInternToneIndex.Text = "0"
        Me.bezLanguageID.Text = "auto"
    End Sub

    ''' <summary>
    ''' The placeholder caption always goes first, so index 0 exists even when the table is empty.
    ''' </summary>
    Public Sub ReadTelModells()
        Me.cmbModell.Items.Add(mLanguage.strCaptionTexts(445))

        mMain.TelModell = New ADODB.Recordset
        SQL = "select Modell from TelModell_Table"
        SQL = SQL & " Order By Modell"

        ' The query has no parameters, so a plain SQL string is opened on the shared connection.
        mMain.TelModell.Open(SQL, mMain.oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If mMain.TelModell.EOF = False Then
            Do While mMain.TelModell.EOF = False
                Me.cmbModell.Items.Add(mMain.TelModell.Fields("Modell").Value.ToString)
                mMain.TelModell.MoveNext()
            Loop
            ' Selecting the placeholder runs the model handler's locking branch; the combo is
            ' disabled only when rows were found, leaving the MAC box to enable it.
            Me.cmbModell.SelectedIndex = 0
            Me.cmbModell.Enabled = False
        End If
        ' Closed here, so the model handler's CloseRecordset later finds a closed recordset.
        mMain.TelModell.Close()

    End Sub

End Class
