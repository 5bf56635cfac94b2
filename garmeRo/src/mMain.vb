Imports System.Net

''' <summary>
''' Holds the program's shared state as module fields: ADO connections and recordsets, licence
''' values, timeouts, prompt and music IDs, and the shared scratch strings. It also provides helpers
''' used across the forms, which log to frmStart lists, write text files under LocalPath, format
''' durations, pick the next answering-machine file number, read CPU and memory counters and fetch
''' the public IP. Several helpers write straight to frmStart controls, so they assume that form
''' exists and must run on its UI thread.
''' </summary>
Module mMain
    Public PhoneBookConn As ADODB.Connection
    Public PhoneBook As ADODB.Recordset

    Public LangConn As ADODB.Connection
    Public Language As ADODB.Recordset

    ''' <summary>
    ''' StoredLineName queries through oConn, and ChangeLanguage opens Language through LangConn.
    ''' </summary>
    Public oConn As ADODB.Connection
    Public SipServer As ADODB.Recordset
    Public DialPlan As ADODB.Recordset
    Public ExtLine As ADODB.Recordset
    Public AnswerMachine As ADODB.Recordset
    Public AllDaysOfTheWeek As ADODB.Recordset
    Public RecordAllCalls As ADODB.Recordset
    Public TelModell As ADODB.Recordset
    Public AntiHacking As ADODB.Recordset
    Public BlockedIP As ADODB.Recordset
    Public ForbiddenCountries As ADODB.Recordset
    Public RingGroups As ADODB.Recordset
    Public RingGroupMember As ADODB.Recordset
    Public Queue As ADODB.Recordset
    Public QueueDetail As ADODB.Recordset

    Public AutOperator As ADODB.Recordset
    Public AutOperatorDetail As ADODB.Recordset

    Public Provisioning As ADODB.Recordset
    Public Proxy As ADODB.Recordset
    Public Login As ADODB.Recordset
    Public ConfRoom As ADODB.Recordset

    Public Admin As ADODB.Recordset

    Public bActivated As Boolean = False
    Public bStatusRun As Boolean = False
    Public sOldPubliclIP As String = ""
    Public sNewPublicIP As String = ""
    Public m_ClientCode As String = ""
    Public m_ClientName As String = ""
    ''' <summary>
    ''' m and jn are shared scratch strings for message text and message box answers; any routine
    ''' may overwrite them, so they carry nothing between calls.
    ''' </summary>
    Public m As String = ""
    Public jn As String = ""


    ''' <summary>
    ''' LocalPath is taken from the executable's folder when the module starts, and the file paths
    ''' in these modules are built from it.
    ''' </summary>
    Public LocalPath As String = Application.StartupPath
    ''' <summary>
    ''' This path is fixed when the module starts, so changing LocalPath later does not move the
    ''' phone book path.
    ''' </summary>
    Public PhoneBookDBFileNamePath As String = LocalPath & "\Provisioning\PhoneBook\PhoneBook.pck"

    ''' <summary>
    ''' The counter is kept for the module's lifetime because a processor-time counter reports 0 on
    ''' its first NextValue and needs an earlier sample to compare against.
    ''' </summary>
    Private m_objUsageCPU As New PerformanceCounter("Processor", "% Processor Time", "_Total")


    Public AktProgrammVersion As String = ""
    Public Akt_DLL_Version As String = ""

    Public CancelCreateDB As Boolean = False
    Public AktLang As String = ""
    Public m_garmeRoKey As String = ""
    Public m_ServerKey As String = ""   'Server Key for decryption
    Public m_MaxExtensions As String = ""

    Public PBX_ListenIP As String = ""

    Public sRecordAllCalls As Boolean = False

    Public bRedirectPBX As Boolean = False
    Public sCountryPrefix As String = ""
    Public sRedirectPBXNb As String = ""

    Public nSetRedirectExtToNumberTimeOut As Integer = 0
    Public nRecordMessageTimeOut As Integer = 0
    Public nDTMFTimeOut As Integer = 0
    Public nTransferBlindTimeOut As Integer = 0
    Public nOnDialCallTimeOut As Integer = 0

    Public bStartHTTPServer As Boolean = False


    Public aktKeyFile As String = ""
    Public m_LicenseType As String = ""
    ''' <summary>
    ''' OpenLicenseKeyFile sets this when it finds too many key files or the user cancels the file
    ''' dialog.
    ''' </summary>
    Public m_CancelReadKeyFile As Boolean = False

    Public AktServerVoiceCodec As String = ""
    Public mInternCall As Boolean = False

    Public AktDialToneMusic As String = ""
    Public AktQueueDialToneMusic As String = ""
    Public AktHoldMusic As String = ""
    Public AktForbiddenMusic As String = ""
    Public TransferBlindMusicFile As String = ""
    Public wavTransferBlindMusicID As Integer = 0

    Public wavAktAutOperatorMusicID As Integer = 0
    Public wavAktQueueMusicID As Integer = 0

    Public AktAnswerMachineMusic As String = ""
    Public AktAnswerMachineMusicID As Long = 0

    Public AnswerMachineAktive As Boolean = False
    Public AnswerMachineLeaveMessage As Boolean = False
    Public AktPickUpCallKey As String = ""


    Public UserRegisterRequestNb As Integer = 0
    Public RegisterInterval As Integer = 0
    Public IPBlockedTime As Integer = 0

    Public aktHoldToneID As Integer = 0
    Public aktDialToneID As Integer = 0
    Public aktQueueDialToneID As Integer = 0
    Public wavForbiddenNbID As Integer = 0
    Public wavNoValidToneDetectedID As Integer = 0


    Public wavBeepID As Integer = 0
    Public wavBeepAM_MsgID As Integer = 0       ' Die Activierung der Aufnahme der Nachricht
    Public wavYouHaveID As Integer = 0
    Public wavNewMessagesID As Integer = 0
    Public wavCannot_Delete_MsgID As Integer = 0
    Public wavNo_External_LineID As Integer = 0
    Public wavAnsweMachineActivatedID As Integer = 0
    Public wavAnsweMachineDeactivatedID As Integer = 0
    Public wavNoMoreMessagesID As Integer = 0
    Public wavDeleteMessageID As Integer = 0
    Public wavNoNewMessagesID As Integer = 0
    Public wavMessageID As Integer = 0
    Public wavMessagesID As Integer = 0
    Public wavActivateRingAllPhonesID As Integer = 0
    Public wavDeactivateRingAllPhonesID As Integer = 0
    Public wavSetToAutOperatorID As Integer = 0
    Public wavSetExtRedirectPBX_ID As Integer = 0
    Public wavRedirect_PBX_ActivatedID As Integer = 0
    Public wavRedirect_PBX_DeactivatedID As Integer = 0
    Public wavRedirectNbNotSavedID As Integer = 0
    Public wavRecord_AM_MsgID As Integer = 0
    Public wavMessage_saved As Integer = 0
    Public wavNo_AM_Msg_DetectedID As Integer = 0
    Public wavNo_AM_Days_SavedID As Integer = 0
    Public wavDialedExtNoExisteID As Integer = 0
    Public wavSetExtRedirectNbID As Integer = 0
    Public wavRediect_Ext_To_NumberID As Integer = 0

    Public wavThanks_For_CallingID As Integer = 0

    Public wavForbiddenCountryID As Integer = 0

    Public wav1ID As Integer = 0
    Public wav1nID As Integer = 0
    Public wav2ID As Integer = 0
    Public wav3ID As Integer = 0
    Public wav4ID As Integer = 0
    Public wav5ID As Integer = 0
    Public wav6ID As Integer = 0
    Public wav31 As Integer = 0
    Public wav31a As Integer = 0
    Public wav32 As Integer = 0

    ''' <summary>
    ''' Closes a recordset that is open; one that is Nothing or already closed is left as it is.
    ''' </summary>
    Public Sub CloseRecordset(ByVal rs As ADODB.Recordset)
        If rs IsNot Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then
            rs.Close()
        End If
    End Sub

    ''' <summary>
    ''' The LineName stored for a line, gateway or remote PBX ID, read before an edit is saved;
    ''' sName when no row has that ID.
    ''' </summary>
    Public Function StoredLineName(ByVal nLineID As Integer, ByVal sName As String) As String
        Dim rsLine As New ADODB.Recordset
        Dim cmdLine As New ADODB.Command
        cmdLine.ActiveConnection = oConn
        ' The stored LineID goes through Val before the comparison, and the ID is passed as a
        ' bound parameter instead of being joined into the SQL text.
        cmdLine.CommandText = "select LineName from ExtLine_Table Where Val(LineID) = ?"
        cmdLine.Parameters.Append(cmdLine.CreateParameter("LineID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, CStr(nLineID)))
        rsLine.Open(cmdLine, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rsLine.EOF Then sName = rsLine.Fields("LineName").Value.ToString
        rsLine.Close()
        Return sName
    End Function

    ''' <summary>
    ''' Splits a count of seconds with integer division; 3725 seconds gives 1 hour, (3725 - 3600) \
    ''' 60 = 2 minutes and 5 seconds, returned as "01:02:05" and through the optional ByRef
    ''' arguments. Hours of 100 or more print with all their digits.
    ''' </summary>
    Public Function SecToTime(ByVal Seconds As Long, Optional ByRef rHour As Long = 0, Optional ByRef rMinute As Long = 0, _
    Optional ByRef rSecond As Long = 0) As String
        rHour = Seconds \ 3600
        rMinute = (Seconds - (rHour * 3600)) \ 60
        rSecond = Seconds - ((rHour * 3600) + (rMinute * 60))
        SecToTime = _
        Format(rHour, "00") & ":" & _
        Format(rMinute, "00") & ":" & _
        Format(rSecond, "00")

    End Function
    ''' <summary>
    ''' Returns one more than the largest numeric file name in the AnswerMachine folder and also
    ''' writes it to nNewFileName; files 3.wav and 7.wav give 8, an empty folder gives 1, and a name
    ''' without leading digits counts as 0. The folder must exist, or GetFiles throws.
    ''' </summary>
    Public Function AnswerMachineFileName(ByRef nNewFileName As Integer)
        Dim sInfoFileName As String = ""
        Dim sReturnFileName As String = ""
        Dim AMFilePath As String = LocalPath & "\AnswerMachine\"
        Dim objDirInfo As New System.IO.DirectoryInfo(AMFilePath)
        Dim objFiles() As System.IO.FileInfo = objDirInfo.GetFiles()

        nNewFileName = 1
        For Each objFileInfo As System.IO.FileInfo In objFiles
            sInfoFileName = objFileInfo.Name
            sReturnFileName = System.IO.Path.GetFileNameWithoutExtension(sInfoFileName)
            If Val(sReturnFileName) + 1 > nNewFileName Then nNewFileName = Val(sReturnFileName) + 1
        Next
        Return nNewFileName
    End Function
    ''' <summary>
    ''' Shows the overall CPU percentage, rounded by CInt to a whole number, and the available
    ''' memory in kilobytes on frmStart.
    ''' </summary>
    Public Sub ShowEstatisticas()
        Dim sUsageCPU As String
        Dim sUsagetMEM As String

        sUsageCPU = Convert.ToString(CInt(m_objUsageCPU.NextValue()))
        frmStart.bezUsageCPU.Text = sUsageCPU

        ' A new counter on each call is enough here because available kilobytes is an instant
        ' value, unlike the processor-time rate.
        Dim pcCount As New PerformanceCounter("Memory", "Available KBytes")
        sUsagetMEM = Convert.ToString(pcCount.NextValue())
        pcCount.Dispose()
        frmStart.bezUsageMEM.Text = sUsagetMEM

    End Sub
    ''' <summary>
    ''' Adds the newest message at the top; once the list reaches 3000 entries the bottom item is
    ''' removed, so at most 2999 remain after each call.
    ''' </summary>
    Public Sub ShowSystemMessages(ByVal Message As Object)

        frmStart.lstSystemMessages.Items.Insert(0, Message)
        frmStart.lstSystemMessages.Refresh()

        Dim arr As New ArrayList()
        arr.Add(Message)

        Try
            If frmStart.lstSystemMessages.Items.Count >= 3000 Then
                frmStart.lstSystemMessages.Items.RemoveAt(2999)
            End If
        Catch ex As Exception
            SaveErrorLog("Modul ShowMessages " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Works like ShowSystemMessages, newest first, but removes the bottom item once the count
    ''' reaches 500, so 499 entries remain.
    ''' </summary>
    Public Sub LogStatus(ByVal sStatus As String)
        frmStart.lstLogstatus.Items.Insert(0, sStatus)
        frmStart.lstLogstatus.Refresh()    ' new in version 0.0.0.9
        Try
            If frmStart.lstLogstatus.Items.Count >= 500 Then
                frmStart.lstLogstatus.Items.RemoveAt(499)
            End If
        Catch ex As Exception
            SaveErrorLog("LogStatus " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Overwrites version.txt with the message as ASCII text and creates the file if it is missing.
    ''' </summary>
    Public Sub SaveVersion(ByVal Message As Object)
        Dim path As String = LocalPath & "\version.txt"

        Dim oEncodeing As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim sw As New IO.StreamWriter(path, False, oEncodeing)

        sw.Write(Message.ToString)
        sw.Close()
    End Sub
    ''' <summary>
    ''' Appends each entry as a date and time header line followed by the message. ASCII encoding
    ''' turns characters outside that range into question marks, and the "/" in the date format
    ''' becomes the current culture's date separator.
    ''' </summary>
    Public Sub SaveErrorLog(ByVal Message As Object)
        Dim DateErrorLog As DateTime = DateTime.Now
        Dim DateFormat As String = "dd/MM/yyyy"
        Dim TimeFormat As String = "HH:mm:ss"

        Dim ErrorPath As String = LocalPath & "\ErrorLog.txt"

        Dim oEncoding As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim sw As New IO.StreamWriter(ErrorPath, True, oEncoding)

        sw.Write(DateErrorLog.ToString(DateFormat) & " - " & DateErrorLog.ToString(TimeFormat) & " - " & vbCrLf & Message & vbCrLf)

        sw.Close()

    End Sub
    ''' <summary>
    ''' Rebuilds pbx-sysLog.txt in this order: the log status list, the first three cells of each
    ''' grdLines row, the local path and the system messages, with each list newest first as it
    ''' appears on screen.
    ''' </summary>
    Public Sub SaveLogStatus()
        Dim bSaveStatus As Boolean = False
        Dim i As Integer = 0

        Dim ErrorPath As String = LocalPath & "\pbx-sysLog.txt"

        ' The old file is deleted first because the writer below opens in append mode.
        If System.IO.File.Exists(ErrorPath) Then
            Kill(ErrorPath)
        End If

        Dim oEncoding As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim sw As New IO.StreamWriter(ErrorPath, True, oEncoding)
        Try
            ' ******************************************************************
            '  Save LogStatus
            '  -------------------------------------------------------------------------------------
            Dim objLogStatus As System.Windows.Forms.ListBox.ObjectCollection
            objLogStatus = frmStart.lstLogstatus.Items
            For i = 0 To objLogStatus.Count - 1
                sw.Write(objLogStatus(i) & vbCrLf)
                m = ""
                m = objLogStatus(i)
            Next
            objLogStatus = Nothing


            ' ******************************************************************
            '  Save Line State
            '  -------------------------------------------------------------------------------------
            Dim Line As String = ""
            Dim State As String = ""
            Dim Caller As String = ""
            Dim objGrid As System.Windows.Forms.DataGridView
            objGrid = frmStart.grdLines
            sw.Write(vbCrLf)
            sw.Write("********** Line State **********" & vbCrLf)
            For i = 0 To objGrid.RowCount - 1
                ' Cells 0, 1 and 2 are written as line, state and caller, with single spaces
                ' between them; an empty cell leaves just its separating spaces.
                Line = objGrid.Rows(i).Cells(0).Value
                State = objGrid.Rows(i).Cells(1).Value
                Caller = objGrid.Rows(i).Cells(2).Value
                sw.Write(Line & " " & State & " " & Caller & vbCrLf)
            Next
            objGrid = Nothing

            ' Write Local Path
            ' -------------------------------------------------------------------------------
            sw.Write(vbCrLf)
            sw.Write("garmeRo local Path " & LocalPath & vbCrLf)
            sw.Write("############################################################################################" & vbCrLf)

            '  -------------------------------------------------------------------------------------
            '  Save SystemMessages
            '  -------------------------------------------------------------------------------------
            Dim objSystemMessages As System.Windows.Forms.ListBox.ObjectCollection
            objSystemMessages = frmStart.lstSystemMessages.Items
            sw.Write(vbCrLf)
            sw.Write(vbCrLf)
            For i = 0 To objSystemMessages.Count - 1
                sw.Write(objSystemMessages(i) & vbCrLf)
                m = ""
                m = objSystemMessages(i)
            Next
            objSystemMessages = Nothing
            ' Writes a line of text
            sw.Close()
            bSaveStatus = True


        Catch ex As Exception
            ' Any error while writing closes the file and leads to the failure message; whatever
            ' was written before the error stays in the file.
            sw.Close()
            bSaveStatus = False
        End Try

        If bSaveStatus = True Then
            m = strCaptionTexts(45) '"pbx-sysLog.txt has been successfull created"
            MsgBox(m, MsgBoxStyle.OkOnly, Nothing)

            m = strCaptionTexts(46) '"pbx-sysLog.txt has been successfull created" & vbCrLf & "Do you want to open now"
            ' The integer result of MsgBox is stored in the string jn, and comparing it with vbYes
            ' converts it back.
            jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))
            If jn = vbYes Then
                ' now open File with default Text-Programm
                Process.Start(ErrorPath)
            End If
        Else
            m = "pbx-sysLog.txt cannot be created"
            MsgBox(m, MsgBoxStyle.OkOnly, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Returns the public address as trimmed text, fetched by an HTTP GET to an external service.
    ''' With no network, or when the request fails, the Boolean False is returned, and it converts
    ''' to the string "False".
    ''' </summary>
    Public Function GetExternalIP() As String

        If My.Computer.Network.IsAvailable Then
            Try

                Dim publicIpUri As New Uri("http://publicip.example/getip.php") 'from this site we get our Public IP
                Dim webreq As HttpWebRequest = System.Net.HttpWebRequest.Create(publicIpUri)
                webreq.Method = "GET"
                Dim webrsp As HttpWebResponse = webreq.GetResponse
                Dim reader As New System.IO.StreamReader(webrsp.GetResponseStream)
                Dim myip As String = reader.ReadToEnd
                webrsp.Close()
                ' sOldPubliclIP is updated only when the two module fields already differ; this
                ' function never sets sNewPublicIP.
                If sNewPublicIP <> sOldPubliclIP Then
                    sOldPubliclIP = myip
                End If
                Return myip.Trim 'here we got our Public IP
            Catch ex As Exception

            End Try
        End If
        Return False 'if there is no Internet access returning False
    End Function

    ''' <summary>
    ''' Returns True on every call.
    ''' </summary>
    Public Function CheckLicenseType_OLD() As Boolean
        Return True
    End Function
    Public Sub WriteKeyFile()


    End Sub

End Module
