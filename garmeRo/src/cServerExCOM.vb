' Extends the SIP wrapper with the PBX's call handling. It routes engine events to its helper
' objects: line events go to m_objLine, user registration to m_objUser, queue ticks to
' m_objQueueList, and call, transfer, hold and DTMF events to m_objCallsession. Incoming anonymous
' calls are matched by source IP against ExtLine_Table through ADODB, and the row's LineType
' decides whether the call is treated as a line call or a user call. Adding a user or line first
' registers it with the engine and then with the local list or line registration, stopping at the
' first failure. Wave loading is wrapped with logging and rollback. Per-session timeouts use
' System.Timers timers that fire once and then call back into the call session.
Imports System.Timers

Public Class cServerExCOM
    Inherits cServerCOM
    ''' <summary>
    ''' Shared query text reused by OnIncomingCallAnonymous, which rebuilds it on every call.
    ''' </summary>
    Dim SQL As String = ""
    Private m_nTotalCallCount As Integer = 0
    Private m_nRegisterUserCount As Integer = 0
    ''' <summary>
    ''' Each helper is constructed with this instance as its argument. The event overrides below
    ''' forward to these helpers, so they are the objects that actually track users, lines, queues
    ''' and calls.
    ''' </summary>
    Private m_objUser As New cUser(Me)
    Private m_objLine As New cLine(Me)
    Public m_objQueueList As New cQueueList(Me)
    Public objAutOpList As New cAutOpList(Me)
    Public m_objCallsession As New cCallSession(Me)
    Dim m_objDTMFState As New cDTMFState


    ''' <summary>
    ''' Shared across all instances. Each of the timeout setters below replaces this reference with
    ''' a new timer, so only the most recently started timer can be reached through the field.
    ''' </summary>
    Public Shared aDTMFTimer As New Timers.Timer(1000)


    Public Sub New()


    End Sub

    Public Overrides Sub OnIncomingCallFromLine(ByVal nCallId As Integer, ByVal nLineId As Integer, ByVal sCallFrom As String, ByVal sCallTo As String, _
                                  ByVal sFromURI As String, ByVal sToURI As String, ByVal sFromIP As String, ByVal nFromPort As Integer)
        ' sCallFrom fills both the caller-name and caller-id positions, because a line call
        ' supplies only one caller string.
        m_objCallsession.OnIncomingCall(nCallId, nLineId, sCallFrom, sCallFrom, sCallTo, PEER_TYPE_LINE, "", sFromIP, nFromPort)
    End Sub


    ''' <summary>
    ''' The first parameter receives the engine's call id despite its name. A user call belongs to
    ''' no line, so -1 goes in the line-id position.
    ''' </summary>
    Public Overrides Sub OnIncomingCallFromUser(ByVal nSessionId As Integer, ByVal sCallerName As String, ByVal sCallerId As String, ByVal sCallTo As String, _
                                  ByVal sFromURI As String, ByVal sToURI As String, ByVal sFromIP As String, ByVal nFromPort As Integer)
        m_objCallsession.OnIncomingCall(nSessionId, -1, sCallerName, sCallerId, sCallTo, PEER_TYPE_USER, "", sFromIP, nFromPort)
    End Sub


    Public Overrides Sub OnIncomingCallAnonymous(ByVal nCallId As Integer, ByVal sCallFrom As String, ByVal sCallTo As String, _
            ByVal sFromURI As String, ByVal sToURI As String, ByVal sFromIP As String, ByVal nFromPort As Integer)

        Dim sLineType As String = ""
        Dim nLineIDFrom As Integer = 0
        ExtLine = New ADODB.Recordset
        SQL = "select LineID, DomainRealm, LineType from ExtLine_Table"
        ' The source IP is compared with the DomainRealm column. Single quotes are doubled so that
        ' an IP string containing a quote cannot end the SQL literal early.
        SQL = SQL & " Where DomainRealm = " & "'" & Replace(sFromIP, "'", "''") & "'"

        ExtLine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' With no matching row the call is handed to no one: no call-session entry is created for
        ' it.
        If Not ExtLine.EOF = True Then
            nLineIDFrom = ExtLine.Fields("LineID").Value.ToString
            sLineType = ExtLine.Fields("LineType").Value.ToString
            Select Case sLineType
                Case "ATA"
                    m_objCallsession.OnIncomingCall(nCallId, nLineIDFrom, sCallFrom, sCallFrom, sCallTo, PEER_TYPE_LINE, "", sFromIP, nFromPort)
                Case "x-PBX"
                    m_objCallsession.OnIncomingCall(nCallId, -1, sCallFrom, sCallFrom, sCallTo, PEER_TYPE_USER, "", sFromIP, nFromPort)
                Case Else 'Handle other Formats Here
            End Select
        End If
        ' Runs whether or not a row matched, so the global recordset is never left open.
        ExtLine.Close()
    End Sub

    ''' <summary>
    ''' Clears the user list and the queue list before the engine shuts down. Because this is
    ''' Overloads with the same signature, a call through a cServerCOM-typed reference runs the base
    ''' version and skips both clean-ups.
    ''' </summary>
    Public Overloads Sub UnInitialize()
        DeleteAllUsers()
        m_objQueueList.DeleteAll()
        MyBase.UnInitialize()
    End Sub

    Public Function SendResponse1(ByRef objCallData As cCallData, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String) As Boolean
        ' Uses the id stored in the call data. The empty argument fills the codec-list position.
        SendResponse1 = SendResponse(objCallData.m_nCallId, nStatusCode, sReasonPhrase, "")
    End Function

    Public Overloads Sub AddCallToSession(ByRef objCallData As cCallData, ByVal nSessionId As Integer)
        ' Forwards the stored call id and drops the engine's Boolean result. TransferCallAccept
        ' below does the same.
        AddCallToSession(objCallData.m_nCallId, nSessionId)
    End Sub

    Public Overloads Sub TransferCallAccept(ByRef objCallData As cCallData)
        TransferCallAccept(objCallData.m_nCallId)
    End Sub


    Public Sub CloseCallSession(ByVal nCallID As Integer)
        ' An unknown call id finds nothing and the method does nothing; only a tracked call is
        ' closed through the call session.
        Dim objCallData As cCallData = m_objCallsession.m_objCallList.FindCall(nCallID)
        If objCallData Is Nothing Then
        Else
            m_objCallsession.CloseCall(objCallData)
        End If
    End Sub


    Public Sub PickUpCallFromLine(ByVal nCallID As Integer)
        m_objCallsession.PickUpCallFromLine(nCallID)
    End Sub

    Public Sub PickUpCallFromExtension(ByVal nCallId As Integer)
        m_objCallsession.PickUpCallFromExtension(nCallId)
    End Sub


    Public Function FindSessionID(ByVal nSessionID) As cCallData
        Dim objFind As cCallData

        objFind = m_objCallsession.m_objCallList.FindSessionID(nSessionID)
        Return objFind

    End Function

    Public Sub GetQueueList()
        Dim enumerator As IEnumerator
        Dim dic As IDictionaryEnumerator

        enumerator = m_objQueueList.objQueueList.GetEnumerator()
        dic = enumerator

    End Sub

    ''' <summary>
    ''' Returns a session id, not a wave id: the wave is started looping on a fresh session. Each
    ''' failure undoes the earlier steps in reverse order. For example, if the load gives wave 3 but
    ''' CreateSession returns -1, wave 3 is unloaded and -1 is returned.
    ''' </summary>
    Public Function LoadSystemWaveFile(ByVal sFileName As String) As Integer
        Dim nPlayWaveID As Integer = MyBase.PlayWaveLoadFile(sFileName)
        If nPlayWaveID = -1 Then
            LogStatus("Loading [ " & sFileName & " ] wave file fail.")
            Return -1
        End If

        Dim nSessionId As Integer = CreateSession()
        If nSessionId = -1 Then
            LogStatus("")
            LogStatus("Loading [ " & sFileName & " ] wave file fail.")
            MyBase.PlayWaveUnLoadFile(nPlayWaveID)
            Return -1
        End If

        ' If playback cannot start, the session is closed before the wave is unloaded, so no
        ' session is left open without a wave to play.
        If Not PlayWaveStartToSession(nPlayWaveID, nSessionId, True) Then
            LogStatus("Loading [ " & sFileName & " ] wave file fail.")
            CloseSession(nSessionId)
            MyBase.PlayWaveUnLoadFile(nPlayWaveID)
            Return -1
        End If

        LogStatus("Loading [ " & sFileName & " wave file done... " & nSessionId)
        Return nSessionId
    End Function


    ''' <summary>
    ''' Has the same signature as the base method, so it hides it for cServerExCOM references. It
    ''' adds a log line for failure and for success, and passes through the id or -1.
    ''' </summary>
    Public Overloads Function PlayWaveLoadFile(ByVal sFileName As String) As Integer
        Dim nPlayWaveID As Integer = MyBase.PlayWaveLoadFile(sFileName)
        If nPlayWaveID = -1 Then
            LogStatus("Loading [ " & sFileName & " ] wave file fail.")
            Return -1
        Else
            LogStatus("Loading [ " & sFileName & " wave file done... " & nPlayWaveID)
            Return nPlayWaveID
        End If
    End Function


    Public Overloads Sub PlayWaveUnLoadFile(ByVal nPlayWaveId As Integer)
        MyBase.PlayWaveUnLoadFile(nPlayWaveId)
    End Sub


    Public Overrides Sub OnPlayWaveToSessionDone(ByVal nPlayWaveId As Integer, ByVal nSessionId As Integer)
        m_objCallsession.OnPlayWaveToSessionDone(nSessionId, nPlayWaveId)
    End Sub


    Public Overloads Function AddLine(ByVal nLineID As Integer, ByVal sLineName As String, ByVal sDisplayName As String, ByVal sUserName As String, _
                            ByVal sAuthUser As String, ByVal sAuthPwd As String, ByVal sDomainRealm As String, ByVal sProxySIP As String, ByVal sCodecList As String) As Boolean

        ' The line is first added to the engine through the base string-id overload and then
        ' registered. Note the changed argument order: the display name moves from third to fifth
        ' place, and the outbound proxy is left empty.
        AddLine = False

        If Not AddLine(CStr(nLineID), sUserName, sAuthUser, sAuthPwd, sDisplayName, sDomainRealm, sProxySIP, "", sCodecList) Then
            Return False
        End If

        'Line Register
        If Not RegisterLine(nLineID) Then
            ' A failed registration returns False but leaves the line added above in the engine.
            ShowSystemMessages("Can't register " & nLineID & " " & sLineName)
            Return False
        End If

        Return True
    End Function

    Public Function AddGateway(ByVal nGatewayID As Integer, ByVal sGatewayName As String, ByVal sDisplayName As String, ByVal sUserName As String, _
                        ByVal sAuthUser As String, ByVal sAuthPwd As String, ByVal sGatewayIP As String, ByVal sProxySIP As String, ByVal sCodecList As String) As Boolean

        ' Same as AddLine without the registration step. The gateway IP takes the domain-realm
        ' position, the column OnIncomingCallAnonymous matches against the source IP.
        If Not AddLine(CStr(nGatewayID), sUserName, sAuthUser, sAuthPwd, sDisplayName, sGatewayIP, sProxySIP, "", sCodecList) Then
            Return False
        End If

        Return True
    End Function

    Public Overrides Sub OnLineRegisterSuccess(ByVal nLineId As Integer)
        m_objLine.OnLineRegisterSuccess(nLineId)
    End Sub


    Public Overrides Sub OnLineRegisterFailed(ByVal nLineID As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String)
        m_objLine.OnLineRegisterFailed(nLineID, nStatusCode, sReasonPhrase)
    End Sub

    Public Overrides Sub OnLineUnRegisterSuccess(ByVal sLineName As String)
        m_objLine.OnLineUnRegisterSuccess(sLineName)
    End Sub


    Public Overloads Function UnRegisterLine(ByVal nLineID As Integer) As Boolean
        Return MyBase.UnRegisterLine(nLineID)
    End Function


    Public Overloads Sub RemoveLine(ByVal nLineID As Integer)
        MyBase.RemoveLine(nLineID)
    End Sub


    Public Overloads Function AddUser(ByVal sLogin As String, ByVal sPassword As String, ByVal sCodecList As String,
                            ByVal bBlocked As Boolean, ByVal nToPeerType As Integer, ByVal sAlias As String) As Boolean
        ' The engine is updated first and the local list second. If the list add fails, the engine
        ' keeps the user even though False is returned.
        If Not AddUser(sLogin, sPassword, sCodecList) Then
            LogStatus("Can't add User")
            Return False
        End If

        If Not m_objUser.AddUser(sLogin, sPassword, sCodecList, bBlocked, nToPeerType, sAlias) Then
            LogStatus("Can't add User to List")
            Return False
        End If

        Return True
    End Function


    Public Overloads Sub RemoveUser(ByVal sLogin As String)
        ' Removes in the reverse order of AddUser, first from the local list and then from the
        ' engine.
        m_objUser.RemoveUser(sLogin)
        MyBase.RemoveUser(sLogin)
    End Sub

    Public Overrides Sub OnRegisterUser(ByVal sUserLogin As String, ByVal sDomain As String, ByVal nRegId As Integer)
        m_objUser.OnRegisterUser(sUserLogin, sDomain, nRegId)
    End Sub


    Public Overrides Sub OnRegisterUserSuccess(ByVal sUserLogin As String)
        m_objUser.OnRegisterUserSuccess(sUserLogin)
    End Sub


    Public Sub GetUserAll(ByRef pLoginList As Collections.ArrayList)
        m_objUser.GetUserAll(pLoginList)
    End Sub


    Public Overridable Sub GetRegisterUser(ByRef sRegUserList As List(Of String))
        m_objUser.GetRegisterUser(sRegUserList)
    End Sub


    Public Overridable Function IsRegistered(ByVal sLogin As String) As Boolean
        Return m_objUser.IsRegistered(sLogin)
    End Function

    Public Overridable Sub DeleteAllUsers()
        m_objUser.DeleteAllUsers()
    End Sub


    Public Overrides Sub OnVaxTeleTick(ByVal nTickId As Integer)
        ' Only the queue tick is handled; ticks with any other id are ignored here.
        If nTickId = TICK_ID_QUEUE Then
            m_objQueueList.ProcessQueueTick()
        End If

    End Sub


    Public Overrides Sub OnProvisionalResponse(ByVal nCallId As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String)
        m_objCallsession.OnProvisionalResponse(nCallId, nStatusCode, sReasonPhrase)
    End Sub


    Public Overrides Sub OnDialCallConnected(ByVal nCallId As Integer)
        m_objCallsession.OnDialCallConnected(nCallId)
    End Sub


    Public Overrides Sub OnAcceptIncomingCallConnected(ByVal nCallId As Integer)
        m_objCallsession.OnAcceptIncomingCallConnected(nCallId)
    End Sub


    Public Overrides Sub OnDisconnectCall(ByVal nCallId As Integer)
        m_objCallsession.OnDisconnectCall(nCallId)
    End Sub


    Public Overrides Sub OnIncomingCallCancel(ByVal nCallId As Integer)
        ' A cancelled incoming call gets the same clean-up as a disconnected one.
        m_objCallsession.OnDisconnectCall(nCallId)
    End Sub


    Public Overrides Sub OnDialCallTimeOut(ByVal nCallId As Integer)
        ' The engine's dial timeout is treated by the call session as an accept timeout.
        m_objCallsession.OnAcceptCallTimeOut(nCallId)
    End Sub

    Public Overrides Sub OnHoldCall(ByVal nCallId As Integer)
        m_objCallsession.OnHoldCall(nCallId)
    End Sub


    Public Overrides Sub OffHoldCall(ByVal nCallId As Integer)
        m_objCallsession.OffHoldCall(nCallId)
    End Sub


    Public Overrides Sub OnTransferCallBlind(ByVal nCallId As Integer, ByVal sTransferee As String, ByVal sTransferTo As String, _
                                ByVal sTransferToURI As String)
        m_objCallsession.OnTransferCallBlind(nCallId, sTransferee, sTransferTo, sTransferToURI)
    End Sub


    Public Overrides Sub OnTransferCallAttend(ByVal nCallId As Integer, ByVal nTransferToCallId As Integer)
        m_objCallsession.OnTransferCallAttend(nCallId, nTransferToCallId)
    End Sub

    ''' <summary>
    ''' Mid is 1-based, hence nDigit + 1. For example, digit 12 reads position 13 of the string,
    ''' which is "A", and digit 0 reads position 1, which is "0".
    ''' </summary>
    Public Overrides Sub OnDigitDetectDTMF(ByVal nSessionId As Integer, ByVal nCallId As Integer, ByVal nDigit As Integer)
        ' The engine numbers the keys 0 to 15 (10 is "*", 11 is "#"); the call session compares the key's character.
        m_objCallsession.OnDigitDetectDTMF(nSessionId, nCallId, Mid("0123456789*#ABCD", nDigit + 1, 1))
    End Sub
    '=========================== Auto Operator ============================
    Public Function CreateAutOperatorLogin(ByVal nFromSessionId As Integer, ByVal sCallerId As String, ByVal sDigitDTMF As String) As Boolean
        ' Delegates to the call session and returns its result unchanged.
        CreateAutOperatorLogin = m_objCallsession.CreateAutOperatorLogin(nFromSessionId, sCallerId, sDigitDTMF)
    End Function


    ''' <summary>
    ''' The session must have a tracked call; if FindSessionID finds none, the assignment below
    ''' dereferences Nothing and throws.
    ''' </summary>
    Public Sub SetDTMFTimeout(ByVal nSessionId As Integer, ByVal nTimeOut As Integer)
        ' Clears the call's collected digits so the timeout counts only input after this point.
        FindSessionID(nSessionId).m_DTMFDigitBuffer = ""
        ' The 1000 passed to the constructor is overwritten by the next line, so the timer fires
        ' after nTimeOut milliseconds.
        aDTMFTimer = New Timers.Timer(1000)

        aDTMFTimer.Interval = nTimeOut
        aDTMFTimer.Enabled = True
        ' The lambda captures nSessionId, so each timer reports the session it was started for
        ' even after the shared field has moved on to a newer timer.
        AddHandler aDTMFTimer.Elapsed, Sub(s As Object, ev As ElapsedEventArgs) OnRedirectExtTimedEvent(s, nSessionId)
    End Sub

    Public Sub OnRedirectExtTimedEvent(ByVal source As Object, ByVal nSessionId As Integer)
        ' System.Timers timers repeat by default. Disabling the sender on its first Elapsed makes
        ' each timeout fire once. The handler runs on a thread-pool thread, not the engine's event
        ' thread.
        CType(source, Timers.Timer).Enabled = False
        m_objCallsession.SetDetectingDTMF(nSessionId)
    End Sub

    ''' <summary>
    ''' Works like SetDTMFTimeout but does not clear the digit buffer; when it fires, the session's
    ''' call is closed.
    ''' </summary>
    Public Sub SetRecordTimeOut(ByVal nSessionId As Integer, ByVal nTimeOut As Integer)
        aDTMFTimer = New Timers.Timer(1000)

        aDTMFTimer.Interval = nTimeOut
        aDTMFTimer.Enabled = True
        AddHandler aDTMFTimer.Elapsed, Sub(s As Object, ev As ElapsedEventArgs) GetRecordTimedEvent(s, nSessionId)
    End Sub


    Public Sub GetRecordTimedEvent(ByVal source As Object, ByVal nSessionId As Integer)
        CType(source, Timers.Timer).Enabled = False
        Dim objFind As cCallData
        objFind = FindSessionID(nSessionId)

        ' The call may already be gone by the time the timer fires, so it is closed only if it is
        ' still tracked.
        If Not objFind Is Nothing Then
            m_objCallsession.CloseCall(objFind)
        End If

    End Sub


    ''' <summary>
    ''' When it fires, the thank-you wave is played looping on the session, provided a call for that
    ''' session is still tracked.
    ''' </summary>
    Public Sub SetRedirectExtTimeOut(ByVal nSessionId As Integer, ByVal nTimeOut As Integer)
        aDTMFTimer = New Timers.Timer(1000)

        aDTMFTimer.Interval = nTimeOut
        aDTMFTimer.Enabled = True
        AddHandler aDTMFTimer.Elapsed, Sub(s As Object, ev As ElapsedEventArgs) GetRedirectExtTimedEvent(s, nSessionId)
    End Sub

    Public Sub GetRedirectExtTimedEvent(ByVal source As Object, ByVal nSessionId As Integer)
        CType(source, Timers.Timer).Enabled = False
        Dim objFind As cCallData
        objFind = FindSessionID(nSessionId)

        If Not objFind Is Nothing Then
            PlayWaveStartToSession(wavThanks_For_CallingID, objFind.m_nSessionId, True)
        End If

    End Sub

    ''' <summary>
    ''' These three checks delegate to the shared DTMF state object and return its results
    ''' unchanged.
    ''' </summary>
    Public Function CheckAnswermachineState() As Boolean
        Return m_objDTMFState.CheckAnswermachineState()
    End Function

    Public Function CheckRedirectExtensionState(ByVal sCallerId As String) As Boolean
        Return m_objDTMFState.CheckRedirectExtensionState(sCallerId)
    End Function

    Public Function CheckRedirectPBXState()
        Return m_objDTMFState.CheckRedirectPBXState()
    End Function

End Class
