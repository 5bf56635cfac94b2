''' <summary>
''' Fills a combo box with language names from the lng.pck database in LocalPath and lets the user
''' pick one. Each selection stores the name in AktLang and calls ChangeLanguage at once, so the
''' choice is applied before OK is pressed. OK asks for confirmation with texts from
''' strCaptionTexts, while Exit sets CancelCreateDB instead. Both buttons close the shared LangConn
''' connection, if it is open, before closing the form.
''' </summary>
Public Class frmChooseLanguage
    Dim SQL As String = ""

    Private Sub frmChooseLanguage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rsx As ADODB.Recordset
        Me.BackColor = mFormColor.mFormBackColor

        ' *.pck File laden die Auswahlliste der durchgeführten Übersetzungen
        LangConn = New ADODB.Connection
        LangConn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & LocalPath & "\lng.pck;Jet OLEDB:Database Password=<password>")
        ' Recordset mit passendem Lnguage Table öffnen
        rsx = New ADODB.Recordset
        SQL = "select LangName from LangName_Table"
        SQL &= " Order by LangName"
        rsx.Open(SQL, LangConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Checking EOF before the loop keeps an empty table from reading a field; the list then
        ' stays empty.
        If rsx.EOF = False Then
            Do
                cmbLanguage.Items.Add(rsx.Fields("LangName").Value.ToString)
                rsx.MoveNext()
                If rsx.EOF Then Exit Do
            Loop
        End If
        rsx.Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        m = "If you don't choose a Language the programm will close"
        MsgBox(m, MsgBoxStyle.OkOnly, "Attention")
        CancelCreateDB = True
        If LangConn.State = ADODB.ObjectStateEnum.adStateOpen Then
            LangConn.Close()
        End If
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If AktLang = Trim("") Then
            m = "Select a Language"
            MsgBox(m, MsgBoxStyle.OkOnly, "Info")
            ' Opening the drop-down sends the user straight back to the list.
            cmbLanguage.DroppedDown = True
        Else
            m = strCaptionTexts(701)
            jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
            If jn = vbYes Then
                If LangConn.State = ADODB.ObjectStateEnum.adStateOpen Then
                    LangConn.Close()
                End If
                Me.Close()
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both text and selection changes, so a single pick can call ChangeLanguage
    ''' more than once.
    ''' </summary>
    Private Sub cmbLanguage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguage.TextChanged, cmbLanguage.SelectedIndexChanged
        AktLang = cmbLanguage.SelectedItem
        Call ChangeLanguage(AktLang)
    End Sub
End Class
