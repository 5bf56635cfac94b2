' Keeps the call state of a SIP PBX and reacts to server events: incoming calls, provisional
' responses, answers, timeouts, hangups, hold, transfers, DTMF digits and finished wave playback.
' Each handler looks up a cCallData record in m_objCallList by call or session id and drives
' m_objServerExCOM to dial, accept, join sessions, play waves or close calls. The two legs of a
' conversation point at each other through m_objBindCallData, while ring group, autoperator and
' queue legs find their caller by a shared m_nMainSessionID and group id. A session id of -1 means
' no media session; CloseCall tears down the session, server call, list entry and frmStart grid
' row.
Option Strict Off
Option Explicit On
Public Class cCallSession

    ''' <summary>
    ''' Shared query text; each database lookup below overwrites it completely before opening its
    ''' recordset, so no query carries text over from an earlier one.
    ''' </summary>
    Dim SQL As String = ""

    ''' <summary>
    ''' Set once by the constructor and handed to the details and DTMF helpers too, so every part
    ''' acts on the same server object.
    ''' </summary>
    Dim m_objServerExCOM As cServerExCOM 'pointer to the ServerExCOM class

    ''' <summary>
    ''' OnIncomingCall passes its target variables (peer name, peer type, orbit id) to this object
    ''' and branches on their values afterwards.
    ''' </summary>
    Dim m_objRouteCallSIP As New cCallSessionRoute 'pointer to the route calls class

    Dim m_objCallSessionDetails As cCallSessionDetails = Nothing 'pointer to the class with the informations for each session

    ''' <summary>
    ''' Holds one cCallData per call id; several methods enumerate its inner hashtable
    ''' m_objCallList.m_objCallList directly and convert each key with CInt to get the call id back.
    ''' </summary>
    Public m_objCallList As cCallList 'pointer to the class with the informations of each calls

    Dim m_objDTMF As cDTMF = Nothing 'pointer to the class with the DTMF events and actions
    Dim m_objDTMF_Answermachine As cDTMF_Answermachine = Nothing 'pointer to the class with the Answermachine DTMF events and actions

    ''' <summary>
    ''' Keyed by session id; PlayWaveStopToCall removes a session's entry when that call's wave type
    ''' is PLAY_WAVE_TO_SESSION_DIALING.
    ''' </summary>
    Public m_objPlayWaveList As New Hashtable 'List to save the SessionID from the Sessions which play 100 times a wav

    ''' <summary>
    ''' The call list and both DTMF helpers must exist before any event arrives, because the
    ''' handlers use them without checking for Nothing.
    ''' </summary>
    Public Sub New(ByVal objServerExCOM As cServerExCOM)
        m_objServerExCOM = objServerExCOM 'take the pointer from the ServerExCOM class

        m_objCallList = New cCallList 'creates the object

        m_objCallSessionDetails = New cCallSessionDetails(objServerExCOM) 'creates the object

        m_objDTMF = New cDTMF(objServerExCOM) 'creates the object
        m_objDTMF_Answermachine = New cDTMF_Answermachine(objServerExCOM) 'creates the object
    End Sub

    ''' <summary>
    ''' Entry point for every new call. A dialled number starting with "*" is a feature code; any
    ''' other call must pass the login and country checks, is shown in the grid, then routed by its
    ''' source peer type to a target type, and the target type picks the dialling method. nSessionId
    ''' doubles as the call id of the incoming leg, because every branch stores it with
    ''' AddCall(nSessionId).
    ''' </summary>
    Public Sub OnIncomingCall(ByVal nSessionId As Integer, ByVal nLineId As Integer, ByVal sCallerName As String, ByVal sCallerId As String, ByVal sDialNo As String, ByVal nFromPeerType As Integer, ByVal sFromPeerName As String, ByVal sFromIP As String, ByVal nFromPort As String)
        Dim blnForbidden As Boolean = False
        Dim nRetCode As Integer
        Dim sToPeerName As String = ""
        Dim nToPeerType As Integer = 0
        Dim sToOrbitID As String = ""
        Dim blnFound As Boolean = False
        Dim blnAutOperatorFile As Boolean = False
        Dim sDTMFDigitPressed As String = ""
        Dim nFoundLineId As Integer = -1
        Dim nSessionIdFoundLineId As Integer
        Dim objCallData As cCallData
        Dim newcall() As String

        ' Only the first character is tested, so "*10" and "*125551234" both go to
        ' Check_PBX_Functions and never reach the forbidden checks or routing.
        If Microsoft.VisualBasic.Left(sDialNo, 1) = "*" Then
            Check_PBX_Functions(nSessionId, sCallerName, sCallerId, sDialNo) 'check if is a pbx function, if NOT return 0

        Else

            ' True means the call may go on; False means the check has already answered the call
            ' and started a message (or its accept failed), so routing must stop here.
            blnForbidden = CheckForbiddenCalls(nSessionId, sCallerName, sCallerId, sDialNo, nFromPeerType, sFromPeerName, sFromIP, nFromPort) 'check if calls forbidden
            If blnForbidden = False Then Exit Sub

            ' With fewer than four characters, CheckCountryPrefix would start its prefix countdown
            ' with too few digits after "00"; shorter numbers skip that check.
            If sDialNo.Length >= 4 Then
                blnForbidden = CheckCountryPrefix(nSessionId, sCallerId, sDialNo)
                If blnForbidden = False Then Exit Sub
            End If

            ' Columns are session id, caller name, dialled number, state and time. Because the
            ' incoming leg is stored under the same number, CloseCall and the connect handlers
            ' find this row by call id in column 0.
            frmStart.grdCalls.Rows.Add(New Object() {nSessionId, sCallerName, sDialNo, "Calling", FormatDateTime(Now, DateFormat.LongTime)})
            frmStart.grdCalls.Refresh()
            newcall = New String() {"Incoming Call ", sCallerId, " -> ", sDialNo, "      trying      ", FormatDateTime(Now, DateFormat.LongTime)}
            Call ShowSystemMessages(String.Concat(newcall))
            ' A call from a user gets its target from the routing object; a call from a line first
            ' goes through the PBX redirect and the answer machine before normal line routing.
            If nFromPeerType = PEER_TYPE_USER Then
                m_objRouteCallSIP.OnCallFromUser(sFromPeerName, sDialNo, sToPeerName, nToPeerType, sToOrbitID)
                m = m
            ElseIf nFromPeerType = PEER_TYPE_LINE Then
                mInternCall = False

                ' While the redirect flag is on, every call arriving on a line is sent to
                ' sRedirectPBXNb over a line, skipping the answer machine and normal routing.
                If bRedirectPBX = True Then
                    sDialNo = sRedirectPBXNb 'garmeRo address

                    m_objRouteCallSIP.OnRedirectPBX(sFromPeerName, sDialNo, sToPeerName, nToPeerType, sToOrbitID)
                    ' FindLineID turns the orbit id returned by routing into the numeric line id
                    ' that DialCallToLine expects.
                    nLineId = m_objCallSessionDetails.FindLineID(sToOrbitID) 'the ID from the External line or the PBX
                    Call CallToLine(nSessionId, nLineId, sCallerId, sToPeerName)
                    Call m_objServerExCOM.EnableDialTone(nSessionId, aktDialToneID) 'enable dialtone - begin by the next session state
                    ' Leaving here keeps the target-type dispatch below from dialling the call a
                    ' second time.
                    Exit Sub

                End If
                ' Answer machine path: the caller gets its own record and session, is bound to
                ' itself so handlers that follow m_objBindCallData land on this same record, is
                ' accepted, and then hears the answer machine music; if the accept fails, nothing
                ' is played.
                If m_objCallSessionDetails.ChecIfkAnswerMachineNeeded() = True Then
                    objCallData = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
                    objCallData.m_sCodec = "32104"
                    objCallData.m_sUserId = sCallerId
                    objCallData.m_sCallerId = sCallerId
                    objCallData.m_nCallType = PEER_TYPE_USER
                    Call CreateSession(objCallData) 'create a new session for the incoming call
                    objCallData.m_objBindCallData = objCallData 'bind the incoming call with the outgoing
                    Call m_objServerExCOM.AddCallToSession(objCallData.m_nCallId, objCallData.m_nSessionId)

                    nRetCode = m_objServerExCOM.GetCallSession(nSessionId) 'get the callsession
                    If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
                        Exit Sub
                    End If


                    Call m_objServerExCOM.PlayWaveStartToSession(CInt(AktAnswerMachineMusicID), objCallData.m_nSessionId, False) 'Answer MachineMusic(100) - play the wav 100 times
                    Exit Sub
                End If
                ' OnCallFromLine fills the target type, orbit id, autoperator flag and peer name
                ' from the line id, which the dispatch below then reads.
                Call m_objRouteCallSIP.OnCallFromLine(nLineId, nToPeerType, sToOrbitID, blnAutOperatorFile, sToPeerName) 'get the IP from the peer
            End If

            ' User, line-user, line and remote PBX targets fall through to EnableDialTone at the
            ' end; ring group, autoperator, queue and reject targets return at once, and only the
            ' ring group path enables dial tone itself.
            If nToPeerType = PEER_TYPE_USER Then
                Call CallToLocalExtension(nSessionId, sCallerId, sToPeerName)

            ElseIf nToPeerType = PEER_TYPE_LINE_USER Then
                ' Calls from a line to a local extension, ring group, autoperator or queue get a
                ' "0" in front of the caller id, so "5551234" becomes "05551234"; user and line
                ' targets keep the caller id unchanged.
                sCallerId = "0" & sCallerId
                Call CallFromLineToLocalExtension(nSessionId, sCallerId, sToPeerName)

            ElseIf nToPeerType = PEER_TYPE_LINE Then
                nLineId = m_objCallSessionDetails.FindLineID(sToOrbitID) 'the ID from the External line or the PBX

                Call CallToLine(nSessionId, nLineId, sCallerId, sToPeerName)

            ElseIf nToPeerType = PEER_TYPE_RING_GROUP Then
                sCallerId = "0" & sCallerId
                blnForbidden = CreateCallToAllRegLogin(nSessionId, sCallerId, sToPeerName, sToOrbitID)
                Exit Sub

            ElseIf nToPeerType = PEER_TYPE_AUTOPERATOR Then
                sCallerId = "0" & sCallerId
                Call CallToAutOperator(nSessionId, sCallerId, sToPeerName, sToOrbitID)
                Exit Sub

            ElseIf nToPeerType = PEER_TYPE_QUEUE Then
                sCallerId = "0" & sCallerId
                Call SetCallToQueue(nSessionId, sCallerId, sToOrbitID)
                Exit Sub

            ElseIf nToPeerType = PEER_TYPE_REJECT_CALL Then
                ' The line rejects its calls: the call is closed unanswered.
                Call CloseCall(m_objCallList.AddCall(nSessionId))
                Exit Sub

            ElseIf nToPeerType = PEER_TYPE_REMOTE_PBX Then
                Call CallToRemotePBX(nSessionId, sCallerId, sToPeerName, sToOrbitID)

            End If
            Call m_objServerExCOM.EnableDialTone(nSessionId, aktDialToneID) 'enable dialtone - begin by the next session state
        End If
    End Sub

    ''' <summary>
    ''' Answers a feature code call itself: it stores the call, gives it a session bound to itself,
    ''' starts DTMF detection, accepts it and shows it in the grid before looking at the code. A
    ''' code that matches no Case is still accepted and then left alone.
    ''' </summary>
    Private Sub Check_PBX_Functions(ByVal nSessionId As Integer, ByVal sCallerName As String, ByVal sCallerId As String, ByVal sDialNo As String)

        Dim objCallData As cCallData
        Dim nRetCode As Integer
        Dim sDigits As String = "", sFunction As String = ""
        Dim n As Boolean
        Dim newColumn() As String

        ' The record is created before the accept so that DTMF detection has a session to listen
        ' on; if the accept fails, no code is carried out.
        objCallData = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallData.m_sCodec = "32104"
        objCallData.m_sUserId = sCallerId
        objCallData.m_sCallerId = sCallerId
        objCallData.m_nCallType = PEER_TYPE_USER
        Call CreateSession(objCallData) 'create a new session for the incoming call
        objCallData.m_objBindCallData = objCallData 'bind the incoming call with the outgoing

        Call m_objServerExCOM.DetectDTMF(0, objCallData.m_nSessionId, True) 'starts dtmf detection - 0 - RFC2833

        If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
            Exit Sub
        End If


        frmStart.grdCalls.Rows.Add(New Object() {nSessionId, sCallerName, sDialNo, "Calling", FormatDateTime(Now, DateFormat.LongTime)})
        frmStart.grdCalls.Refresh()


        ' Only *12 to *15 and *22 carry trailing digits. For example "*125551234" becomes code "*12"
        ' with sFunction "5551234". For every other code sFunction stays empty and the whole
        ' string must match a Case; "*101" falls to Case Else.
        If sDialNo.Length > 3 Then
            n = sDialNo.Substring(0, 3) = "*12" Or sDialNo.Substring(0, 3) = "*13" Or sDialNo.Substring(0, 3) = "*14" Or sDialNo.Substring(0, 3) = "*15" Or sDialNo.Substring(0, 3) = "*22"
            If n Then
                sFunction = sDialNo.Substring(3)
                sDialNo = sDialNo.Substring(0, 3)
            End If

        End If


        ' Matching is exact: "*1" and "*10" are separate codes. "*12" with no trailing digits is
        ' only three characters long, so it is not split and still matches Case "*12" with an
        ' empty sFunction, while "*13" alone passes an empty number on.
        Select Case sDialNo

            Case "*1"
                m_objDTMF_Answermachine.ListenAnswerMachine(objCallData.m_nSessionId)

            Case "*10"

                ' *10, *12 and *14 are toggles: the current state is read from the server and the
                ' opposite action is taken. *12 is checked per caller, *14 for the whole PBX.
                If m_objServerExCOM.CheckAnswermachineState Then
                    m_objDTMF.DeactivateAnswerMachine(objCallData.m_nSessionId) 'deactivate the answer machine (if nescessary)
                Else
                    m_objDTMF.ActivateAnswerMachine(objCallData.m_nSessionId) 'activates the answer machine
                End If

            Case "*11"
                m_objDTMF_Answermachine.PlayAnswerMachineRecordMsg(objCallData.m_nSessionId)

            Case "*12"
                If m_objServerExCOM.CheckRedirectExtensionState(sCallerId) = False Then
                    m_objDTMF.ActivateRedirectToMobile(objCallData.m_nSessionId, sCallerId) 'activates the redirect to the mobile

                Else
                    m_objDTMF.DeactivateRedirectToMobile(objCallData.m_nSessionId, sCallerId) 'deactivate the redirect to the mobile

                End If

            Case "*13"
                m_objDTMF.SetNbToRedirectExtension(objCallData.m_nSessionId, sCallerId, sFunction) 'set phonenumber to redirect the extension

            Case "*14"

                If m_objServerExCOM.CheckRedirectPBXState() = False Then
                    m_objDTMF.ActivateRedirectPBX(objCallData.m_nSessionId, sCallerId) 'activates the redirect to the mobile

                Else
                    m_objDTMF.DeactivateRedirectPBX(objCallData.m_nSessionId, sCallerId) 'deactivate the redirect to the mobile
                End If

            Case "*15"
                m_objDTMF.SetRedirectPBX(objCallData.m_nSessionId, sCallerId, sFunction) 'set phonenumber to redirect the extension

            Case "*21"
                ' *21 passes the call id of the record created above, while *22 and *25 pass the
                ' incoming session id; each looks its value up with FindCall, and both numbers
                ' name the same record.
                Call PickUpCallFromLine(objCallData.m_nCallId) 'Picks up a call from another line to Extension without display

            Case "*22"
                Call PickUpCallFromLineWithDisplay(nSessionId) 'Picks up a call from another line to to Extension with display

            Case "*25"
                Call TestPickUp(nSessionId)

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Connects a caller to a local extension in two steps: this method registers the incoming leg,
    ''' dials the extension and binds the two legs; audio is joined later, when OnDialCallConnected
    ''' sees the answered leg's PEER_TYPE_USER type and accepts the bound caller.
    ''' </summary>
    Public Sub CallToLocalExtension(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDialToNo As String)
        Dim nToCallId As Integer
        Dim objCallDataFrom As cCallData
        Dim objCallDataTo As cCallData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "32104"
        objCallDataFrom.m_sUserId = sCallerId
        ' The caller's own session id is its main session id; the dialled leg gets the same value
        ' below, which is how later scans tie the legs together.
        objCallDataFrom.m_nMainSessionID = nSessionId
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nCallType = PEER_TYPE_USER
        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call

        ' DialCallToUser returns the new call id, or -1 when the dial cannot be made; on -1 the
        ' caller leg is closed and nothing else is kept.
        nToCallId = m_objServerExCOM.DialCallToUser(sCallerId, sDialToNo, "32104", nOnDialCallTimeOut)
        If nToCallId = -1 Then
            Call CloseCall(objCallDataFrom)
            Call ShowSystemMessages("DialCallToUser not found")
            Exit Sub
        End If
        Call ShowSystemMessages("CallerID " & nSessionId & " - Called " & nToCallId)

        objCallDataTo = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallDataTo.m_sUserId = sDialToNo
        objCallDataTo.m_sCallerId = sDialToNo
        objCallDataTo.m_nMainSessionID = nSessionId
        objCallDataTo.m_nCallType = PEER_TYPE_USER
        Call BindTwoCall(objCallDataFrom, objCallDataTo)
    End Sub

    ''' <summary>
    ''' Same two-step pattern as CallToLocalExtension, for a caller arriving on an external line.
    ''' Both legs are typed PEER_TYPE_LINE_USER, and only the caller leg is marked "Inbound".
    ''' </summary>
    Private Sub CallFromLineToLocalExtension(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDialToNo As String)
        Dim nToCallId As Integer
        Dim objCallDataFrom As cCallData
        Dim objCallDataTo As cCallData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "32104"
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nMainSessionID = nSessionId
        objCallDataFrom.m_nCallType = PEER_TYPE_LINE_USER
        ' "Inbound" is the marker that OnProvisionalResponse, the ring group, autoperator and
        ' queue connect branches and the pickup methods search for to find the waiting caller.
        objCallDataFrom.m_sCallWay = "Inbound"

        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call

        nToCallId = m_objServerExCOM.DialCallToUser(sCallerId, sDialToNo, "32104", nOnDialCallTimeOut)
        If nToCallId = -1 Then
            Call CloseCall(objCallDataFrom)
            Call ShowSystemMessages("DialCallToUser - PEER_TYPE_USER  not found")
            Exit Sub
        End If


        objCallDataTo = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallDataTo.m_sUserId = sDialToNo
        objCallDataTo.m_sCallerId = sDialToNo
        objCallDataTo.m_nMainSessionID = nSessionId
        objCallDataTo.m_nCallType = PEER_TYPE_LINE_USER
        Call BindTwoCall(objCallDataFrom, objCallDataTo)
    End Sub

    ''' <summary>
    ''' Dials out through an external line. When the dial fails, the caller is not dropped but
    ''' answered with the "no external line" wave; only a failed accept closes it.
    ''' </summary>
    Private Sub CallToLine(ByVal nSessionId As Integer, ByVal nLineId As Integer, ByVal sCallerId As String, ByVal sDialToNo As String)
        Dim nToCallId As Integer
        Dim objCallDataFrom As cCallData
        Dim objCallDataTo As cCallData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "32104"
        objCallDataFrom.m_sUserId = sCallerId
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nCallType = PEER_TYPE_LINE
        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call

        ' This passes the fixed value 40 where the user dials pass nOnDialCallTimeOut.
        nToCallId = m_objServerExCOM.DialCallToLine(nLineId, sDialToNo, "32104", 40)
        If nToCallId = -1 Then

            ' Binding the caller to itself lets handlers that follow m_objBindCallData reach this
            ' record while the wave plays.
            objCallDataFrom.m_objBindCallData = objCallDataFrom 'bind the incoming call with the outgoing
            Call m_objServerExCOM.AddCallToSession(objCallDataFrom.m_nCallId, objCallDataFrom.m_nSessionId)

            If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
                Call CloseCall(objCallDataFrom)
                Exit Sub
            End If

            Call ShowSystemMessages("External Line " & nLineId & " not available")

            Call m_objServerExCOM.PlayWaveStartToSession(wavNo_External_LineID, objCallDataFrom.m_nSessionId, False) 'the DialCallToLine not found wav

            Exit Sub
        End If

        objCallDataTo = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallDataTo.m_sUserId = sDialToNo
        objCallDataTo.m_sCallerId = sDialToNo
        objCallDataTo.m_nCallType = PEER_TYPE_LINE
        Call BindTwoCall(objCallDataFrom, objCallDataTo)
    End Sub

    ''' <summary>
    ''' Answers the caller with the autoperator greeting and waits for digits. No leg is dialled
    ''' yet; CreateAutOperatorLogin dials the extensions once a digit arrives.
    ''' </summary>
    Private Sub CallToAutOperator(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDialToNo As String, ByVal sAutOpName As String)
        Dim objCallDataFrom As cCallData
        Dim objAutOpData As cAutOpData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "32104"
        objCallDataFrom.m_sUserId = sCallerId
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nCallType = PEER_TYPE_AUTOPERATOR
        objCallDataFrom.m_nMainSessionID = nSessionId
        ' The group id equals nSessionId, the main session id that CreateAutOperatorLogin copies
        ' onto each dialled leg, so CloseAutOperatorGroupCall(group) reaches those legs; the
        ' caller is spared there once it has been marked connected.
        objCallDataFrom.m_nAutOperatorGroupID = nSessionId

        objCallDataFrom.m_sCallWay = "Inbound"

        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call
        ' Both detection methods are switched on so menu digits arrive whichever way the phone
        ' sends them; OnDigitDetectDTMF hands each digit of an autoperator call to
        ' m_objDTMF.DetectingDTMF.
        Call m_objServerExCOM.DetectDTMF(0, objCallDataFrom.m_nSessionId, True) 'starts dtmf detection - 0 - RFC2833
        Call m_objServerExCOM.DetectDTMF(2, objCallDataFrom.m_nSessionId, True) 'starts dtmf detection - 2 - SIPINFO

        Call m_objServerExCOM.AddCallToSession(objCallDataFrom.m_nCallId, objCallDataFrom.m_nSessionId)

        If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
            Exit Sub
        End If

        ' The orbit id from routing arrives as sAutOpName and selects the autoperator whose
        ' greeting wave is played.
        objAutOpData = m_objServerExCOM.objAutOpList.FindAutOp(sAutOpName)
        Call m_objServerExCOM.PlayWaveStartToSession(objAutOpData.m_nAutOpPlayWaveID, objCallDataFrom.m_nSessionId, True) 'the main wav

    End Sub

    ''' <summary>
    ''' Puts the caller into a queue: it gets its own session, and the new session id becomes its
    ''' queue group id; an unknown queue name closes the call, otherwise the queue list takes over
    ''' the caller.
    ''' </summary>
    Private Sub SetCallToQueue(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sQueueName As String)
        Dim objCallDataFrom As cCallData
        Dim nQueueGroupId As Integer
        Dim objQueueData As cQueueData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "32104"
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nCallType = PEER_TYPE_QUEUE
        objCallDataFrom.m_nQueueDialTonID = aktQueueDialToneID
        objCallDataFrom.m_nMainSessionID = nSessionId
        objCallDataFrom.m_sCallWay = "Inbound"

        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call
        nQueueGroupId = objCallDataFrom.m_nSessionId
        objCallDataFrom.m_nQueueGroupID = nQueueGroupId

        objQueueData = m_objServerExCOM.m_objQueueList.FindQueue(sQueueName) 'find the queue
        If objQueueData Is Nothing Then
            Call CloseCall(objCallDataFrom)
            Exit Sub
        End If

        objCallDataFrom.m_nCallType = PEER_TYPE_QUEUE
        Call m_objServerExCOM.m_objQueueList.OnIncomingCallQueueType(objCallDataFrom, objQueueData.m_unQueueId) 'handle the queue call

    End Sub

    ''' <summary>
    ''' Dials one agent for a queued caller and returns the new agent leg, or Nothing after closing
    ''' the caller when the dial fails. The returned record is neither bound nor given a main
    ''' session id here; OnDialCallConnected's queue branch matches the agent to the caller through
    ''' m_nMainSessionID.
    ''' </summary>
    Public Function DialCallToQueueUser(ByRef objFromCallData As cCallData, ByVal sToUserId As String) As cCallData
        Dim nToCallId As Integer
        Dim objCallData As cCallData

        nToCallId = m_objServerExCOM.DialCallToUser(objFromCallData.m_sCallerId, sToUserId, "324", nOnDialCallTimeOut) 'creates the incoming call client -> subscriber
        If nToCallId = -1 Then
            Call CloseCall(objFromCallData)
            Return Nothing
        End If

        objCallData = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallData.m_sUserId = sToUserId 'DialTo user
        objCallData.m_sCallerId = sToUserId 'DialTo user
        objCallData.m_nCallType = PEER_TYPE_QUEUE

        Return objCallData

    End Function

    ''' <summary>
    ''' Routing's peer name arrives here as sDialToNo and its orbit id as sToPeerName. For caller
    ''' 200 and dialled 300 the URIs are "sip:200@" followed by PBX_ListenIP, and "sip:300@"
    ''' followed by the peer name, which is also the third DialCallToURI argument.
    ''' </summary>
    Private Sub CallToRemotePBX(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDialToNo As String, ByVal sToPeerName As String)
        Dim nToCallId As Integer
        Dim objCallDataFrom As cCallData
        Dim objCallDataTo As cCallData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "324"
        objCallDataFrom.m_sUserId = sCallerId
        objCallDataFrom.m_nMainSessionID = nSessionId
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nCallType = PEER_TYPE_USER
        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call

        Dim sFromURI As String = "sip:" & sCallerId & "@" & PBX_ListenIP
        Dim sToURI As String = "sip:" & sDialToNo & "@" & sToPeerName

        nToCallId = m_objServerExCOM.DialCallToURI(sFromURI, sToURI, sToPeerName, "", "", "324", nOnDialCallTimeOut)
        If nToCallId = -1 Then
            Call CloseCall(objCallDataFrom)
            Call ShowSystemMessages("DialCallToURI - PEER_TYPE_USER  not found")
            Exit Sub
        End If


        objCallDataTo = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallDataTo.m_sUserId = sDialToNo
        objCallDataTo.m_sCallerId = sDialToNo
        objCallDataTo.m_nMainSessionID = nSessionId
        ' The remote leg is typed PEER_TYPE_LINE_USER while the caller stays PEER_TYPE_USER, so
        ' OnDialCallConnected's line-user branch accepts and joins them.
        objCallDataTo.m_nCallType = PEER_TYPE_LINE_USER
        Call BindTwoCall(objCallDataFrom, objCallDataTo)
    End Sub

    ''' <summary>
    ''' Called with the autoperator caller's id and the pressed digit. It dials the DigitUser of
    ''' every AutOperatorDetail_Table row with that digit, so one digit can ring several extensions.
    ''' Returns False when no row matches or a dial fails (the caller is closed on a failed dial),
    ''' and True once every row is dialled.
    ''' </summary>
    Public Function CreateAutOperatorLogin(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDigitDTMF As String) As Boolean
        Dim enums As IDictionaryEnumerator
        Dim objCallData As cCallData
        Dim sDialToUserID As String
        Dim nToCallId As Integer
        Dim objCallDataFrom As cCallData
        Dim clsidRecordset As Guid

        ' The caller is stored under its session id, so FindCall(nSessionId) returns the
        ' autoperator caller record.
        objCallData = m_objCallList.FindCall(nSessionId) 'find the call
        If objCallData Is Nothing Then Return False

        sDialToUserID = ""
        clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")

        AutOperator = New ADODB.Recordset

        SQL = "select * from AutOperatorDetail_Table"
        ' Single quotes in the digit string are doubled so the value stays one SQL string literal.
        SQL = SQL & " Where Digit = '" & Replace(sDigitDTMF, "'", "''") & "'"

        AutOperator.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Not (AutOperator.EOF = True) Then

            Do
                sDialToUserID = AutOperator.Fields("DigitUser").Value.ToString

                nToCallId = m_objServerExCOM.DialCallToUser(sCallerId, sDialToUserID, "32104", nOnDialCallTimeOut) 'creates the incoming call client -> subscriber
                If nToCallId = -1 Then
                    Call CloseCall(objCallData)
                    Call ShowSystemMessages("DialCallToUser not found")
                    Return False
                End If

                objCallDataFrom = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
                ' Every dialled leg carries the caller's main session id as both main session and
                ' autoperator group id; the first leg to answer is bound to the caller in
                ' OnDialCallConnected, and the others are closed through that group id.
                objCallDataFrom.m_nMainSessionID = objCallData.m_nMainSessionID
                objCallDataFrom.m_nAutOperatorGroupID = objCallData.m_nMainSessionID
                objCallDataFrom.m_nCallType = PEER_TYPE_AUTOPERATOR
                objCallDataFrom.m_sUserId = sDialToUserID

                AutOperator.MoveNext()
            Loop Until AutOperator.EOF = True
        Else
            Return False
        End If

        enums = m_objCallList.m_objCallList.GetEnumerator

        enums = m_objCallList.m_objCallList.GetEnumerator

        Return True

    End Function

    ''' <summary>
    ''' Rings every registered extension of a ring group in Extension order and returns True. A
    ''' group with rows but no registered member still returns True with no leg dialled; an empty
    ''' group returns False without dialling.
    ''' </summary>
    Public Function CreateCallToAllRegLogin(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDialToNo As String, ByVal sRingGroup As String) As Boolean
        Dim nToCallId As Integer
        Dim nDialTctCallId As Integer
        Dim objCallDataFrom As cCallData

        objCallDataFrom = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallDataFrom.m_sCodec = "32104"
        objCallDataFrom.m_sUserId = sCallerId
        objCallDataFrom.m_sCallerId = sCallerId
        objCallDataFrom.m_nCallType = PEER_TYPE_RING_GROUP
        objCallDataFrom.m_nMainSessionID = nSessionId
        objCallDataFrom.m_sCallWay = "Inbound"

        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call
        ' The caller's new session id serves as the ring group id for the caller and every dialled
        ' leg, so CloseRingGroupCall(nToCallId) later finds them all.
        nToCallId = objCallDataFrom.m_nSessionId

        Call ShowSystemMessages("RingGroup Call -> " & objCallDataFrom.m_sCallerId)
        Dim sDialToUserID As String = ""
        Dim objCallData As cCallData
        Dim clsidRecordset As New Guid("00000535-0000-0010-8000-00AA006D2EA4")

        RingGroups = New ADODB.Recordset

        SQL = "select Extension, RingGroupName"
        SQL &= " FROM RingGroups_Table"
        ' Single quotes in the group name are doubled so the value stays one SQL string literal.
        SQL = SQL & " Where RingGroupName = '" & Replace(sRingGroup, "'", "''") & "'"
        SQL &= " Order by Extension"
        RingGroups.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        If Not (RingGroups.EOF = True) Then


            Do
                sDialToUserID = RingGroups.Fields("Extension").Value.ToString
                ' Unregistered members are skipped quietly; only registered ones can make the
                ' whole group fail.
                If m_objServerExCOM.IsRegistered(sDialToUserID) Then
                    nDialTctCallId = m_objServerExCOM.DialCallToUser(sCallerId, sDialToUserID, "32104", nOnDialCallTimeOut) 'creates the incoming call client -> subscriber
                    ' The first failed dial closes the members dialled before it and the incoming
                    ' call, and returns False.
                    If nDialTctCallId = -1 Then
                        Call CloseRingGroupCall(nToCallId)
                        Call CloseCall(objCallDataFrom)
                        Call ShowSystemMessages("DialCallToUser not found")
                        Return False
                    End If

                    Call ShowSystemMessages("Call -> " & objCallDataFrom.m_sCallerId & "  -  " & sDialToUserID)

                    objCallData = m_objCallList.AddCall(nDialTctCallId) 'add a new call entry into the list
                    objCallData.m_sUserId = sDialToUserID
                    objCallData.m_nCallType = PEER_TYPE_RING_GROUP
                    ' The caller gets its ring group id only after the first successful dial, so
                    ' before that CloseRingGroupCall cannot match the caller record.
                    objCallDataFrom.m_nRingGroupID = nToCallId
                    objCallData.m_nRingGroupID = nToCallId
                    objCallData.m_nMainSessionID = objCallDataFrom.m_nMainSessionID
                End If
                RingGroups.MoveNext()

            Loop Until RingGroups.EOF = True
            ' Dial tone is enabled on the caller once every member has been dialled.
            Call m_objServerExCOM.EnableDialTone(nSessionId, aktDialToneID) 'enable dialtone - begin by the next session state
        Else
            Return False

        End If

        Return True

    End Function
    ''' <summary>
    ''' Reached by "*25" with the session id. It takes the feature call's caller id, waits one
    ''' second, closes that call, then dials the same extension back from the fixed number in
    ''' sDialToUserID, gives the new leg a session and accepts it. The sleep blocks the calling
    ''' thread for the whole second.
    ''' </summary>
    Public Sub TestPickUp(ByVal nCallId As Integer)
        Dim nToCallId As Integer
        Dim sDialToUserID As String = "555000123"
        Dim sDialToMainUserID As String = ""
        Dim nMainToCallId As Integer = 0
        Dim nFromCallID As Integer = nCallId
        Dim blnPickupFound As Boolean = False
        Dim objCallData As cCallData = Nothing
        Dim objCallDataFrom As cCallData

        objCallDataFrom = m_objCallList.FindCall(nCallId)
        If objCallDataFrom Is Nothing Then Exit Sub

        sDialToMainUserID = objCallDataFrom.m_sCallerId

        Threading.Thread.Sleep(1000) 'wait a sec 1000

        Call CloseCall(objCallDataFrom)

        nToCallId = m_objServerExCOM.DialCallToUser(sDialToUserID, sDialToMainUserID, "324", nOnDialCallTimeOut) 'creates the incoming call client -> subscriber
        If nToCallId = -1 Then
            m = m
        End If

        objCallDataFrom = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallDataFrom.m_sCallerId = sDialToMainUserID
        objCallDataFrom.m_sUserId = sDialToMainUserID

        Call CreateSession(objCallDataFrom) 'create a new session for the incoming call
        Call m_objServerExCOM.AddCallToSession(objCallDataFrom.m_nCallId, objCallDataFrom.m_nSessionId)

        objCallDataFrom = m_objCallList.FindCall(nToCallId)

        If m_objServerExCOM.AcceptCall(objCallDataFrom.m_nCallId, "324") = False Then
            Call CloseCall(objCallDataFrom)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Clears up after a pickup from a line. It acts only when the passed call is "Inbound", and it
    ''' closes just the first leftover it meets: a line-user or queue leg with no call way and no
    ''' session, or the unanswered legs of a ring group. The parameter has no type, so its members
    ''' are resolved at run time.
    ''' </summary>
    Private Sub ClosePickupCallsFromLine(ByVal objCallData)
        Dim callent As DictionaryEntry
        Dim sKey As String = ""
        Dim enums As IDictionaryEnumerator


        If objCallData.m_sCallWay = "Inbound" Then

            enums = m_objCallList.m_objCallList.GetEnumerator
            'Loop through the hashtable 
            Do While enums.MoveNext

                callent = CType(enums.Current, DictionaryEntry)
                sKey = CType(callent.Key, String)


                ' The key was turned into a string above and is converted back by FindCall's
                ' parameter under Option Strict Off.
                objCallData = m_objCallList.FindCall(sKey)
                Select Case objCallData.m_nCallType
                    Case PEER_TYPE_LINE_USER
                        If (objCallData.m_sCallWay = "") And (objCallData.m_nSessionId = -1) Then
                            Call CloseCall(objCallData)
                            Exit Do
                        End If

                    Case PEER_TYPE_RING_GROUP
                        Call CloseRingGroupCall(objCallData.m_nRingGroupID)
                        Exit Do
                    Case PEER_TYPE_QUEUE
                        If (objCallData.m_sCallWay = "") And (objCallData.m_nSessionId = -1) Then
                            Call CloseCall(objCallData)
                            Exit Do
                        End If

                End Select
            Loop

        End If
    End Sub


    ''' <summary>
    ''' Handles "*22". The feature call is closed after a one-second wait, then the first "Inbound"
    ''' call in hashtable order (not arrival order) is chosen, and the picking extension is dialled
    ''' from that caller's id, so its phone shows the waiting number. The new leg is bound to the
    ''' waiting caller; OnDialCallConnected's pickup branch accepts and joins them.
    ''' </summary>
    Public Sub PickUpCallFromLineWithDisplay(ByVal nCallId As Integer)
        Dim callent As DictionaryEntry
        Dim enums As IDictionaryEnumerator
        Dim objCallData As cCallData
        Dim objBindCallData As cCallData

        Dim sDialToUserID As String = ""
        Dim sDialToMainUserID As String = ""

        Dim nMainToCallId As Integer = 0
        Dim nFromCallID As Integer = nCallId
        Dim blnPickupFound As Boolean = False
        Dim objMainCallData As cCallData = Nothing

        objBindCallData = m_objCallList.FindCall(nCallId)
        If objBindCallData Is Nothing Then Exit Sub

        sDialToMainUserID = objBindCallData.m_sCallerId
        Threading.Thread.Sleep(1000) 'wait a sec
        Call CloseCall(objBindCallData)

        nMainToCallId = 0

        enums = m_objCallList.m_objCallList.GetEnumerator
        'Loop through the hashtable 
        Do While enums.MoveNext

            callent = CType(enums.Current, DictionaryEntry)
            nMainToCallId = CInt(callent.Key)

            objMainCallData = m_objCallList.FindCall(nMainToCallId)

            If objMainCallData.m_sCallWay = "Inbound" Then
                sDialToUserID = objMainCallData.m_sCallerId

                'do the new call 
                Dim nToCallId As Integer
                nToCallId = m_objServerExCOM.DialCallToUser(sDialToUserID, sDialToMainUserID, "324", nOnDialCallTimeOut) 'creates the incoming call client -> subscriber
                If nToCallId = -1 Then
                    m = m
                End If

                objBindCallData = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
                objBindCallData.m_sCallerId = sDialToMainUserID
                objBindCallData.m_sUserId = sDialToMainUserID
                objBindCallData.m_nCallType = PEER_TYPE_PICKUP_FROM_LINE

                BindTwoCall(objBindCallData, objMainCallData)

                ' Marked connected before it is answered, so no group closer that tests
                ' m_bConnected can close this leg.
                objBindCallData.m_bConnected = True
                blnPickupFound = True
                ' Leaving the loop right after AddCall keeps the enumerator from moving on after
                ' the list changed.
                Exit Do
            End If


        Loop

        ' With no waiting inbound call, nothing is dialled and only a close of the original id is
        ' attempted.
        If blnPickupFound = False Then
            objBindCallData = m_objCallList.FindCall(nFromCallID)

            If objBindCallData Is Nothing Then Exit Sub

            Call CloseCall(objBindCallData)

        Else
            If objBindCallData Is Nothing Then Exit Sub

        End If
    End Sub
    ''' <summary>
    ''' Handles "*21" without dialling: the first "Inbound" call in hashtable order is bound
    ''' straight to the feature call, accepted with its own codec and joined into a new shared
    ''' session. Afterwards the first leftover leg is closed by the same rules as
    ''' ClosePickupCallsFromLine.
    ''' </summary>
    Public Sub PickUpCallFromLine(ByVal nCallId As Integer)
        Dim callent As DictionaryEntry
        Dim enums As IDictionaryEnumerator
        Dim objCallData As cCallData
        Dim objBindCallData As cCallData
        Dim nMainToCallId As Integer = 0
        Dim nFromCallID As Integer = nCallId
        Dim blnPickupFound As Boolean = False
        Dim objMainCallData As cCallData = Nothing

        Dim objIncomingCallData As cCallData

        objCallData = m_objCallList.FindCall(nCallId)
        If objCallData Is Nothing Then Exit Sub

        nMainToCallId = 0

        enums = m_objCallList.m_objCallList.GetEnumerator
        'Loop through the hashtable 
        Do While enums.MoveNext

            callent = CType(enums.Current, DictionaryEntry)
            nMainToCallId = CInt(callent.Key)

            objBindCallData = m_objCallList.FindCall(nMainToCallId)

            If objBindCallData.m_sCallWay = "Inbound" Then

                BindTwoCall(objBindCallData, objCallData)

                ' On a failed accept the pickup message is written and the method stops, so no
                ' audio is joined and no leftovers are closed.
                If m_objServerExCOM.AcceptCall(objBindCallData.m_nCallId, objBindCallData.m_sCodec) = False Then
                    Call ShowSystemMessages("Pickup Call " & objBindCallData.m_sCallerId & " -> " & objCallData.m_sCallerId)
                    Exit Sub
                End If
                ' The accept must come before joining, because StartVoiceStream only moves both
                ' calls into one new session.
                StartVoiceStream(objBindCallData, objCallData)

                objBindCallData.m_bConnected = True
                blnPickupFound = True
                Exit Do
            End If


        Loop

        If blnPickupFound = False Then
            objBindCallData = m_objCallList.FindCall(nFromCallID)

            If objBindCallData Is Nothing Then Exit Sub

            Call CloseCall(objBindCallData)

        Else
            'close calls in queue
            If objBindCallData Is Nothing Then Exit Sub

            If objBindCallData.m_sCallWay = "Inbound" Then

                enums = m_objCallList.m_objCallList.GetEnumerator
                'Loop through the hashtable 
                Do While enums.MoveNext

                    callent = CType(enums.Current, DictionaryEntry)
                    nMainToCallId = CInt(callent.Key)

                    objBindCallData = m_objCallList.FindCall(nMainToCallId)
                    Select Case objBindCallData.m_nCallType
                        Case PEER_TYPE_LINE_USER
                            If (objBindCallData.m_sCallWay = "") And (objBindCallData.m_nSessionId = -1) Then
                                Call CloseCall(objBindCallData)
                                Exit Do
                            End If

                        Case PEER_TYPE_RING_GROUP

                            Call CloseRingGroupCall(objBindCallData.m_nRingGroupID)
                            Exit Do

                        Case PEER_TYPE_QUEUE
                            If (objBindCallData.m_sCallWay = "") And (objBindCallData.m_nSessionId = -1) Then
                                Call CloseCall(objBindCallData)
                                Exit Do
                            End If

                    End Select
                Loop

            End If

        End If
    End Sub


    ''' <summary>
    ''' Connects the caller nCallId to another record that has a session. The first match wins:
    ''' either a record not yet connected or an "Inbound" one, tested in that order per record,
    ''' skipping the caller itself. The cleanup scan below runs even when no record was picked.
    ''' </summary>
    Public Sub PickUpCallFromExtension(ByVal nCallId As Integer)
        Dim callent As DictionaryEntry
        Dim enums As IDictionaryEnumerator
        Dim objCallData As cCallData
        Dim objBindCallData As cCallData = Nothing
        Dim nMainToCallId As Integer = 0

        objCallData = m_objCallList.FindCall(nCallId)
        If objCallData Is Nothing Then Exit Sub

        nMainToCallId = 0

        enums = m_objCallList.m_objCallList.GetEnumerator
        'Loop through the hashtable 
        Do While enums.MoveNext

            callent = CType(enums.Current, DictionaryEntry)
            nMainToCallId = CInt(callent.Key)

            objBindCallData = m_objCallList.FindCall(nMainToCallId)
            ' The not-connected test comes first, so a record with a session that is not "Inbound"
            ' can be picked before any inbound call that appears later in the hashtable.
            If ((objCallData.m_nCallId <> objBindCallData.m_nCallId) And (objBindCallData.m_nSessionId <> -1)) And (objBindCallData.m_bConnected = False) Then
                BindTwoCall(objBindCallData, objCallData)
                Threading.Thread.Sleep(1000) 'wait a sec

                If m_objServerExCOM.AcceptCall(objBindCallData.m_nCallId, objBindCallData.m_sCodec) = False Then
                End If
                StartVoiceStream(objBindCallData, objCallData)

                objBindCallData.m_bConnected = True


                Exit Do
            End If

            If ((objCallData.m_nCallId <> objBindCallData.m_nCallId) And (objBindCallData.m_nSessionId <> -1)) And (objBindCallData.m_sCallWay = "Inbound") Then
                BindTwoCall(objBindCallData, objCallData)

                Threading.Thread.Sleep(1000) 'wait a sec

                If m_objServerExCOM.AcceptCall(objBindCallData.m_nCallId, objBindCallData.m_sCodec) = False Then
                End If
                StartVoiceStream(objBindCallData, objCallData)

                objBindCallData.m_bConnected = True

                Exit Do
            End If


        Loop

        'close calls in queue

        enums = m_objCallList.m_objCallList.GetEnumerator
        'Loop through the hashtable - close all calls without sessionid
        Do While enums.MoveNext

            callent = CType(enums.Current, DictionaryEntry)
            nMainToCallId = CInt(callent.Key)

            objBindCallData = m_objCallList.FindCall(nMainToCallId)
            Select Case objBindCallData.m_nCallType
                Case PEER_TYPE_USER
                    If (objBindCallData.m_sCallWay = "") And (objBindCallData.m_nSessionId = -1) Then
                        Call CloseCall(objBindCallData)
                        Exit Do
                    End If

                Case PEER_TYPE_RING_GROUP
                    If objBindCallData.m_bConnected = False Then
                        Call CloseRingGroupCall(objBindCallData.m_nRingGroupID)
                        Exit Do
                    End If

                Case PEER_TYPE_AUTOPERATOR
                    If objBindCallData.m_bConnected = False Then
                        Call CloseRingGroupCall(objBindCallData.m_nRingGroupID)
                        Exit Do
                    End If
                Case PEER_TYPE_QUEUE
                    If (objBindCallData.m_DTMFDigitPressed = "") And (objBindCallData.m_sCallWay = "") Then
                        Call CloseCall(objBindCallData)
                        Exit Do
                    End If
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Any old session is closed first (which also stops its wave), so the call never stays in a
    ''' previous session; the new session id is written back into the record passed ByRef.
    ''' </summary>
    Public Sub CreateSession(ByRef objCallData As cCallData)
        Call CloseSession(objCallData)

        objCallData.m_nSessionId = m_objServerExCOM.CreateSession() 'create the session
        Call m_objServerExCOM.AddCallToSession(objCallData.m_nCallId, objCallData.m_nSessionId) 'adds the call to the session
    End Sub

    ''' <summary>
    ''' Links both ways. Older bindings are overwritten without clearing the former partners, which
    ''' keep pointing at these records.
    ''' </summary>
    Public Sub BindTwoCall(ByRef objCallDataA As cCallData, ByRef objCallDataB As cCallData)
        objCallDataA.m_objBindCallData = objCallDataB
        objCallDataB.m_objBindCallData = objCallDataA
    End Sub

    ''' <summary>
    ''' Forwards a status code such as 180 Ringing from a dialled leg to the caller waiting for it.
    ''' A leg with no partner and no matching inbound call sends the response on itself.
    ''' </summary>
    Public Sub OnProvisionalResponse(ByVal nCallId As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String)
        Dim callent As DictionaryEntry
        Dim enums As IDictionaryEnumerator
        Dim nMainToCallId As Integer = 0
        Dim objCallData As cCallData
        Dim objCallDataBind As cCallData

        objCallData = m_objCallList.FindCall(nCallId)
        If objCallData Is Nothing Then Exit Sub

        ' An unbound call borrows the inbound call of its own main session, bound one way only,
        ' so the provisional response reaches that caller.
        If objCallData.m_objBindCallData Is Nothing Then
            objCallDataBind = New cCallData
            nMainToCallId = 0

            enums = m_objCallList.m_objCallList.GetEnumerator
            'Loop through the hashtable 
            Do While enums.MoveNext

                callent = CType(enums.Current, DictionaryEntry)
                nMainToCallId = CInt(callent.Key)

                objCallDataBind = m_objCallList.FindCall(nMainToCallId)

                If (objCallDataBind.m_sCallWay = "Inbound") And (objCallDataBind.m_nMainSessionID = objCallData.m_nMainSessionID) Then
                    objCallData.m_objBindCallData = objCallDataBind

                    Exit Do
                End If

            Loop

        End If

        ' After the search, a ring group leg that was unbound now answers through the caller, so
        ' the caller hears ringing as soon as any member rings.
        If objCallData.m_objBindCallData Is Nothing Then
            m_objServerExCOM.SendResponse1(objCallData, nStatusCode, sReasonPhrase) 'send the statuscode response
        Else
            m_objServerExCOM.SendResponse1(objCallData.m_objBindCallData, nStatusCode, sReasonPhrase) 'send the statuscode response

        End If


    End Sub

    ''' <summary>
    ''' Writes each record's caller id and main session, followed by its partner's, to the message
    ''' window and the status log. Every listed call must be bound, because the partner's fields are
    ''' read without a Nothing check.
    ''' </summary>
    Private Sub ShowCallList(ByVal nCallId As Integer)
        Dim nToCallId As Integer = 0
        Dim objCallData As cCallData
        Dim sFromName As String = ""
        Dim sToName As String = ""

        Dim aryCallList As New ArrayList
        Dim enums As IDictionaryEnumerator


        enums = m_objCallList.m_objCallList.GetEnumerator
        'Loop through the hashtable 
        Do While enums.MoveNext

            ' Values are copied into an ArrayList first, so the loop works on a snapshot and not
            ' on the live hashtable.
            aryCallList.Add(enums.Value)
        Loop

        For nToCallId = 0 To aryCallList.Count - 1
            objCallData = CType(aryCallList(nToCallId), cCallData)
            sFromName = objCallData.m_sCallerId
            sToName = objCallData.m_objBindCallData.m_sCallerId
            ShowSystemMessages(sFromName & " " & objCallData.m_nMainSessionID & " - " & sToName & " - " & objCallData.m_objBindCallData.m_nMainSessionID)
            LogStatus(sFromName & " " & objCallData.m_nMainSessionID & " - " & sToName & " - " & objCallData.m_objBindCallData.m_nMainSessionID)
        Next

        enums = m_objCallList.m_objCallList.GetEnumerator
    End Sub

    ''' <summary>
    ''' A leg this server dialled has been answered. For user, line-user, line and pickup legs, the
    ''' partner is the stored binding; for ring group, autoperator and queue legs, the partner is
    ''' the "Inbound" record with the same main session id. The waiting caller is then accepted
    ''' where needed and both legs are moved into one new session.
    ''' </summary>
    Public Sub OnDialCallConnected(ByVal nCallId As Integer)
        Dim nSessionId As Integer = 0
        Dim nToCallId As Integer = 0
        Dim objCallData As cCallData = Nothing
        Dim objCallDataFrom As cCallData
        Dim objCallDataTo As cCallData
        Dim objCallDataBind As cCallData
        Dim sCodec As String = ""

        objCallDataFrom = m_objCallList.FindCall(nCallId)

        If objCallDataFrom Is Nothing Then
            ShowSystemMessages("Error - OnDialCallConnected - objCallData = Nothing")
            Return
        End If

        objCallDataFrom.m_bConnected = True
        Select Case objCallDataFrom.m_nCallType
            Case PEER_TYPE_USER
                objCallData = objCallDataFrom.m_objBindCallData
                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True
                ' Only this branch closes both legs after a failed accept; the line-user, line,
                ' ring group and pickup branches just return.
                If m_objServerExCOM.AcceptCall(nToCallId, sCodec) = False Then
                    Call CloseCall(objCallData)
                    Call CloseCall(objCallDataFrom)
                    Call ShowSystemMessages("Error - OnDialCallConnected - PEER_TYPE_USER - Call closed")
                    Exit Sub
                End If

                StartVoiceStream(objCallDataFrom, objCallData)


            Case PEER_TYPE_LINE_USER
                objCallData = objCallDataFrom.m_objBindCallData
                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True
                If m_objServerExCOM.AcceptCall(nToCallId, sCodec) = False Then
                    Exit Sub
                End If

                StartVoiceStream(objCallDataFrom, objCallData)

            Case PEER_TYPE_LINE
                objCallData = objCallDataFrom.m_objBindCallData
                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True

                If m_objServerExCOM.AcceptCall(nToCallId, sCodec) = False Then
                    Exit Sub
                End If
                StartVoiceStream(objCallDataFrom, objCallData)

                ' Detection is started after StartVoiceStream because that call replaces the
                ' session id; digits on the shared session then reach OnDigitDetectDTMF's line
                ' branch.
                m_objServerExCOM.DetectDTMF(0, objCallDataFrom.m_objBindCallData.m_nSessionId, True) 'starts dtmf detection - 0 - RFC2833
                m_objServerExCOM.DetectDTMF(2, objCallDataFrom.m_objBindCallData.m_nSessionId, True) 'starts dtmf detection - 2 - SIPINFO

            Case PEER_TYPE_RING_GROUP
                Dim i, nStartFrom As Integer

                Dim enums As IDictionaryEnumerator
                enums = m_objCallList.m_objCallList.GetEnumerator
                Dim aryCallList As New ArrayList
                Do While enums.MoveNext
                    aryCallList.Add(enums.Value)
                Loop
                nStartFrom = 0 ' search the active incoming call 

                For i = nStartFrom To aryCallList.Count - 1
                    objCallData = CType(aryCallList(i), cCallData)
                    If ((objCallDataFrom.m_nMainSessionID = objCallData.m_nMainSessionID) And (objCallData.m_sCallWay = "Inbound")) = True Then
                        Exit For
                    End If
                Next

                Call BindTwoCall(objCallDataFrom, objCallData) 'bind the incoming call with the outgoing
                ' The inbound caller was stored under its session id, which is also its main
                ' session id, so this lookup returns the caller record found by the scan.
                objCallData = m_objCallList.FindCall(objCallData.m_nMainSessionID) 'find the MainCall


                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True

                If m_objServerExCOM.AcceptCall(nToCallId, sCodec) = False Then
                    Exit Sub
                End If
                StartVoiceStream(objCallDataFrom, objCallData)

                ' Both legs were marked connected just above, so CloseRingGroupCall, which skips
                ' connected records, closes only the other members still ringing.
                Call CloseRingGroupCall(objCallDataFrom.m_nRingGroupID)  'close all calls to the same ring from the same main user

            Case PEER_TYPE_AUTOPERATOR
                Dim i, nStartFrom As Integer

                Dim enums As IDictionaryEnumerator
                enums = m_objCallList.m_objCallList.GetEnumerator
                Dim aryCallList As New ArrayList
                Do While enums.MoveNext
                    aryCallList.Add(enums.Value)
                Loop
                nStartFrom = 0 ' search the active incoming call 

                For i = nStartFrom To aryCallList.Count - 1
                    objCallData = CType(aryCallList(i), cCallData)
                    If ((objCallDataFrom.m_nMainSessionID = objCallData.m_nMainSessionID) And (objCallData.m_sCallWay = "Inbound")) = True Then
                        Exit For
                    End If
                Next

                Call BindTwoCall(objCallDataFrom, objCallData) 'bind the incoming call with the outgoing
                objCallData = m_objCallList.FindCall(objCallData.m_nMainSessionID) 'find the MainCall


                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True

                ' No AcceptCall is made here; the caller was already accepted in CallToAutOperator
                ' while hearing the greeting.
                StartVoiceStream(objCallDataFrom, objCallData)

                ' The other dialled legs are closed only after this leg and the caller have been
                ' marked connected, since CloseAutOperatorGroupCall skips connected records.
                Call CloseAutOperatorGroupCall(objCallDataFrom.m_nAutOperatorGroupID)  'close all calls to the same ring from the same main user

            Case PEER_TYPE_QUEUE

                Dim i, nStartFrom As Integer

                Dim enums As IDictionaryEnumerator
                enums = m_objCallList.m_objCallList.GetEnumerator
                Dim aryCallList As New ArrayList
                Do While enums.MoveNext
                    aryCallList.Add(enums.Value)
                Loop
                nStartFrom = 0 ' search the active incoming call 

                For i = nStartFrom To aryCallList.Count - 1
                    objCallData = CType(aryCallList(i), cCallData)
                    If ((objCallDataFrom.m_nMainSessionID = objCallData.m_nMainSessionID) And (objCallData.m_sCallWay = "Inbound")) = True Then
                        Exit For
                    End If
                Next

                Call BindTwoCall(objCallDataFrom, objCallData) 'bind the incoming call with the outgoing

                objCallData = m_objCallList.FindCall(objCallData.m_nMainSessionID) 'find the MainCall

                ' Waves on both the agent leg and the caller sessions are stopped before the
                ' one-second pause and the join.
                m_objServerExCOM.PlayWaveStopToSession(objCallDataFrom.m_nSessionId)
                m_objServerExCOM.PlayWaveStopToSession(objCallData.m_nSessionId)

                Threading.Thread.Sleep(1000) 'wait a sec

                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True

                StartVoiceStream(objCallDataFrom, objCallData)


                ' The grid row whose column 0 holds the caller's main session id shows the agent's
                ' id in column 2; nToCallId is reused here only as the row index.
                For nToCallId = 0 To frmStart.grdCalls.RowCount - 1
                    If objCallDataFrom.m_nMainSessionID = frmStart.grdCalls.Rows(nToCallId).Cells(0).Value.ToString Then
                        frmStart.grdCalls.Rows(nToCallId).Cells(2).Value = objCallDataFrom.m_sCallerId
                        frmStart.grdCalls.Rows(nToCallId).Cells(3).Value = "connected"

                        frmStart.grdCalls.Refresh()
                    End If
                Next

            Case PEER_TYPE_TRANSFER_BLIND

                objCallData = objCallDataFrom.m_objBindCallData
                ' The transfer target is joined to the transferee without an accept; the
                ' transferee's call was already established before the transfer.
                StartVoiceStream(objCallDataFrom, objCallData)

            Case PEER_TYPE_PICKUP_FROM_LINE

                objCallData = objCallDataFrom.m_objBindCallData
                sCodec = objCallData.m_sCodec
                nToCallId = objCallData.m_nCallId
                objCallDataFrom.m_bConnected = True
                objCallDataFrom.m_objBindCallData.m_bConnected = True

                If m_objServerExCOM.AcceptCall(nToCallId, sCodec) = False Then
                    Exit Sub
                End If

                StartVoiceStream(objCallDataFrom, objCallData)
                ' objCallData is the inbound caller here, so the "Inbound" check in
                ' ClosePickupCallsFromLine passes and the leftover legs are cleared.
                ClosePickupCallsFromLine(objCallData)
        End Select

    End Sub

    ''' <summary>
    ''' Runs when a call this server accepted is up. The label shows the number of calls in progress
    ''' divided by two, counting two records per conversation; for example, 5 gives 2.5 because "/"
    ''' divides as Double. CloseCall later writes the raw list count into the same label.
    ''' </summary>
    Public Sub OnAcceptIncomingCallConnected(ByVal nCallId As Integer)
        Dim objCallData As cCallData
        Dim nToCallId As Integer = 0
        Dim sFromName As String = ""
        Dim sToName As String = ""
        Dim nCalls As Integer

        nCalls = m_objCallList.AktCallsInProgress() 'ListView refresh and total active call refresh
        frmStart.bezTotalCalls.Text = nCalls / 2

        objCallData = m_objCallList.FindCall(nCallId)

        If objCallData Is Nothing Then
            ShowSystemMessages("Error - OnAcceptIncomingCallConnected - objCallData = Nothing")
            Return
        End If
        objCallData.m_bConnected = True

        Select Case objCallData.m_nCallType
            Case PEER_TYPE_QUEUE
                m_objServerExCOM.m_objQueueList.OnConnectedCallQueueType(objCallData)

            Case Else
                sFromName = objCallData.m_sCallerId
                ' An unbound record shows its own caller id as the target; a self-bound feature or
                ' answer machine call shows its own user id.
                If objCallData.m_objBindCallData Is Nothing Then
                    sToName = objCallData.m_sCallerId
                Else
                    sToName = objCallData.m_objBindCallData.m_sUserId
                End If

                For nToCallId = 0 To frmStart.grdCalls.RowCount - 1
                    ' Column 0 holds the id as an Object; under Option Strict Off its text is
                    ' converted for the comparison with the integer call id.
                    If nCallId = frmStart.grdCalls.Rows(nToCallId).Cells(0).Value.ToString Then
                        frmStart.grdCalls.Rows(nToCallId).Cells(2).Value = sToName
                        frmStart.grdCalls.Rows(nToCallId).Cells(3).Value = "Connected"
                        frmStart.grdCalls.Rows(nToCallId).Cells(4).Value = FormatDateTime(Now, DateFormat.LongTime)

                        frmStart.grdCalls.Refresh()
                    End If
                Next

                Dim newcall() As String 'construct a string and display the incoming call on the mainscreen
                newcall = New String() {"Incoming Call ", sFromName, " -> ", sToName, " connected    ", FormatDateTime(Now, DateFormat.LongTime)}
                Call ShowSystemMessages(String.Concat(newcall))

        End Select
    End Sub

    ''' <summary>
    ''' Both old sessions are closed before the new one is created, so PlayWaveStopToCall still sees
    ''' the old session ids; afterwards both records hold the same new session id.
    ''' </summary>
    Public Sub StartVoiceStream(ByRef objCallDataA As cCallData, ByRef objCallDataB As cCallData)
        Dim nSessionId As Integer

        Call CloseSession(objCallDataA) 'close the session
        Call CloseSession(objCallDataB) 'close the session

        nSessionId = m_objServerExCOM.CreateSession() 'create the session
        objCallDataA.m_nSessionId = nSessionId
        objCallDataB.m_nSessionId = nSessionId

        Call m_objServerExCOM.AddCallToSession(objCallDataA.m_nCallId, nSessionId)  'adds the call to the session (active the call)
        Call m_objServerExCOM.AddCallToSession(objCallDataB.m_nCallId, nSessionId) 'adds the call to the session (active the call)

    End Sub

    ''' <summary>
    ''' A call already marked ONCE returns True without asking the server. A DIALING call also drops
    ''' its session from m_objPlayWaveList; removing a missing key from a Hashtable does nothing.
    ''' Any other type is reset to ONCE, and the server's stop result is returned.
    ''' </summary>
    Public Function PlayWaveStopToCall(ByRef objCallData As cCallData) As Boolean

        If objCallData.m_nPlayWaveType = PLAY_WAVE_TO_SESSION_ONCE Then
            Return True
        ElseIf objCallData.m_nPlayWaveType = PLAY_WAVE_TO_SESSION_DIALING Then
            Call m_objPlayWaveList.Remove(objCallData.m_nSessionId)
        End If


        objCallData.m_nPlayWaveType = PLAY_WAVE_TO_SESSION_ONCE
        Return m_objServerExCOM.PlayWaveStopToSession(objCallData.m_nSessionId)
    End Function

#Region "CloseCall"
    ''' <summary>
    ''' Closes every record of an autoperator group that is not yet connected: session, server call
    ''' and list entry. Grid rows are not touched and no disconnect message is shown, unlike
    ''' CloseCall.
    ''' </summary>
    Public Sub CloseAutOperatorGroupCall(ByVal nAutOperatorGroupID As Integer)
        Dim i, nStartFrom As Integer
        Dim objCallData As cCallData
        Dim objCallDataTo As cCallData
        Dim objCallDataBind As cCallData
        Dim enums As IDictionaryEnumerator
        enums = m_objCallList.m_objCallList.GetEnumerator
        Dim aryCallList As New ArrayList
        ' The hashtable values are copied into an ArrayList first, so records can be removed from
        ' the list during the loop below.
        Do While enums.MoveNext
            aryCallList.Add(enums.Value)
        Loop
        nStartFrom = 0
        For i = nStartFrom To aryCallList.Count - 1
            objCallData = CType(aryCallList(i), cCallData)
            If (objCallData.m_nAutOperatorGroupID = nAutOperatorGroupID) And Not objCallData.m_bConnected Then
                objCallDataTo = m_objCallList.FindCall(objCallData.m_nCallId)
                objCallDataBind = objCallDataTo.m_objBindCallData

                Call CloseSession(objCallData)
                Call m_objServerExCOM.CloseCall(objCallData.m_nCallId)
                Call m_objCallList.RemoveRingGroupCall(objCallData)
                objCallDataTo = Nothing
                objCallDataBind = Nothing

            End If
        Next

        enums = m_objCallList.m_objCallList.GetEnumerator
    End Sub

    ''' <summary>
    ''' Ring group counterpart of CloseAutOperatorGroupCall, matching on m_nRingGroupID; connected
    ''' members are kept, so calling it after an answer closes only the members still ringing.
    ''' </summary>
    Public Sub CloseRingGroupCall(ByVal nRingGroupID As Integer)
        Dim i, nStartFrom As Integer
        Dim objCallData As cCallData
        Dim objCallDataTo As cCallData
        Dim objCallDataBind As cCallData
        Dim enums As IDictionaryEnumerator
        enums = m_objCallList.m_objCallList.GetEnumerator
        Dim aryCallList As New ArrayList
        ' Copying the values first lets RemoveRingGroupCall change the list while the loop is
        ' still running.
        Do While enums.MoveNext
            aryCallList.Add(enums.Value)
        Loop
        nStartFrom = 0
        For i = nStartFrom To aryCallList.Count - 1
            objCallData = CType(aryCallList(i), cCallData)
            If (objCallData.m_nRingGroupID = nRingGroupID) And Not objCallData.m_bConnected Then
                objCallDataTo = m_objCallList.FindCall(objCallData.m_nCallId)
                objCallDataBind = objCallDataTo.m_objBindCallData

                Call CloseSession(objCallData)
                Call m_objServerExCOM.CloseCall(objCallData.m_nCallId)
                Call m_objCallList.RemoveRingGroupCall(objCallData)
                objCallDataTo = Nothing
                objCallDataBind = Nothing

            End If
        Next

        enums = m_objCallList.m_objCallList.GetEnumerator
    End Sub

    ''' <summary>
    ''' Closes a hung-up call and, when it has a partner, closes the partner first. For unanswered
    ''' ring group and unbound autoperator legs, the rest of the group is closed too; an autoperator
    ''' caller is unbound until a leg answers, so its hangup ends the still-ringing legs.
    ''' </summary>
    Public Sub OnDisconnectCall(ByVal nCallId As Integer)
        Dim callent As DictionaryEntry
        ' The enumerator is taken before any CloseCall runs and is used only in the queue branch,
        ' before anything is removed.
        Dim enums As IDictionaryEnumerator = m_objCallList.m_objCallList.GetEnumerator


        Dim objCallDataBind As cCallData = Nothing
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim nMainSessionID As Integer
        Dim nMainToCallId As Integer

        If objCallData Is Nothing Then Exit Sub

        If objCallData.m_nCallType = PEER_TYPE_USER Then
            objCallDataBind = objCallData.m_objBindCallData

        ElseIf objCallData.m_nCallType = PEER_TYPE_LINE_USER Then
            objCallDataBind = objCallData.m_objBindCallData

        ElseIf objCallData.m_nCallType = PEER_TYPE_LINE Then
            objCallDataBind = objCallData.m_objBindCallData

        ElseIf objCallData.m_nCallType = PEER_TYPE_RING_GROUP Then
            ' A leg that was never answered, even one a ringing response bound to its caller,
            ' closes all unanswered legs of the group.
            If Not objCallData.m_bConnected Then
                Call CloseRingGroupCall(objCallData.m_nRingGroupID)
            End If
            objCallDataBind = objCallData.m_objBindCallData

        ElseIf objCallData.m_nCallType = PEER_TYPE_AUTOPERATOR Then
            If objCallData.m_objBindCallData Is Nothing Then
                Call CloseAutOperatorGroupCall(objCallData.m_nAutOperatorGroupID)
            End If

            objCallDataBind = objCallData.m_objBindCallData
        ElseIf objCallData.m_nCallType = PEER_TYPE_QUEUE Then

            nMainSessionID = objCallData.m_nMainSessionID

            nMainToCallId = 0

            ' An unbound queue record is paired with a record of the same main session whose call
            ' way is empty, which is how agent legs are stored.
            If objCallData.m_objBindCallData Is Nothing Then

                Do While enums.MoveNext
                    callent = CType(enums.Current, DictionaryEntry)

                    nMainToCallId = CInt(callent.Key)
                    objCallDataBind = m_objCallList.FindCall(nMainToCallId)
                    If (nMainSessionID = objCallDataBind.m_nMainSessionID) And (objCallDataBind.m_sCallWay = "") Then
                        Exit Do
                    End If
                Loop
            Else
                objCallDataBind = objCallData.m_objBindCallData
            End If
        ElseIf objCallData.m_nCallType = PEER_TYPE_PICKUP_FROM_LINE Then
            objCallDataBind = objCallData.m_objBindCallData
        ElseIf objCallData.m_nCallType = PEER_TYPE_TRANSFER_BLIND Then
            objCallDataBind = objCallData.m_objBindCallData

        End If


        If objCallDataBind Is Nothing = False Then
            Call CloseCall(objCallDataBind)
        End If

        Call CloseCall(objCallData)

    End Sub

    ''' <summary>
    ''' Tears one call down: queue calls leave their queue first, then the grid row is removed (with
    ''' a disconnect message when bound), recording and playback stop, and the session, server call
    ''' and list entry are closed. The partner is not closed here; OnDisconnectCall does that.
    ''' </summary>
    Public Sub CloseCall(ByRef objCallData As cCallData)
        Dim i As Integer
        Dim sFromName As String = objCallData.m_sCallerId
        Dim sToName As String
        Dim nCallId As Integer

        nCallId = objCallData.m_nCallId

        Select Case objCallData.m_nCallType
            Case PEER_TYPE_USER
            Case PEER_TYPE_RING_GROUP
            Case PEER_TYPE_QUEUE
                Call m_objServerExCOM.m_objQueueList.RemoveQueueCall(objCallData)
        End Select

        For i = 0 To frmStart.grdCalls.RowCount - 1
            ' Val turns the cell into a number, and a cell that is not numeric gives 0.
            If nCallId = Val(frmStart.grdCalls.Rows(i).Cells(0).Value) Then

                frmStart.grdCalls.Rows.Remove(frmStart.grdCalls.Rows(i))
                frmStart.grdCalls.Refresh()
                If Not (objCallData.m_objBindCallData Is Nothing) Then
                    sToName = objCallData.m_objBindCallData.m_sCallerId


                    Dim newcall() As String 'construct a string and diplay the incoming call on the mainscreen
                    newcall = New String() {"Incoming Call ", sFromName, " -> ", sToName, "   disconnected   ", FormatDateTime(Now, DateFormat.LongTime)}


                    Call ShowSystemMessages(String.Concat(newcall))
                End If
                Exit For
            End If
        Next

        If Not (objCallData Is Nothing) Then
            m_objServerExCOM.RecordWaveStopToSession(objCallData.m_nSessionId)
            m_objServerExCOM.PlayWaveStopToSession(objCallData.m_nSessionId)
            Call CloseSession(objCallData)
            Call m_objServerExCOM.CloseCall(objCallData.m_nCallId)
            Call m_objCallList.RemoveCall(objCallData) 'remove the call from the list

            Dim enums As IDictionaryEnumerator
            enums = m_objCallList.m_objCallList.GetEnumerator

            ' The count is read after RemoveCall, so it already excludes this call; this raw
            ' record count is twice what OnAcceptIncomingCallConnected shows for the same pairs.
            Call ShowSystemMessages("Active Calls " & m_objCallList.m_objCallList.Count)

            Dim mycounter As Integer
            mycounter = m_objCallList.m_objCallList.Count
            frmStart.bezTotalCalls.Text = mycounter
            frmStart.bezTotalCalls.Refresh()
        End If


    End Sub


    ''' <summary>
    ''' Repeat calls do nothing once the id is -1, so CreateSession, StartVoiceStream and CloseCall
    ''' can all call this freely. The wave is stopped before the session closes.
    ''' </summary>
    Public Sub CloseSession(ByRef objCallData As cCallData)
        If objCallData.m_nSessionId = -1 Then Exit Sub 'no session is active  

        Call PlayWaveStopToCall(objCallData)
        Call m_objServerExCOM.CloseSession(objCallData.m_nSessionId) 'closes the old session
        objCallData.m_nSessionId = -1 'reset the session id
    End Sub

    ''' <summary>
    ''' A dialled leg was not answered in time. The queue and ring group branches send 408 to the
    ''' waiting caller and disconnect it; any other call sends 408 on itself and disconnects its
    ''' partner and then itself.
    ''' </summary>
    Public Sub OnAcceptCallTimeOut(ByVal nCallId As Integer)
        Dim callent As DictionaryEntry
        Dim objCallDataBind As cCallData = Nothing
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim nMainSessionID As Integer
        Dim nMainToCallId As Integer
        Dim enums As IDictionaryEnumerator

        If objCallData Is Nothing Then Exit Sub
        nMainSessionID = objCallData.m_nMainSessionID

        Select Case objCallData.m_nCallType

            Case PEER_TYPE_QUEUE
                objCallDataBind = objCallData
                ' For a queue leg, the main session id is the caller's key, so this finds the
                ' queued caller; binding it to the timed-out agent leg makes OnDisconnectCall
                ' close both.
                objCallData = m_objCallList.FindCall(nMainSessionID)
                Call BindTwoCall(objCallData, objCallDataBind)

                If Not objCallData Is Nothing Then
                    m_objServerExCOM.SendResponse1(objCallData, 408, "Request Timeout") 'send the statuscode response
                    Call OnDisconnectCall(objCallData.m_nCallId)
                End If
            Case PEER_TYPE_RING_GROUP
                nMainToCallId = 0
                enums = m_objCallList.m_objCallList.GetEnumerator
                Do While enums.MoveNext

                    callent = CType(enums.Current, DictionaryEntry)

                    nMainToCallId = CInt(callent.Key)
                    objCallData = m_objCallList.FindCall(nMainToCallId)


                    If (nMainSessionID = objCallData.m_nMainSessionID) And (objCallData.m_sCallWay = "Inbound") Then
                        ' Clearing the binding set by OnProvisionalResponse makes OnDisconnectCall
                        ' close the whole unanswered group through CloseRingGroupCall instead of
                        ' just one leg.
                        objCallData.m_objBindCallData = Nothing
                        m_objServerExCOM.SendResponse1(objCallData, 408, "Request Timeout") 'send the statuscode response
                        Call OnDisconnectCall(objCallData.m_nCallId)
                        ' OnDisconnectCall has changed the list, so the loop stops before the
                        ' enumerator moves on.
                        Exit Do
                    End If

                Loop

            Case Else
                objCallDataBind = objCallData.m_objBindCallData

                If Not objCallDataBind Is Nothing Then
                    m_objServerExCOM.SendResponse1(objCallData, 408, "Request Timeout") 'send the statuscode response
                    Call OnDisconnectCall(objCallDataBind.m_nCallId)
                End If

                Call OnDisconnectCall(objCallData.m_nCallId)
        End Select


    End Sub
#End Region

    ''' <summary>
    ''' Moves the partner leg into the session given by AktHoldToneID and marks this call's grid row
    ''' "OnHold". An unknown or unbound call is ignored.
    ''' </summary>
    Public Sub OnHoldCall(ByVal nCallId As Integer)
        Dim nToCallId As Integer
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim sFromName As String
        Dim sToName As String

        If objCallData Is Nothing Then Exit Sub
        If objCallData.m_objBindCallData Is Nothing Then Exit Sub

        m_objServerExCOM.AddCallToSession(objCallData.m_objBindCallData, AktHoldToneID)

        sFromName = objCallData.m_sUserId
        sToName = objCallData.m_objBindCallData.m_sUserId
        nCallId = objCallData.m_objBindCallData.m_nCallId

        For nToCallId = 0 To frmStart.grdCalls.RowCount - 1
            If objCallData.m_nCallId = frmStart.grdCalls.Rows(nToCallId).Cells(0).Value.ToString Then
                frmStart.grdCalls.Rows(nToCallId).Cells(3).Value = "OnHold"
                frmStart.grdCalls.Refresh()
            End If
        Next
        Dim newcall() As String 'construct a string and diplay the incoming call on the mainscreen
        newcall = New String() {"Incoming Call ", sFromName, " -> ", sToName, "      OnHold      ", FormatDateTime(Now, DateFormat.LongTime)}

        Call ShowSystemMessages(String.Concat(newcall))
    End Sub

    ''' <summary>
    ''' Returns the partner leg to this call's own session. Unlike OnHoldCall there is no binding
    ''' check, so the call must be bound.
    ''' </summary>
    Public Sub OffHoldCall(ByVal nCallId As Integer)
        Dim nToCallId As Integer
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim sFromName As String
        Dim sToName As String

        If objCallData Is Nothing Then Exit Sub

        m_objServerExCOM.AddCallToSession(objCallData.m_objBindCallData, objCallData.m_nSessionId)

        sFromName = objCallData.m_sUserId
        sToName = objCallData.m_objBindCallData.m_sUserId
        nCallId = objCallData.m_objBindCallData.m_nCallId

        For nToCallId = 0 To frmStart.grdCalls.RowCount - 1
            If objCallData.m_nCallId = frmStart.grdCalls.Rows(nToCallId).Cells(0).Value.ToString Then
                frmStart.grdCalls.Rows(nToCallId).Cells(3).Value = "OffHold"
                frmStart.grdCalls.Refresh()
            End If
        Next

        Dim newcall() As String 'construct a string and diplay the incoming call on the mainscreen
        newcall = New String() {"Incoming Call ", sFromName, " -> ", sToName, "      OffHold     ", FormatDateTime(Now, DateFormat.LongTime)}
        Call ShowSystemMessages(String.Concat(newcall))
    End Sub

    ''' <summary>
    ''' The transferor's call is nCallId. Its partner, the transferee, is retyped for blind
    ''' transfer, the transfer is accepted and the transferor leg is closed; then the transferee's
    ''' id dials the target. The partner is read before CloseCall removes the transferor record.
    ''' </summary>
    Public Sub OnTransferCallBlind(ByVal nCallId As Integer, ByVal sTransferee As String, ByVal sTransferTo As String, ByVal sTransferToURI As String)
        Dim nToCallId As Integer
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim objCallDataBind, objCallDataTo As cCallData

        If objCallData Is Nothing Then Exit Sub
        objCallDataBind = objCallData.m_objBindCallData
        objCallDataBind.m_nCallType = PEER_TYPE_TRANSFER_BLIND

        m_objServerExCOM.TransferCallAccept(objCallData) 'accepts the transfer and close the line with the transferee
        Call CloseCall(objCallData)


        nToCallId = m_objServerExCOM.DialCallToUser(sTransferee, sTransferTo, "32104", nOnDialCallTimeOut) 'creates the incoming call transferee -> transferto
        ' If the target cannot be dialled, the transferee gets 404 and is closed as well.
        If nToCallId = -1 Then
            m_objServerExCOM.SendResponse1(objCallDataBind, 404, "User Not Found") 'reject the transfer call
            Call CloseCall(objCallDataBind)
            Call ShowSystemMessages("DialCallToUser not found")
            Exit Sub
        End If

        objCallDataTo = m_objCallList.AddCall(nToCallId) 'add a new call entry into the list
        objCallDataTo.m_nCallType = PEER_TYPE_TRANSFER_BLIND
        objCallDataTo.m_sUserId = sTransferTo

        ' The new leg is bound to the transferee; when it answers, OnDialCallConnected's blind
        ' transfer branch joins the two without an accept.
        Call BindTwoCall(objCallDataBind, objCallDataTo)

    End Sub


    ''' <summary>
    ''' With legs X to Y and Z to W, where the transfer arrives on X and names Z, both transferor
    ''' legs X and Z are closed, and Y and W are bound and joined in a new session. Each partner is
    ''' read before its record is closed.
    ''' </summary>
    Public Sub OnTransferCallAttend(ByVal nCallId As Integer, ByVal nTransferToCallId As Integer)
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim objCallDataFrom As cCallData
        Dim objCallDataBind As cCallData
        Dim objCallDataTo As cCallData

        If objCallData Is Nothing Then Exit Sub

        objCallDataTo = m_objCallList.FindCall(nTransferToCallId) 'that shoulb bind
        If objCallDataTo Is Nothing Then Exit Sub

        objCallDataFrom = objCallData.m_objBindCallData 'transferTo

        m_objServerExCOM.TransferCallAccept(objCallData) 'accepts the transfer (from TRANSFEROR) and close the line with the transferor
        Call CloseCall(objCallData)

        objCallDataBind = objCallDataTo.m_objBindCallData
        Call CloseCall(objCallDataTo) 'close the TRANSFEREE - transferor call

        Call BindTwoCall(objCallDataFrom, objCallDataBind)

        Call StartVoiceStream(objCallDataFrom, objCallDataBind)


    End Sub

    ''' <summary>
    ''' Takes one detected digit for a call. On a user call, "5" or "7" as the whole buffer triggers
    ''' SetDetectingDTMF at once; "*" evaluates the digits pressed so far, so "35*" hands "35" over,
    ''' and that matches nothing. Autoperator and line calls pass each digit alone to
    ''' m_objDTMF.DetectingDTMF.
    ''' </summary>
    Public Sub OnDigitDetectDTMF(ByVal nSessionId As Integer, ByVal nCallId As Integer, ByVal sDigit As String)
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)

        If objCallData Is Nothing Then Exit Sub

        ' Each call collects its own digits until a "*", a matched code or an attendant or line
        ' digit clears them.
        If Not sDigit = "*" Then
            objCallData.m_DTMFDigitBuffer = objCallData.m_DTMFDigitBuffer & sDigit

            ' m_DTMFDigitPressed keeps the sequence after "*" clears the buffer, so
            ' SetDetectingDTMF still sees what was pressed.
            objCallData.m_DTMFDigitPressed = objCallData.m_DTMFDigitBuffer
        End If


        If sDigit = "*" Then
            sDigit = ""
            objCallData.m_DTMFDigitBuffer = ""

            Call SetDetectingDTMF(nCallId)


        Else

            If objCallData.m_nCallType = PEER_TYPE_USER Then
                If objCallData.m_DTMFDigitBuffer = "5" Then
                    sDigit = ""
                    objCallData.m_DTMFDigitBuffer = ""
                    Call SetDetectingDTMF(nCallId)
                    Exit Sub
                End If
            End If


            If objCallData.m_nCallType = PEER_TYPE_USER Then
                If objCallData.m_DTMFDigitBuffer = "7" Then
                    sDigit = ""
                    objCallData.m_DTMFDigitBuffer = ""
                    Call SetDetectingDTMF(nCallId)

                    Exit Sub
                End If
            End If


            If objCallData.m_nCallType = PEER_TYPE_AUTOPERATOR Then
                sDigit = ""
                ' The buffer is cleared before each hand-off, so m_DTMFDigitPressed holds only the
                ' latest digit when DetectingDTMF reads it.
                objCallData.m_DTMFDigitBuffer = ""
                Call m_objDTMF.DetectingDTMF(objCallData)
            End If

            If objCallData.m_nCallType = PEER_TYPE_LINE Then
                sDigit = ""
                objCallData.m_DTMFDigitBuffer = ""

                Call m_objDTMF.DetectingDTMF(objCallData)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the last pressed sequence of a call and hands it to the answer machine DTMF handler
    ''' only when it matches one of the listed values; the buffer is not changed here.
    ''' </summary>
    Public Sub SetDetectingDTMF(ByVal nCallId As Integer)
        Dim objCallData As cCallData = m_objCallList.FindCall(nCallId)
        Dim nSessionId As Integer
        Dim sDigitDTMF As String
        Dim sDigit As String

        If objCallData Is Nothing Then Exit Sub

        nSessionId = objCallData.m_nCallId
        sDigitDTMF = objCallData.m_DTMFDigitPressed

        sDigit = sDigitDTMF
        Select Case sDigit

            ' The numbers are converted to the strings "5" and "7" and compared as text, so "05",
            ' "" or "#" matches nothing.
            Case 5, 7
                Call m_objDTMF_Answermachine.DetectDTMFAnswermachine(objCallData)


            Case Else
                Exit Sub 'no dtmf detected

        End Select
    End Sub

    ''' <summary>
    ''' Maps the session back to its call. The listed system prompts go to m_objDTMF, and every
    ''' other wave id goes to the answer machine handler together with the session id. Since
    ''' StartVoiceStream gives calls new session ids, a wave finishing on an old session finds no
    ''' record and is ignored.
    ''' </summary>
    Public Sub OnPlayWaveToSessionDone(ByVal nSessionId As Integer, ByVal nPlayWaveId As Integer)
        Dim objCallData As cCallData = m_objCallList.FindSessionID(nSessionId)
        Dim nCallId As Integer
        Dim nToPlayWaveId As Integer
        If objCallData Is Nothing Then Exit Sub
        nCallId = objCallData.m_nCallId
        nToPlayWaveId = nPlayWaveId

        If nToPlayWaveId = wavAnsweMachineActivatedID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)
        ElseIf nToPlayWaveId = wavAnsweMachineDeactivatedID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavRediect_Ext_To_NumberID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavSetExtRedirectNbID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavSetExtRedirectPBX_ID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavRedirect_PBX_ActivatedID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavRedirect_PBX_DeactivatedID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wav31 Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wav31a Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)


        ElseIf nToPlayWaveId = wav32 Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)


        ElseIf nToPlayWaveId = wavNoValidToneDetectedID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavForbiddenNbID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavThanks_For_CallingID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavThanks_For_CallingID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavNo_External_LineID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavForbiddenNbID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        ElseIf nToPlayWaveId = wavForbiddenCountryID Then
            Call m_objDTMF.OnCallSessionPlayWaveDone(nCallId, nPlayWaveId)

        Else
            Call m_objDTMF_Answermachine.AnswerMachinePlayWaveDone(nCallId, nSessionId, nPlayWaveId)

        End If


    End Sub

    ''' <summary>
    ''' Returns True to let the call go on, which includes callers with no Login_Table row. When a
    ''' call is blocked, the caller is answered in a self-bound session, hears wavForbiddenNbID, and
    ''' False is returned.
    ''' </summary>
    Public Function CheckForbiddenCalls(ByVal nSessionId As Integer, ByVal sCallerName As String, ByVal sCallerId As String, ByVal sDialNo As String, ByVal nFromPeerType As Integer, ByVal sFromPeerName As String, ByVal sFromIP As String, ByVal nFromPort As Integer) As Boolean
        Dim objCallData As cCallData
        Dim nRetCode As Integer
        Dim objFriendCallData As cCallData
        Dim clsidRecordset As New Guid("00000535-0000-0010-8000-00AA006D2EA4")

        Login = New ADODB.Recordset
        SQL = "select * from Login_Table"
        ' Single quotes in the caller id are doubled so the value stays one SQL string literal.
        SQL = SQL & " Where Login = '" & Replace(sCallerId, "'", "''") & "'"
        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Not (Login.EOF = True) Then

            ' check if national calls forbidden
            If Login.Fields("NationalCalls").Value = False Then
                ' Any number starting with "0" is caught here, international "00" numbers
                ' included, so with NationalCalls off the international check below is never
                ' reached for them.
                If Left(sDialNo, 1) = "0" Then

                    objCallData = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
                    objCallData.m_sCodec = "324"
                    objCallData.m_sUserId = sCallerId
                    objCallData.m_sCallerId = sCallerId
                    objCallData.m_nCallType = PEER_TYPE_USER
                    Call CreateSession(objCallData) 'create a new session for the incoming call
                    objCallData.m_objBindCallData = objCallData 'bind the incoming call with the outgoing
                    Call m_objServerExCOM.AddCallToSession(objCallData.m_nCallId, objCallData.m_nSessionId)

                    nRetCode = m_objServerExCOM.GetCallSession(nSessionId) 'get the callsession
                    If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
                        Return False
                    End If


                    Call m_objServerExCOM.PlayWaveStartToSession(wavForbiddenNbID, objCallData.m_nSessionId, False) 'play the wav 100 times


                    Return False
                End If
            End If

            'Check if international calls forbidden
            If Login.Fields("InternationalCalls").Value = False Then
                ' if international call, block it   
                If Left(sDialNo, 2) = "00" Then


                    objFriendCallData = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
                    objFriendCallData.m_sCodec = "324"
                    objFriendCallData.m_sUserId = sCallerId
                    objFriendCallData.m_sCallerId = sCallerId
                    objFriendCallData.m_nCallType = PEER_TYPE_USER
                    Call CreateSession(objFriendCallData) 'create a new session for the incoming call
                    objFriendCallData.m_objBindCallData = objFriendCallData 'bind the incoming call with the outgoing
                    Call m_objServerExCOM.AddCallToSession(objFriendCallData.m_nCallId, objFriendCallData.m_nSessionId)

                    nRetCode = m_objServerExCOM.GetCallSession(nSessionId) 'get the callsession
                    If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
                        Return False
                    End If


                    Call m_objServerExCOM.PlayWaveStartToSession(wavForbiddenNbID, objFriendCallData.m_nSessionId, False) 'play the wav 100 times

                    Return False
                End If

            End If

        End If
        Return True

    End Function

    ''' <summary>
    ''' Checks "00" numbers against allowed country prefixes, longest first. Numbers without "00"
    ''' pass. A matching row with CallsAllowed True lets the call through; when nothing matches, the
    ''' caller is answered with wavForbiddenCountryID and False is returned.
    ''' </summary>
    Private Function CheckCountryPrefix(ByVal nSessionId As Integer, ByVal sCallerId As String, ByVal sDialToNb As String) As Boolean
        Dim nRetCode As Integer
        Dim objCallData As cCallData
        Dim l As Integer
        Dim i As Long
        Dim clsidRecordset As Guid

        l = 0
        ' l starts as the number of digits after "00"; each pass shortens the tried prefix by one
        ' digit.
        l = sDialToNb.Length - 2

        i = 0

        If Not (Microsoft.VisualBasic.Left(sDialToNb, 2) = "00") = True Then
            Return True
        End If

        ' The digits after "00" are converted to Long under Option Strict Off; a non-digit
        ' character, or more digits than a Long can hold, makes this conversion throw.
        i = sDialToNb.Substring(2, l)

        ' For "00441234" the prefixes tried are 441234, 44123, 4412, 441 and 44; the loop stops
        ' when l reaches 1, so a one-digit prefix such as 4 is never queried.
        Do
            clsidRecordset = New Guid("00000535-0000-0010-8000-00AA006D2EA4")
            ForbiddenCountries = New ADODB.Recordset
            SQL = "select Prefix from ForbiddenCountries_Table"
            SQL = SQL & " Where Val(Prefix) = '" & Val(i) & "'"
            SQL &= " And CallsAllowed = True"
            ForbiddenCountries.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not (ForbiddenCountries.EOF = True) Then
                i = CType(ForbiddenCountries.Fields("Prefix").Value.ToString, Long)

                Return True
            End If
            l = l - 1
            i = sDialToNb.Substring(2, l)

        Loop Until l = 1

        ' Same blocking sequence as in CheckForbiddenCalls: a self-bound record and session, then
        ' an accept, then the forbidden-country wave.
        objCallData = m_objCallList.AddCall(nSessionId) 'add a new call entry into the list
        objCallData.m_sCodec = "324"
        objCallData.m_sUserId = sCallerId
        objCallData.m_sCallerId = sCallerId
        objCallData.m_nCallType = PEER_TYPE_USER
        Call CreateSession(objCallData) 'create a new session for the incoming call
        objCallData.m_objBindCallData = objCallData 'bind the incoming call with the outgoing
        Call m_objServerExCOM.AddCallToSession(objCallData.m_nCallId, objCallData.m_nSessionId)

        nRetCode = m_objServerExCOM.GetCallSession(nSessionId) 'get the callsession
        If m_objServerExCOM.AcceptCall(nSessionId, "32401") = False Then
            Return False
        End If


        Call m_objServerExCOM.PlayWaveStartToSession(wavForbiddenCountryID, objCallData.m_nSessionId, False) 'play the wav 100 times


        Return False

    End Function
End Class
