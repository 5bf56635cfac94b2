Imports System.Net.Sockets
Public Class cTelnetClient

    ' Public Variablen
    Public m_objSocket As Socket
    Public m_nClientListIndex As Integer

    ' Private Variablen
    Private m_objTelnetRequest As garmeRo.cTelnetRequest
    Private m_sLoginTelnet As String
    ''' <summary>
    ''' Moves from AUTH_LOGIN to AUTH_PASSWORD to AUTH_DONE. Until it reaches AUTH_DONE, each
    ''' complete line is read as a credential rather than a command, and a failed password sets it
    ''' back to AUTH_LOGIN.
    ''' </summary>
    Private m_nAuthStep As Integer
    Public Const AUTH_LOGIN As Integer = 100
    Public Const AUTH_PASSWORD As Integer = 101
    Public Const AUTH_DONE As Integer = 102
    Private Const RECV_BUFFER_SIZE As Long = 512
    ''' <summary>
    ''' The upper bound is RECV_BUFFER_SIZE, so the array holds 513 bytes, but each receive asks for
    ''' at most 512.
    ''' </summary>
    Private m_sAsyncBuffer(RECV_BUFFER_SIZE) As Byte
    Private Shared m_objLockStatment As New Object

    Public Sub New()
        m_objTelnetRequest = New garmeRo.cTelnetRequest()
        m_nClientListIndex = -1
        m_nAuthStep = AUTH_LOGIN
    End Sub

    Private Sub OnReceive(ByVal ar As IAsyncResult)
        ' OnRequest and CloseSocket lock the same instance. The lock is reentrant, so their nested
        ' locks on this thread do not block.
        SyncLock Me
            Try
                If m_objSocket Is Nothing Then Exit Sub

                ' Zeichen ermitteln
                Dim nChar As Integer = m_objSocket.EndReceive(ar)
                ' Zero bytes from EndReceive means the peer closed the connection.
                If nChar = 0 Then
                    OnDisconnect()
                    Exit Sub
                End If


                ' A False result (BYE) returns without posting another receive, which ends the
                ' read loop. Otherwise the next BeginReceive keeps it going.
                If ReceiveData(System.Text.Encoding.ASCII.GetString(m_sAsyncBuffer, 0, nChar)) = False Then Exit Sub
                m_objSocket.BeginReceive(m_sAsyncBuffer, 0, RECV_BUFFER_SIZE, SocketFlags.None, AddressOf OnReceive, 0)

            Catch objException As SocketException
                ' Any socket error during the receive is treated as a disconnect.
                OnDisconnect()
            End Try
        End SyncLock
    End Sub

    Public Sub OnConnected()

        SendText("Welcome to garmeRo!!" & vbNewLine & vbNewLine & vbNewLine & vbNewLine & "Login:")
        ' m_objSocket must be set before this call; it sends the banner and Login prompt, then
        ' starts the first asynchronous receive.
        m_objSocket.BeginReceive(m_sAsyncBuffer, 0, RECV_BUFFER_SIZE, SocketFlags.None, AddressOf OnReceive, 0)
    End Sub

    Public Sub OnDisconnect()
        CloseSocket()
        ' The socket is closed first, then the shared server instance is told to drop this client.
        cTelnetServer.m_objTelnetServer.OnClientDisconnect(Me)

    End Sub

   
    Public Function OnRequest(ByVal sCommand As String, ByRef objParamList As ArrayList) As Boolean
        SyncLock Me
            ' BYE is matched case-insensitively. Returning False makes ReceiveData stop handling
            ' the remaining buffered lines.
            If String.Compare(sCommand, "BYE", True) = 0 Then
                OnDisconnect()
                Return False

            End If
            cGetCommand.m_objGetCommand.OnTelnetCommand(sCommand, objParamList, Me)
        End SyncLock
        Return True
    End Function

 
    Public Sub OnSuccessToAuth()

        SendText(vbNewLine & "Success!!" & vbNewLine & vbNewLine)
        SendText("")
    End Sub

    Public Sub OnFailToAuth()
        SendText(vbNewLine & "Fail!!" & vbNewLine & vbNewLine)
        m_nAuthStep = AUTH_LOGIN
        SendText("Login:")
    End Sub


    Public Sub SendCommand(ByVal sCommand As String, ByRef objParamList As ArrayList)
        Dim sSendCommand As String = sCommand
        If objParamList Is Nothing = False Then
            For nPos As Integer = 0 To objParamList.Count - 1
                sSendCommand = sSendCommand + " " + objParamList.Item(nPos)
            Next
        End If

        sSendCommand &= vbNewLine
        ' ASCII gives one byte per character, so the string length equals the byte count. For
        ' example, "CMD a b" plus CR LF sends 9 bytes.
        m_objSocket.Send(System.Text.Encoding.ASCII.GetBytes(sSendCommand), 0, sSendCommand.Length, SocketFlags.None)
    End Sub

    Public Sub SendText(ByVal sText As String)
        ' Encoded as UTF-8, unlike SendCommand, so the byte count is taken from the array rather
        ' than the string.
        Dim btSendText() As Byte = System.Text.Encoding.UTF8.GetBytes(sText)
        m_objSocket.Send(btSendText, 0, btSendText.Length, SocketFlags.None)
    End Sub

    Private Sub OnAuthrization(ByVal sData As String)
        Dim sTestData As String = sData
        ' Each credential line passes through mLicense.Decrypt before it is stored as the login or
        ' checked as the password.
        sTestData = mLicense.Decrypt(sTestData)

        sData = ""
        sData = sTestData
        If m_nAuthStep = AUTH_LOGIN Then
            m_nAuthStep = AUTH_PASSWORD
            m_sLoginTelnet = sData
            SendText("Password:")

        ElseIf m_nAuthStep = AUTH_PASSWORD Then
            ' The step is set to AUTH_DONE before the check. OnFailToAuth moves it back to
            ' AUTH_LOGIN, so only a successful check leaves it at AUTH_DONE.
            m_nAuthStep = AUTH_DONE
            If cTelnetServer.m_objTelnetServer.IsAuth(m_sLoginTelnet, sData) Then
                OnSuccessToAuth()

            Else
                OnFailToAuth()
            End If
            m_sLoginTelnet = ""
        End If
    End Sub

    Private Function ReceiveData(ByVal sRecvData As String) As Boolean
        ' Adds the received chunk, with backspaces applied, then takes out complete lines one at a
        ' time.
        m_objTelnetRequest.FillRecvBuffer(sRecvData, Me)
        While True
            Dim sRequest As String = m_objTelnetRequest.FindRequest(Me)
            ' An empty result means either no complete line is buffered or the line was blank. In
            ' both cases the loop stops, and any later buffered lines wait for the next receive.
            If sRequest.Length = 0 Then Exit While

            If m_nAuthStep <> AUTH_DONE Then
                OnAuthrization(sRequest)
                Continue While
            End If

            Dim sCommand As String = ""
            Dim objParamList As New ArrayList
            If m_objTelnetRequest.ParseRequest(sRequest, sCommand, objParamList) = False Then
                Exit While

            End If

            If OnRequest(sCommand, objParamList) = False Then Return False

        End While

        Return True
    End Function

    Public Sub CloseSocket()
        If m_objSocket Is Nothing = False Then

            ' The lock is taken after the null check. Clearing the field makes OnReceive's Nothing
            ' check end any callback that arrives later.
            SyncLock Me

                m_objSocket.Close()
                m_objSocket = Nothing

            End SyncLock
        End If
    End Sub

End Class
