''' <summary>
''' Reacts to DTMF digits and wave-playback completions on call sessions, and stores answer-machine
''' and redirect settings that callers change by keypad. DetectingDTMF routes a digit by call type.
''' Each setting method reads or updates either the SipServer_Table row with DNu 1 or the caller's
''' Login_Table row through oConn, then plays a confirmation wave. OnCallSessionPlayWaveDone runs
''' when that wave ends and closes the session or starts the redirect timeout. All database methods
''' reuse the SQL field and recordset variables declared outside the class, such as SipServer and
''' Login, so each query replaces the previous one's recordset.
''' </summary>
Public Class cDTMF
    ''' <summary>
    ''' Every playback, session and call action in this class goes through this object, which the
    ''' constructor sets once.
    ''' </summary>
    Private m_objServerExCOM As cServerExCOM 'Manages Communication Server with Function
    ''' <summary>
    ''' Overwritten before each query, so it only ever holds the most recent statement.
    ''' </summary>
    Private SQL As String = ""
    Public Sub New(ByVal objServerExCOM As cServerExCOM)
        m_objServerExCOM = objServerExCOM
    End Sub
    Public Sub DetectingDTMF(ByVal objCallData As cCallData)

        Dim nSessionId As Integer = objCallData.m_nSessionId
        Dim nCallId As Integer = objCallData.m_nCallId
        Dim DTMFDigitPressed As String = objCallData.m_DTMFDigitPressed
        Dim sUserId As String

        sUserId = objCallData.m_sUserId

        ' On a call to a line the digit is not interpreted here; it is passed to the bound call's
        ' id twice, with first argument 0 and then 1.
        If objCallData.m_nCallType = PEER_TYPE_CALL_TO_LINE Then
            m_objServerExCOM.SendDTMF(0, objCallData.m_objBindCallData.m_nCallId, DTMFDigitPressed)
            m_objServerExCOM.SendDTMF(1, objCallData.m_objBindCallData.m_nCallId, DTMFDigitPressed)
        Else
            ' For an auto-operator call the digits are treated as login input; any other call type
            ' skips this block and hears the no-valid-tone wave.
            If objCallData.m_nCallType = PEER_TYPE_AUTOPERATOR Then

                'Create a callLogin For this Operator
                m_objServerExCOM.PlayWaveStopToSession(nSessionId)

                ' The empty Then branch makes a failed login fall through to the no-valid-tone
                ' wave below; on success the dial tone is enabled and the method returns without
                ' that wave.
                If m_objServerExCOM.CreateAutOperatorLogin(objCallData.m_nCallId, sUserId, DTMFDigitPressed) = False Then
                Else
                    m_objServerExCOM.EnableDialTone(nSessionId, aktDialToneID)
                    Exit Sub
                End If
            End If

            ' A failed first attempt is retried once with the same arguments; a second exception
            ' is not caught and reaches the caller.
            Try
                m_objServerExCOM.PlayWaveStartToSession(wavNoValidToneDetectedID, nSessionId, False)
            Catch ex As Exception
                m_objServerExCOM.PlayWaveStartToSession(wavNoValidToneDetectedID, nSessionId, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the wave that just finished. The redirect-to-number wave is the only case that
    ''' keeps the session open, by starting a timeout with nSetRedirectExtToNumberTimeOut. Waves not
    ''' listed, such as wavNo_AM_Msg_DetectedID, wavNo_AM_Days_SavedID and wavRedirectNbNotSavedID,
    ''' fall into the empty Else, so the session stays open after them.
    ''' </summary>
    Public Sub OnCallSessionPlayWaveDone(ByVal nCallID As Integer, ByVal nWaveId As Integer)
        If wavAnsweMachineActivatedID = nWaveId Then 'Answer Machine activated
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavAnsweMachineDeactivatedID = nWaveId Then 'Answer Machine deactivated
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavThanks_For_CallingID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavRediect_Ext_To_NumberID = nWaveId Then
            m_objServerExCOM.SetRedirectExtTimeOut(nCallID, nSetRedirectExtToNumberTimeOut)
            Exit Sub

        ElseIf wavSetExtRedirectNbID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wav31 = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wav31a = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wav32 = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavSetExtRedirectPBX_ID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavRedirect_PBX_ActivatedID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavRedirect_PBX_DeactivatedID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavForbiddenNbID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavForbiddenCountryID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavNoValidToneDetectedID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        ElseIf wavNo_External_LineID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)
            Exit Sub

        Else

        End If
    End Sub
    ''' <summary>
    ''' Activation passes three checks in order: the server row must have answer-machine music,
    ''' AnswerMachine_Table must hold at least one row, and the server row must exist for the flag
    ''' to be written. Failing either of the first two plays its own wave and stops.
    ''' </summary>
    Public Sub ActivateAnswerMachine(ByVal nSessionId As Integer)

        SipServer = New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not SipServer.EOF Then

            ' A null or empty music field blocks activation. If the DNu 1 row is missing, this
            ' check is skipped and the method continues to the table check.
            If IsDBNull(SipServer.Fields("AnswerMachineMusic").Value) Or SipServer.Fields("AnswerMachineMusic").Value.ToString = Trim("") Then
                m_objServerExCOM.PlayWaveStartToSession(wavNo_AM_Msg_DetectedID, nSessionId, False)
                Exit Sub
            End If
        End If

        ' Any row in AnswerMachine_Table is enough; its contents are not read.
        AnswerMachine = New ADODB.Recordset
        SQL = "select * from AnswerMachine_Table"
        AnswerMachine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If AnswerMachine.EOF Then
            m_objServerExCOM.PlayWaveStartToSession(wavNo_AM_Days_SavedID, nSessionId, False)
            Exit Sub
        End If


        SipServer = New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The flag change is written by the second Update, and AnswerMachineAktive keeps the same
        ' value in memory. If the row is missing, nothing is stored and no wave plays.
        If Not SipServer.EOF Then
            SipServer.Update()
            SipServer.Fields("AnswerMachine").Value = True
            SipServer.Update()
            AnswerMachineAktive = True
            Dim i As Integer
            Dim sCaller As String = ""

            ' Column 0 of the calls grid holds the call id of the session's call, compared through Val. Column
            ' 1 gives the caller for the log and column 2 receives the status text. Every matching
            ' row is updated.
            For i = 0 To frmStart.grdCalls.RowCount - 1
                ' FindSessionID is called again for every grid row, so the loop depends on the
                ' session still being registered.
                If m_objServerExCOM.FindSessionID(nSessionId).m_nCallId = Val(frmStart.grdCalls.Rows(i).Cells(0).Value) Then
                    frmStart.grdCalls.Rows(i).Cells(2).Value = "Activate Answermachine"
                    sCaller = frmStart.grdCalls.Rows(i).Cells(1).Value.ToString
                    ShowSystemMessages(sCaller & " Activate Answermachine " & FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.LongTime))
                End If
            Next
            ' When this wave finishes, OnCallSessionPlayWaveDone closes the session.
            m_objServerExCOM.PlayWaveStartToSession(wavAnsweMachineActivatedID, nSessionId, False)
        End If
    End Sub
    ''' <summary>
    ''' Clears the flag unconditionally once the server row exists. If the row is missing, no wave
    ''' plays and the caller gets no feedback.
    ''' </summary>
    Public Sub DeactivateAnswerMachine(ByVal nSessionId As Integer)
        SipServer = New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not SipServer.EOF Then
            SipServer.Update()
            SipServer.Fields("AnswerMachine").Value = False
            SipServer.Update()
            AnswerMachineAktive = False
            m_objServerExCOM.PlayWaveStartToSession(wavAnsweMachineDeactivatedID, nSessionId, False)
        End If

    End Sub
    ''' <summary>
    ''' Stores the keyed digits as the caller's redirect number in DivAlwaysNb without changing
    ''' DivAlways.
    ''' </summary>
    Public Sub SetNbToRedirectExtension(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDigitDTMF As String)


        Try
            Select Case sDigitDTMF
                ' Empty input plays the not-saved wave and writes nothing.
                Case ""
                    m_objServerExCOM.PlayWaveStartToSession(wavRedirectNbNotSavedID, nSessionId, False)
                    Exit Sub

            End Select

            Login = New ADODB.Recordset
            SQL = "select * from Login_Table"
            ' Doubling quotes keeps the caller id inside the literal, so a caller id of O'Neil
            ' becomes 'O''Neil'.
            SQL = SQL & " Where Login = " & "'" & Replace(sCallerId, "'", "''") & "'"
            Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not Login.EOF Then
                Login.Update()
                Login.Fields("DivAlwaysNb").Value = sDigitDTMF
                Login.Update()
                m_objServerExCOM.PlayWaveStartToSession(wavSetExtRedirectNbID, nSessionId, False)

            End If
        Catch ex As Exception
            m = ex.ToString
        End Try
    End Sub
    ''' <summary>
    ''' Turns on DivAlways only when a redirect number is already stored; otherwise it plays wav31a
    ''' and changes nothing. Exceptions are not caught here.
    ''' </summary>
    Public Sub ActivateRedirectToMobile(ByVal nSessionId As Integer, ByVal sCallerId As String)
        Login = New ADODB.Recordset
        SQL = "select * from Login_Table"
        SQL = SQL & " Where Login = " & "'" & Replace(sCallerId, "'", "''") & "'"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not Login.EOF Then
            If Login.Fields("DivAlwaysNb").Value <> Trim("") Then
                Login.Update()
                Login.Fields("DivAlways").Value = True
                Login.Update()
                m_objServerExCOM.PlayWaveStartToSession(wav31, nSessionId, False)
            Else
                m_objServerExCOM.PlayWaveStartToSession(wav31a, nSessionId, False)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Clears DivAlways whether or not a number is stored. A missing login row leaves the caller
    ''' with no wave.
    ''' </summary>
    Public Sub DeactivateRedirectToMobile(ByVal nSessionId As Integer, ByVal sCallerId As String)
        Login = New ADODB.Recordset
        SQL = "select * from Login_Table"
        SQL = SQL & " Where Login = " & "'" & Replace(sCallerId, "'", "''") & "'"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not Login.EOF Then
            Login.Update()
            Login.Fields("DivAlways").Value = False
            Login.Update()
            m_objServerExCOM.PlayWaveStartToSession(wav32, nSessionId, False)
        End If
    End Sub
    ''' <summary>
    ''' Saves the PBX-wide redirect number on the shared server row, so it affects every caller, not
    ''' just sCallerId, who is only named in the system message.
    ''' </summary>
    Public Sub SetRedirectPBX(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDivToNb As String)
        Select Case sDivToNb
            Case ""
                m_objServerExCOM.PlayWaveStartToSession(wavRedirectNbNotSavedID, nSessionId, False)
                Exit Sub
            Case Else

        End Select
        Try
            SipServer = New ADODB.Recordset
            SQL = "select * from SipServer_Table"
            ' Concatenating 1 into the quotes yields the condition val(DNu) = '1'. This selects
            ' the same row as the DNu = 1 queries used elsewhere in this class.
            SQL = SQL & " Where val(DNu) = '" & 1 & "'"
            SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not SipServer.EOF Then
                SipServer.Update()
                SipServer.Fields("RedirectNb").Value = sDivToNb
                SipServer.Update()
                ShowSystemMessages(sCallerId & " Set PBX Redirect Nº -> " & sDivToNb & " - " & FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.LongTime))
                m_objServerExCOM.PlayWaveStartToSession(wavSetExtRedirectPBX_ID, nSessionId, False)
            Else
                m_objServerExCOM.PlayWaveStartToSession(wavRedirectNbNotSavedID, nSessionId, False)
            End If

        Catch ex As Exception
            m = ex.ToString
            m_objServerExCOM.PlayWaveStartToSession(wavRedirectNbNotSavedID, nSessionId, False)
        End Try
    End Sub
    ''' <summary>
    ''' Activation needs a stored RedirectNb. Without one, it plays wav31a, the same wave used when
    ''' no mobile number is stored, and RedirectPBX stays unchanged.
    ''' </summary>
    Public Sub ActivateRedirectPBX(ByVal nSessionId As Integer, ByVal sCallerId As String)
        Try
            SipServer = New ADODB.Recordset
            SQL = "select * from SipServer_Table"
            SQL = SQL & " Where val(DNu) = '" & 1 & "'"
            SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not SipServer.EOF Then
                If SipServer.Fields("RedirectNb").Value <> Trim("") Then
                    SipServer.Update()
                    SipServer.Fields("RedirectPBX").Value = True
                    SipServer.Update()
                    ShowSystemMessages(sCallerId & " Activate redirect PBX " & FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.LongTime))
                    m_objServerExCOM.PlayWaveStartToSession(wavRedirect_PBX_ActivatedID, nSessionId, False)
                Else
                    m_objServerExCOM.PlayWaveStartToSession(wav31a, nSessionId, False)
                End If
            End If

        Catch ex As Exception
            m = ex.ToString
            m_objServerExCOM.PlayWaveStartToSession(wavRedirectNbNotSavedID, nSessionId, False)
        End Try

    End Sub
    ''' <summary>
    ''' Clears RedirectPBX and keeps the stored RedirectNb, so a later activation can reuse it.
    ''' </summary>
    Public Sub DeactivateRedirectPBX(ByVal nSessionId As Integer, ByVal sCallerId As String)
        Try
            SipServer = New ADODB.Recordset
            SQL = "select * from SipServer_Table"
            SQL = SQL & " Where val(DNu) = '" & 1 & "'"
            SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not SipServer.EOF Then
                SipServer.Update()
                SipServer.Fields("RedirectPBX").Value = False
                SipServer.Update()
                ShowSystemMessages(sCallerId & " Deactivate redirect PBX " & FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.LongTime))
                m_objServerExCOM.PlayWaveStartToSession(wavRedirect_PBX_DeactivatedID, nSessionId, False)
            End If
        Catch ex As Exception
            m = ex.ToString
        End Try
    End Sub
End Class
