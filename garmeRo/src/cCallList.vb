''' <summary>
''' Tracks calls in a Hashtable keyed by call ID. AddCall and FindCall work by direct key lookup,
''' while FindSessionID scans every entry. GetCallList copies the values into an ArrayList before
''' walking them.
''' </summary>
Public Class cCallList

    Public m_objCallList As New Hashtable(256)

    Public Function AddCall(ByVal nCallId As Integer) As cCallData
        Dim objCallData As New cCallData

        objCallData.m_nCallId = nCallId
        ' Add throws ArgumentException if the call ID is already present.
        m_objCallList.Add(nCallId, objCallData)
        AddCall = objCallData
    End Function

    ''' <summary>
    ''' Removes the entry as RemoveCall does but leaves the caller's reference set.
    ''' </summary>
    Public Sub RemoveRingGroupCall(ByRef objCallData As cCallData)
        m_objCallList.Remove(objCallData.m_nCallId)
    End Sub


    Public Sub RemoveCall(ByRef objCallData As cCallData)
        m_objCallList.Remove(objCallData.m_nCallId)
        ' Through ByRef this clears the caller's own variable.
        objCallData = Nothing
    End Sub


    Public Function FindCall(ByVal nCallId As Integer) As cCallData
        FindCall = m_objCallList(nCallId)
    End Function

    ''' <summary>
    ''' Returns the first match in Hashtable order, which is unspecified, or Nothing if none match.
    ''' A new call's session ID stays -1, so searching for -1 finds any call not yet given one.
    ''' </summary>
    Public Function FindSessionID(ByVal nSessionID As Integer) As cCallData

        Dim nCallListCount As Integer = 0
        Dim objCallData As cCallData = Nothing

        Dim de As DictionaryEntry
        For Each de In m_objCallList
            nCallListCount = de.Key
            objCallData = FindCall(nCallListCount)
            If Not objCallData Is Nothing Then
                If nSessionID = objCallData.m_nSessionId Then
                    FindSessionID = objCallData
                    Exit Function
                End If
            End If
        Next
        FindSessionID = Nothing
    End Function

    Public Sub DeleteAll()

        Dim objEnum As System.Collections.IDictionaryEnumerator
        Dim i As Integer
        Dim al As New ArrayList

        'build the list 
        objEnum = m_objCallList.GetEnumerator
        While objEnum.MoveNext
            'directly use value ? Throws an ex if the 'm_objCallList ' HashTable has changed
            al.Add(objEnum.Value)
        End While

        For i = 0 To (al.Count - 1)
        Next

    End Sub
    Public Function GetCount() As Integer
        GetCount = m_objCallList.Count
    End Function

    Public Sub ShowActiveCalls()
        mMain.ShowSystemMessages("CallList after close = " & CStr(m_objCallList.Count))
    End Sub
    Public Function AktCallsInProgress() As Integer
        AktCallsInProgress = m_objCallList.Count
    End Function

    Public Sub GetCallList()

        Dim objEnum As System.Collections.IDictionaryEnumerator
        Dim i As Integer
        Dim al As New ArrayList

        'build the list 
        objEnum = m_objCallList.GetEnumerator
        While objEnum.MoveNext
            'directly use value ? Throws an ex if the 'm_objCallList' HashTable has changed
            al.Add(objEnum.Value)
        End While

        For i = 0 To (al.Count - 1)
            ' Each call in the copy is passed to ShowCalls in turn.
            ShowCalls(al(i))
        Next

    End Sub

    Public Sub ShowCalls(ByRef objCallData As cCallData)
        If objCallData.m_bConnected = False Then
        Else
        End If
    End Sub

End Class
