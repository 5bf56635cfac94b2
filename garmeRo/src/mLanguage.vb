''' <summary>
''' Loads the interface texts for one language from Language_Table into a shared caption array
''' indexed by each row's ID, then applies some of them to tooltips, labels and clear buttons on
''' frmStart. ChangeLanguage needs LangConn open, and it must run before other code reads
''' strCaptionTexts.
''' </summary>
Module mLanguage
    Public Const WM_PAINT As Long = &HF

    Dim SQL As String = ""

    ''' <summary>
    ''' Indices 0 to 1600 are valid; a row whose ID falls outside that range raises an error, which
    ''' ends the read loop.
    ''' </summary>
    Public strCaptionTexts(1600) As String

    Public Sub ChangeLanguage(ByVal strLang As String)
        Dim id As Integer = 0

        Try
            '****Read Language****************
            Language = New ADODB.Recordset
            SQL = "select * from Language_Table"
            ' strLang names the table column to read, so it must match a column in Language_Table;
            ' any error stops the reading and leaves the remaining entries with their earlier
            ' values.
            Language.Open(SQL, LangConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Do While Not Language.EOF
                id = mMain.Language.Fields("ID").Value
                If Not IsDBNull(Language.Fields(strLang).Value.ToString) Then
                    strCaptionTexts(id) = Language.Fields(strLang).Value.ToString
                End If

                Language.MoveNext()
            Loop

        Catch ex As Exception
        End Try

        '****Change the ToolTipp Strings*********
        frmStart.ToolTip1.SetToolTip(frmStart.btnExit, strCaptionTexts(2))
        frmStart.ToolTip1.SetToolTip(frmStart.BtnStart, strCaptionTexts(3))
        frmStart.ToolTip1.SetToolTip(frmStart.BtnStop, strCaptionTexts(4))
        frmStart.ToolTip1.SetToolTip(frmStart.btnSettings, strCaptionTexts(5))
        frmStart.ToolTip1.SetToolTip(frmStart.cmdWebsite, strCaptionTexts(6))
        frmStart.ToolTip1.SetToolTip(frmStart.btnUpdate, strCaptionTexts(12))
        frmStart.ToolTip1.SetToolTip(frmStart.cmdInfo, "Info")
        '****Change the BezierLabel Strings****
        frmStart.bezAvailableMemory.Text = strCaptionTexts(7)
        frmStart.bezUserConnected.Text = strCaptionTexts(8)
        frmStart.bezTotalCallsText.Text = strCaptionTexts(9)
        frmStart.bezServerStatus.Text = strCaptionTexts(10)
        '''''''''' Dashboard ''''''''''''''''
        frmStart.cmdClearListCalls.Text = strCaptionTexts(502)
        frmStart.btnClearClientStatus.Text = strCaptionTexts(502)
        frmStart.cmdClearLogStatus.Text = strCaptionTexts(502)


    End Sub
End Module
