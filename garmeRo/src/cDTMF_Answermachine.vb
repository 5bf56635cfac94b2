''' <summary>
''' Runs the voicemail dialogs of a call: listening to stored messages one by one with optional
''' deletion, recording a caller's message after a beep, and recording a new greeting. Each step
''' starts a wave. AnswerMachinePlayWaveDone is called with the wave that ended and picks the next
''' step from that wave's ID, so the prompts act as the states of the dialog. Digits arrive through
''' DetectDTMFAnswermachine. The playback position, the file to delete and the loaded record's wave
''' ID are kept in instance fields, which every session this instance serves shares.
''' </summary>
Public Class cDTMF_Answermachine

    Private m_objServerExCOM As cServerExCOM

    Private SQL As String = ""

    ''' <summary>
    ''' Position in the message folder. Both counters are reset to 0 by ListenAnswerMachine and rise
    ''' by one for each record played. nFileCounter is checked against the file count, and
    ''' nFileCounterNb picks the file.
    ''' </summary>
    Private nFileCounter As Integer = 0
    Private nFileCounterNb As Integer = 0
    ''' <summary>
    ''' Message count from the last ListenAnswerMachine call. When a count prompt ends, 1 selects
    ''' the singular follow-up prompt and any other value selects the plural one.
    ''' </summary>
    Private nNewMessageNb As Integer = 0

    ''' <summary>
    ''' Full path of the record played last, which digit 7 deletes.
    ''' </summary>
    Private sAnswerMachineDeleteFilePath As String = ""
    ''' <summary>
    ''' Wave ID of the loaded record. AnswerMachinePlayWaveDone recognises its end by this ID and
    ''' unloads it.
    ''' </summary>
    Private nAnswerMachinRecordID As Integer = 0


    Sub New(ByVal objServerExCOM As cServerExCOM)

        m_objServerExCOM = objServerExCOM

    End Sub

    Public Sub DetectDTMFAnswermachine(ByVal objCallData As cCallData)
        Dim nSessionID As Integer = objCallData.m_nSessionId
        Dim nCallId As Integer = objCallData.m_nCallId
        Dim DigitDTMF As String = objCallData.m_DTMFDigitPressed
        Dim sUserId As String = objCallData.m_sUserId

        Try

            ' Digit 5 stops the recording on the session and points AnswerMachineMusic on the DNu
            ' = 1 row at the greeting file written by the wavBeepAM_MsgID step. It then plays the
            ' saved prompt, whose end closes the call.
            If DigitDTMF = "5" Then ' Start Answermachine Recording
                m_objServerExCOM.RecordWaveStopToSession(nSessionID)
                SipServer = New ADODB.Recordset
                SQL = "select * from SipServer_Table Where DNu = 1"

                SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If SipServer.EOF = False Then

                    SipServer.Update()
                    SipServer("AnswerMachineMusic").Value = LocalPath & "\SystemMsg\AnswerMachine\answermachine.wav"
                    SipServer.Update()

                End If


                m_objServerExCOM.PlayWaveStartToSession(wavMessage_saved, nSessionID, False)


                Exit Sub

            ElseIf DigitDTMF = "7" Then
                ' Digit 7 deletes the record played last. On success nothing is played.
                DeleteAnswerMachineMessage(nSessionID, DigitDTMF)

                Exit Sub

            Else
                ' Any other digit, and any exception above, plays the invalid-tone prompt.
                ' AnswerMachinePlayWaveDone does not act on the end of that prompt, so the call
                ' stays open.
                m_objServerExCOM.PlayWaveStartToSession(wavNoValidToneDetectedID, nSessionID, False)
                Exit Sub
            End If


        Catch ex As Exception
            m_objServerExCOM.PlayWaveStartToSession(wavNoValidToneDetectedID, nSessionID, False)

        End Try
    End Sub

    ''' <summary>
    ''' Announces how many messages are waiting and resets playback to the first file. The first
    ''' message is played from AnswerMachinePlayWaveDone once the count prompt ends; above six
    ''' messages it starts at once. A missing
    ''' folder makes GetFiles raise an exception to the caller.
    ''' </summary>
    Public Sub ListenAnswerMachine(ByVal nSessionId As Integer)

        Dim ctr As Integer = 0

        Dim CoutFiles As Integer = 0

        Dim NewMesage As String = ""

        Dim Path As String

        Dim DeleteMessage As String = ""

        Path = LocalPath & "\AnswerMachine\"

        CoutFiles = 0

        NewMesage = ""

        Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Path)

        ' Restarting the counters makes each listing begin again at files(0) and clears the path
        ' that digit 7 would delete.
        nFileCounter = 0
        nFileCounterNb = 0
        sAnswerMachineDeleteFilePath = ""

        If files.Count > 0 Then
            NewMesage = files(nFileCounterNb).ToString
        End If

        Dim j As Integer = 0

        ctr = files.Count


        ' With no files, the no-messages prompt plays and its end closes the call. Counts 1 to 6
        ' each have their own prompt; above 6 the first message starts without a count prompt.
        If ctr = 0 Then
            m_objServerExCOM.PlayWaveStartToSession(wavNoNewMessagesID, nSessionId, False)
        ElseIf ctr = 1 Then
            ' Stored for AnswerMachinePlayWaveDone, which chooses the singular or plural follow-up
            ' prompt from it. A count of 0 leaves the previous value in place.
            nNewMessageNb = ctr
            If ctr = 1 Then
                m_objServerExCOM.PlayWaveStartToSession(wav1nID, nSessionId, False)

            End If
        Else
            nNewMessageNb = ctr
            If ctr = 2 Then
                m_objServerExCOM.PlayWaveStartToSession(wav2ID, nSessionId, False)
            End If
            If ctr = 3 Then
                m_objServerExCOM.PlayWaveStartToSession(wav3ID, nSessionId, False)
            End If
            If ctr = 4 Then
                m_objServerExCOM.PlayWaveStartToSession(wav4ID, nSessionId, False)
            End If
            If ctr = 5 Then
                m_objServerExCOM.PlayWaveStartToSession(wav5ID, nSessionId, False)
            End If
            If ctr = 6 Then
                m_objServerExCOM.PlayWaveStartToSession(wav6ID, nSessionId, False)
            End If
            If ctr > 6 Then
                ListenAnswerMachineRecords(nSessionId)
            End If
        End If

    End Sub
    Private Sub ListenAnswerMachineRecords(ByVal nSessionId As Integer)
        Dim ctr As Integer = 0

        Dim CoutFiles As Integer = 0

        Dim NewMesage As String = ""

        Dim Path As String

        Dim DeleteMessage As String = ""

        Dim CallData As cCallData

        ' A session the server does not know plays nothing and leaves the counters unchanged.
        CallData = m_objServerExCOM.FindSessionID(nSessionId)

        If CallData Is Nothing Then

        Else
            Dim nCallID As Integer = CallData.m_nCallId
            Dim sCallerId As String = CallData.m_sCallerId

            Path = LocalPath & "\AnswerMachine\"

            DeleteMessage = ""

            CoutFiles = 0

            Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Path)

            System.Windows.Forms.Application.DoEvents()

            ' The second read, made after DoEvents lets pending window messages run, is the one
            ' used. Its count therefore includes files deleted or added up to that moment.
            files = My.Computer.FileSystem.GetFiles(Path)

            ' Example: with 3 files, the records at indexes 0, 1 and 2 play. nFileCounter then
            ' reaches 3, which is above the last index 2, so the counters reset and the no-more
            ' prompt plays; its end closes the call.
            If nFileCounter > (files.Count - 1) Then
                nFileCounter = 0
                nFileCounterNb = 0
                m_objServerExCOM.PlayWaveStartToSession(wavNoMoreMessagesID, nSessionId, False)
            Else

                Dim j As Integer = 0
                ' Every grid row whose first cell holds this call ID is marked as listening, and
                ' one log line is written for each such row.
                For j = 0 To frmStart.grdCalls.RowCount - 1
                    If nCallID = Val(frmStart.grdCalls.Rows(j).Cells(0).Value) Then
                        frmStart.grdCalls.Rows(j).Cells(2).Value = "Listen Answermachine"
                        ShowSystemMessages(sCallerId & " Listen Answermachine " & FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.LongTime))

                    End If

                Next

                NewMesage = files(nFileCounterNb).ToString
                ' Keeping the path lets digit 7 delete exactly the record now playing.
                sAnswerMachineDeleteFilePath = files(nFileCounterNb).ToString
                ' Each record is loaded as a new wave and its ID is stored, so its end can be told
                ' apart from the fixed prompts and unloaded.
                nAnswerMachinRecordID = m_objServerExCOM.PlayWaveLoadFile(NewMesage)

                m_objServerExCOM.PlayWaveStartToSession(nAnswerMachinRecordID, nSessionId, False)
                nFileCounter += 1
                nFileCounterNb += 1
            End If


        End If
    End Sub
    ''' <summary>
    ''' Steps the counters back after a delete so the next listing's index lands on the file that took the
    ''' deleted one's place. A file already gone plays the invalid-tone prompt. A failed delete
    ''' plays the cannot-delete prompt, whose end closes the call.
    ''' </summary>
    Private Sub DeleteAnswerMachineMessage(ByVal nSessionId As Integer, ByVal sDigitDTMF As String)
        Try

            If System.IO.File.Exists(sAnswerMachineDeleteFilePath) Then
                Kill(sAnswerMachineDeleteFilePath)
                ' Example: after the second record plays, both counters are 2. Deleting it sets
                ' them to 1, and the old third file, now at index 1, plays next.
                nFileCounterNb -= 1
                nFileCounter -= 1
            Else
                m_objServerExCOM.PlayWaveStartToSession(wavNoValidToneDetectedID, nSessionId, False)
            End If
        Catch ex As Exception

            ' A failure in the existence check or in Kill ends here.
            m_objServerExCOM.PlayWaveStartToSession(wavCannot_Delete_MsgID, nSessionId, False)

        End Try


    End Sub
    Public Sub PlayAnswerMachineRecordMsg(ByVal nSessionId As Integer)

        m_objServerExCOM.PlayWaveStartToSession(wavRecord_AM_MsgID, nSessionId, False)

    End Sub
    ''' <summary>
    ''' Called with the wave that just ended on a session. Only the first matching branch runs, and
    ''' each branch stops that wave and starts the next step or closes the call.
    ''' </summary>
    Public Sub AnswerMachinePlayWaveDone(ByVal nCallID As Integer, ByVal nSessionId As Integer, ByVal nWaveId As Integer)
        Dim sFileName As String
        Dim answermachinepath As String

        If wavNoNewMessagesID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            m_objServerExCOM.CloseCallSession(nCallID)
        ElseIf wavNoMoreMessagesID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            m_objServerExCOM.CloseCallSession(nCallID)
        ElseIf wav1nID = nWaveId Or wav2ID = nWaveId Or wav3ID = nWaveId Or wav4ID = nWaveId Or wav5ID = nWaveId Or wav6ID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            If nNewMessageNb = 1 Then
                m_objServerExCOM.PlayWaveStartToSession(wavMessageID, nSessionId, False)
                ' Pauses this thread for 2000 ms after starting the message prompt, then plays the
                ' first record. The two branches differ only in the singular or plural prompt.
                System.Threading.Thread.Sleep(2000)
                ListenAnswerMachineRecords(nSessionId)
            Else
                m_objServerExCOM.PlayWaveStartToSession(wavMessagesID, nSessionId, False)
                System.Threading.Thread.Sleep(2000)
                ListenAnswerMachineRecords(nSessionId)
            End If
        ElseIf nAnswerMachinRecordID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            m_objServerExCOM.PlayWaveUnLoadFile(nAnswerMachinRecordID)
            ' When a record ends it is unloaded, the session gets a 3000 ms DTMF timeout, and the
            ' delete prompt plays, which invites digit 7 before the next record.
            m_objServerExCOM.SetDTMFTimeout(nSessionId, 3000)
            m_objServerExCOM.PlayWaveStartToSession(wavDeleteMessageID, nSessionId, False)
        ElseIf wavDeleteMessageID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)

            ' Waits as long as the DTMF timeout set when the record ended, then moves on to the
            ' next record, or to the no-more prompt after the last one.
            System.Threading.Thread.Sleep(3000)
            ListenAnswerMachineRecords(nSessionId)

        ElseIf AktAnswerMachineMusicID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)

            ' After the greeting, AnswerMachineLeaveMessage decides between a beep that leads to
            ' recording and hanging up at once.
            If AnswerMachineLeaveMessage Then
                m_objServerExCOM.PlayWaveStartToSession(wavBeepID, nSessionId, False) 'Beep before Recording Message start
            Else
                m_objServerExCOM.CloseCallSession(nCallID)
            End If
        ElseIf wavBeepID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            Dim i As Integer = 0
            ' AnswerMachineFileName supplies the number of the new file, which is written with
            ' four digits: 7 gives 0007.wav in the folder that listening reads. The recording
            ' length is bounded by nRecordMessageTimeOut.
            i = AnswerMachineFileName(i)
            sFileName = i.ToString("0000")
            m_objServerExCOM.SetRecordTimeOut(nSessionId, nRecordMessageTimeOut)
            m_objServerExCOM.RecordWaveStartToSession(nSessionId, LocalPath & "\AnswerMachine\" & sFileName & ".wav")

        ElseIf wavCannot_Delete_MsgID = nWaveId Then
            m_objServerExCOM.CloseCallSession(nCallID)

        ElseIf wavRecord_AM_MsgID = nWaveId Then
            ' To record a new greeting, the instruction prompt leads to a beep, and the end of the
            ' beep starts the recording.
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            m_objServerExCOM.PlayWaveStartToSession(wavBeepAM_MsgID, nSessionId, False)

        ElseIf wavBeepAM_MsgID = nWaveId Then
            m_objServerExCOM.PlayWaveStopToSession(nSessionId)
            answermachinepath = LocalPath & "\SystemMsg\AnswerMachine\answermachine.wav"
            ' The old greeting is deleted first, so the recording starts a new file at the path
            ' that digit 5 later stores as AnswerMachineMusic.
            If System.IO.File.Exists(answermachinepath) Then
                Kill(answermachinepath)
            End If
            m_objServerExCOM.RecordWaveStartToSession(nSessionId, answermachinepath)
        Else
            ' The saved, no-message and no-days prompts each close the call when they end. Only
            ' the saved prompt stops playback first.
            If wavMessage_saved = nWaveId Then
                m_objServerExCOM.PlayWaveStopToSession(nSessionId)
                m_objServerExCOM.CloseCallSession(nCallID)
            End If

            If wavNo_AM_Msg_DetectedID = nWaveId Then
                m_objServerExCOM.CloseCallSession(nCallID)
            End If

            If wavNo_AM_Days_SavedID = nWaveId Then
                m_objServerExCOM.CloseCallSession(nCallID)
            End If
        End If

    End Sub

End Class
