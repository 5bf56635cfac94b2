''' <summary>
''' Keeps the call queues and hands waiting callers to free agents. LoadQueue registers each queue
''' in two Hashtables, one keyed by lower-case name and one by a generated numeric ID, and Remove
''' and DeleteAll clear both. An incoming queue call is tagged with its queue ID and accepted. Once
''' connected, it joins the queue's waiting list, hears the queue wave, and is dialed to the first
''' listed agent who has no call, either at once or on a later ProcessQueueTick. Waiting calls are
''' served from the head of the list.
''' </summary>
Public Class cQueueList

    Private m_objServerExCOM As cServerExCOM
    Private m_objQueueListTEXT As New Hashtable
    Private m_objQueueListINT As New Hashtable
    Public objQueueList As New ArrayList

    Private m_unQueueIdCount As UInteger

    Sub New(ByVal objServerExCOM As cServerExCOM)

        m_objServerExCOM = objServerExCOM
        m_unQueueIdCount = 0

    End Sub

    ''' <summary>
    ''' Only tags and accepts the call; joining the queue waits for OnConnectedCallQueueType, which
    ''' needs the m_unQueueId set here.
    ''' </summary>
    Public Sub OnIncomingCallQueueType(ByRef objCallData As cCallData, ByVal unQueueId As UInteger)
        Dim sCodec As String = objCallData.m_sCodec
        Dim nCallId As String = CStr(objCallData.m_nCallId)

        objCallData.m_unQueueId = unQueueId

        m_objServerExCOM.AcceptCall(nCallId, sCodec)
    End Sub

    Public Sub OnConnectedCallQueueType(ByRef objCallData As cCallData)

        AddCallToQueue(objCallData)

    End Sub

    ''' <summary>
    ''' Returns False, leaving the call outside any queue, when m_unQueueId matches no registered
    ''' queue, for example 0 or the ID of a queue that has been removed.
    ''' </summary>
    Public Function AddCallToQueue(ByRef objCallData As cCallData) As Boolean
        Dim objQueueData As cQueueData = FindQueue(objCallData.m_unQueueId)
        If objQueueData Is Nothing Then
            Return False
        End If
        objQueueData.m_objQueueCallList.Add(objCallData)

        UpdateCall(objCallData, objQueueData)

        Return True
    End Function

    Private Sub UpdateCall(ByRef objCallData As cCallData, ByRef objQueueData As cQueueData)


        m_objServerExCOM.PlayWaveStartToSession(objQueueData.m_nQueuePlayWaveId, objCallData.m_nSessionId, True)

        ' Only a call that finds the queue empty triggers an immediate distribution. Later
        ' arrivals wait behind it and are reached by the DistributeCall loop or by
        ' ProcessQueueTick.
        If objQueueData.m_objQueueCallList.Count = 1 Then
            DistributeCall(objQueueData)
        End If

    End Sub

    Public Function FindQueue(ByVal sQueueName As String) As cQueueData
        ' Names are stored in lower case, so lookups ignore letter case. An unknown name gives
        ' Nothing from the Hashtable.
        Return m_objQueueListTEXT(sQueueName.ToLower)
    End Function

    Public Function FindQueue(ByVal unQueueId As UInteger) As cQueueData
        Return m_objQueueListINT(unQueueId)
    End Function
    Public Function ChooseQueueId() As UInteger


        ' Continues from the last ID handed out and skips any ID still in use. The first queue
        ' therefore gets 1, and IDs freed by Remove are not handed out again.
        Do While (True)
            m_unQueueIdCount += 1
            If FindQueue(m_unQueueIdCount) Is Nothing Then
                Exit Do
            End If
        Loop

        Return m_unQueueIdCount
    End Function
    Public Sub LoadQueueName(ByVal sQueueName As String, ByVal wavAktQueueMusicID As Integer, ByRef objQueueReg As cQueueReg)

        objQueueList.Add(sQueueName)
        objQueueReg.m_nQueuePlayWaveID = wavAktQueueMusicID
        objQueueReg.m_sQueueName = sQueueName
    End Sub
    Public Function GetQueue(ByVal sQueueAgent As String, ByRef objQueueReg As cQueueReg) As Boolean

        ' Always returns True. The caller must already have created m_objQueueOPList.
        objQueueReg.m_objQueueOPList.Add(sQueueAgent)
        Return True

    End Function
    Public Sub LoadQueue(ByVal objQueueReg As cQueueReg, ByRef objAgentList As ArrayList)
        Dim objQueueData As New cQueueData

        Dim i As Integer
        For i = 0 To objAgentList.Count - 1

            objQueueData.m_objAgentList.Add(objAgentList(i))
        Next

        ' The ID is chosen before either table is touched. A duplicate name that makes the first
        ' Add throw leaves both tables unchanged, but the ID is still used up.
        objQueueData.m_unQueueId = ChooseQueueId()
        objQueueData.m_nQueuePlayWaveId = objQueueReg.m_nQueuePlayWaveID

        ' A queue name already loaded, in any letter case, makes the first Add throw
        ' ArgumentException.
        m_objQueueListTEXT.Add(objQueueReg.m_sQueueName.ToLower, objQueueData)
        m_objQueueListINT.Add(objQueueData.m_unQueueId, objQueueData)

    End Sub

    Public Sub Remove(ByVal sQueueName As String)

        Dim objQueueData As cQueueData
        Dim objCallData As cCallData
        Dim i As Integer
        objQueueData = FindQueue(sQueueName)
        If objQueueData Is Nothing Then
            Exit Sub
        End If
        For i = 0 To objQueueData.m_objQueueCallList.Count - 1
            objCallData = objQueueData.m_objQueueCallList(i)
            m_objServerExCOM.m_objCallsession.CloseCall(objCallData)
        Next
        ' Removing the queue from both tables means neither a name lookup nor an ID lookup finds
        ' it afterwards, so calls that still carry its ID are refused by AddCallToQueue.
        m_objQueueListINT.Remove(objQueueData.m_unQueueId)
        m_objQueueListTEXT.Remove(sQueueName.ToLower)
    End Sub

    Public Sub ProcessQueueTick()

        ' Retries every registered queue. This reaches calls that could not be placed when they
        ' arrived because no agent was free.
        Dim objEnum As IDictionaryEnumerator = m_objQueueListINT.GetEnumerator
        Dim objQueueData As cQueueData
        While objEnum.MoveNext
            objQueueData = objEnum.Value

            DistributeCall(objQueueData)

        End While
    End Sub

    Private Sub DistributeCall(ByRef objQueueData As cQueueData)

        Dim objQueueCallData As cCallData
        Dim i As Integer = 0
        ' i stays 0. Each successful hand-off removes the call at i inside FindFreeUserId, which
        ' moves the next waiting call to the same index. The loop ends when the list is empty or a
        ' hand-off fails.
        Do While i < objQueueData.m_objQueueCallList.Count
            objQueueCallData = objQueueData.m_objQueueCallList(i)
            If DistributeCallToQueueAgent(objQueueData, objQueueCallData, i) = False Then
                Exit Sub
            End If
        Loop
    End Sub

    Private Function DistributeCallToQueueAgent(ByRef objQueueData As cQueueData, ByRef objQueueCallData As cCallData, ByVal nCallCount As Integer) As Boolean
        Dim objOPCallData As cCallData
        Dim sFreeUserId As String = ""

        ' Finding a free agent removes the call from the waiting list before the agent is dialed.
        If FindFreeUserId(objQueueData, objQueueData.m_objAgentList, sFreeUserId, nCallCount) = False Then
            Return False
        End If

        objOPCallData = m_objServerExCOM.m_objCallsession.DialCallToQueueUser(objQueueCallData, sFreeUserId)
        If objOPCallData Is Nothing Then
            Return False
        End If

        ' The agent's leg takes the caller's main session ID and is marked as a queue peer. The
        ' wave playing on each session is then stopped.
        objOPCallData.m_nMainSessionID = objQueueCallData.m_nMainSessionID
        objOPCallData.m_nCallType = PEER_TYPE_QUEUE

        m_objServerExCOM.PlayWaveStopToSession(objOPCallData.m_nSessionId)
        m_objServerExCOM.PlayWaveStopToSession(objQueueCallData.m_nSessionId)

        PlayDialToneToCall(objQueueCallData)
        Return True
    End Function

    Private Function FindFreeUserId(ByVal objQueueData As cQueueData, ByRef objListOP As ArrayList, ByRef sFreeUserId As String, ByVal nCallCount As Integer) As Boolean

        Dim sOP As String = ""
        Dim i As Integer = 0
        ' Agents are tried in list order, so the call goes to the earliest listed agent who has no
        ' call.
        For i = 0 To objListOP.Count - 1

            sOP = objListOP(i)

            If GetCallCount(sOP) = True Then

                sFreeUserId = objListOP(i)
                FindFreeUserId = True
                objQueueData.m_objQueueCallList.RemoveAt(nCallCount)


                Exit Function
            End If

        Next

        Return False

    End Function

    Function GetCallCount(ByVal sUser As String) As Boolean
        Dim objEnum As IDictionaryEnumerator
        Dim i As Integer
        Dim objArrayCall As New ArrayList
        Dim objCallData As cCallData
        Dim sMSG As String = ""

        objEnum = m_objServerExCOM.m_objCallsession.m_objCallList.m_objCallList.GetEnumerator

        i = 0

        ' Returns False at the first call in the call list whose user ID or caller ID equals
        ' sUser, and True when none matches. objArrayCall collects each value, so Item(i) is
        ' always the call just enumerated.
        While objEnum.MoveNext

            objArrayCall.Add(objEnum.Value)

            objCallData = CType(objArrayCall.Item(i), cCallData)


            If Not objCallData.m_sUserId Is Nothing Then
                If sUser = objCallData.m_sUserId Then
                    Return False
                End If

            End If

            If Not objCallData.m_sCallerId Is Nothing Then

                If sUser = objCallData.m_sCallerId Then
                    Return False
                End If

            End If
            i += 1
        End While

        Return True
    End Function
    Public Sub PlayDialToneToCall(ByRef objCallData As cCallData)

        Dim nWavePlayID As Integer = objCallData.m_nQueueDialTonID

        ' -1 marks a call that has no dial-tone wave. Otherwise the call is joined to that wave
        ' through AddCallToSession.
        If nWavePlayID <> -1 Then
            m_objServerExCOM.AddCallToSession(objCallData.m_nCallId, nWavePlayID)
        End If
    End Sub

    Public Sub RemoveQueueCall(ByRef objCallData As cCallData)

        Dim objQueueData As cQueueData
        Dim nIndex As Integer
        objQueueData = FindQueue(objCallData.m_unQueueId)
        If objQueueData Is Nothing Then
            Exit Sub
        End If

        ' IndexOf finds the call by Equals. A call already handed to an agent is not in the list,
        ' and nothing changes.
        nIndex = objQueueData.m_objQueueCallList.IndexOf(objCallData)

        If nIndex <> -1 Then
            objQueueData.m_objQueueCallList.RemoveAt(nIndex)
        End If
    End Sub

    Public Sub DeleteAll()

        Dim objEnum As IDictionaryEnumerator = m_objQueueListINT.GetEnumerator
        Dim objQueueData As cQueueData

        While objEnum.MoveNext
            objQueueData = objEnum.Value

            ' Each queue's wave is unloaded before both tables are cleared.
            m_objServerExCOM.PlayWaveUnLoadFile(objQueueData.m_nQueuePlayWaveId)

        End While

        m_objQueueListTEXT.Clear()
        m_objQueueListINT.Clear()
    End Sub

End Class
