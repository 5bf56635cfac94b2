Imports System.Net.Sockets
Public Class cTelnetRequest
    ''' <summary>
    ''' Holds received text across receives until FindRequest takes out a line ending in CR LF.
    ''' </summary>
    Private m_sRecvBuffer As String = ""


    Public Sub FillRecvBuffer(ByVal sRecvBuffer As String, ByRef objTelnetClient As garmeRo.cTelnetClient)

        For nPos As Integer = 0 To sRecvBuffer.Length - 1

            ' Backspace
            If AscW(sRecvBuffer(nPos)) = 8 Then


                If m_sRecvBuffer.Length = 0 Then Continue For


                Dim btSend(1) As Byte

                btSend(0) = 32
                btSend(1) = 8

                objTelnetClient.m_objSocket.Send(btSend, 2, SocketFlags.None)

                m_sRecvBuffer = m_sRecvBuffer.Remove(m_sRecvBuffer.Length - 1, 1)
            Else

                m_sRecvBuffer &= sRecvBuffer(nPos)
            End If

        Next

    End Sub

    Public Function FindRequest(ByRef objTelnetClient As garmeRo.cTelnetClient) As String
        Dim sCommand As String = "garmeRo1:>"

        Dim nPos As Integer = m_sRecvBuffer.IndexOf(vbNewLine)
        If nPos = -1 Then Return ""

        Dim sRequest As String = m_sRecvBuffer.Substring(0, nPos)
        ' Removes nPos + 2 characters so both CR and LF are dropped. For example, "abc\r\nde"
        ' returns "abc" and keeps "de".
        m_sRecvBuffer = m_sRecvBuffer.Remove(0, nPos + 2)
        If sRequest.Length = 0 Then

            ' A blank line sends the prompt again and returns the empty string.
            objTelnetClient.SendText(sCommand)
        End If
        Return sRequest
    End Function

    Public Function ParseRequest(ByVal sRequest As String, ByRef sCommand As String, ByRef objParamList As ArrayList) As Boolean
        Dim nPos As Integer = sRequest.IndexOf(" ")
        If nPos = -1 Then
            sCommand = sRequest
            Return True
        End If

        sCommand = sRequest.Substring(0, nPos)
        sRequest = sRequest.Remove(0, nPos + 1)
        ' SaveServerConfig keeps the rest of the line as one parameter with its spaces intact.
        ' Other commands are split at each single space, so "SET a  b" gives "a", "", "b".
        If String.Compare(sCommand, "SaveServerConfig", True) = 0 Then
            objParamList.Add(sRequest)
            Return True
        End If

        While True
            nPos = sRequest.IndexOf(" ")
            If nPos = -1 Then
                objParamList.Add(sRequest)
                Exit While
            End If

            objParamList.Add(sRequest.Substring(0, nPos))
            sRequest = sRequest.Remove(0, nPos + 1)
        End While

        Return True
    End Function

End Class
