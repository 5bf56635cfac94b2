' Connects to a fixed TCP server, logs in by answering its Login: and Password: prompts, and then
' turns the text lines it receives into commands for the registration form. Connect opens the
' socket and blocks the calling thread while OnReceive, running on socket callback threads,
' appends incoming bytes to m_sRecvBuffer and passes them to ReceiveData. ReceiveData sends the
' data to OnAuthrization until the login step reaches AUTH_DONE, then takes CRLF-terminated lines
' with FindRequest, splits them with ParseRequest and dispatches them through OnRequest.
' m_nAuthStep and m_nAuthStatus are the state shared between the waiting Connect loop and the
' receive callbacks.
Imports System.Net.Sockets
Public Class cRegisterClient
    ''' <summary>
    ''' Login steps held in m_nAuthStep; OnAuthrization moves them in the order LOGIN, PASSWORD,
    ''' WAIT, DONE.
    ''' </summary>
    Const AUTH_LOGIN As Long = 100
    Const AUTH_PASSWORD As Long = 101
    Const AUTH_WAIT As Long = 102
    Const AUTH_DONE As Long = 103

    ' статусы
    Const AUTH_STATUS_SUCCESS As Long = 103
    ''' <summary>
    ''' AUTH_STATUS_SUCCESS has the same value, 103, as AUTH_DONE, so the final check in Connect,
    ''' which compares the status with AUTH_DONE, passes after a successful login; FAIL also stops
    ''' OnReceive from starting another receive.
    ''' </summary>
    Const AUTH_STATUS_FAIL As Long = 104
    Const AUTH_STATUS_WAIT As Long = 105

    Private m_objSocket As Socket = Nothing
    Private m_sLoginTelnet As String
    Private m_sPasswordTelnet As String

    ''' <summary>
    ''' Received text not yet consumed; it grows across callbacks until a prompt is seen or a full
    ''' CRLF-terminated line can be taken out.
    ''' </summary>
    Private m_sRecvBuffer As String
    Private m_nAuthStep As Integer
    Private m_nAuthStatus As Integer

    Const RECV_BUFFER_SIZE As Long = 512
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 513 bytes while each receive asks for at most
    ''' 512.
    ''' </summary>
    Private m_sAsyncBuffer(RECV_BUFFER_SIZE) As Byte

    Private Sub OnReceive(ByVal ar As IAsyncResult)

        ' The lock stops this callback from running at the same time as CloseSocket, which sets
        ' the socket to Nothing under the same lock.
        SyncLock Me
            If m_objSocket Is Nothing Then ' socket destroed by Close
                Return
            End If

            Dim numBytes As Integer

            Try
                numBytes = m_objSocket.EndReceive(ar)

                ' Zero bytes from EndReceive means the remote side closed the connection.
                If numBytes = 0 Then
                    OnDisconnect()
                    Return
                End If

                m_sRecvBuffer += System.Text.Encoding.ASCII.GetString(m_sAsyncBuffer, 0, numBytes)
                ' The server prompt is removed so it never reaches the login checks or the request
                ' parser.
                m_sRecvBuffer = m_sRecvBuffer.Replace("VaxTele:>", "")

                ' проверка на наличие в буфере хотя бы одной команды
                ReceiveData()

                ' Another receive is started after every callback unless login failed, so no more
                ' data is read after a failed login.
                If m_nAuthStatus <> AUTH_STATUS_FAIL Then
                    m_objSocket.BeginReceive(m_sAsyncBuffer, 0, RECV_BUFFER_SIZE, SocketFlags.None, AddressOf OnReceive, 0)
                End If
            Catch se As SocketException
                OnDisconnect()
            End Try

        End SyncLock
    End Sub
    ''' <summary>
    ''' Takes as many complete requests as the buffer holds. During login it passes the whole buffer
    ''' to OnAuthrization once and returns, so the next login step waits for the next receive.
    ''' </summary>
    Private Sub ReceiveData()

        Dim sRequest As String
        While True

            If m_nAuthStep <> AUTH_DONE Then
                OnAuthrization(m_sRecvBuffer)
                Return
            End If

            sRequest = FindRequest()
            If sRequest.Length = 0 Then
                Return
            End If

            Dim sCommand As String = ""
            Dim objParamList As ArrayList = New ArrayList()

            If Not ParseRequest(sRequest, sCommand, objParamList) Then
                Return
            End If

            OnRequest(sCommand, objParamList)
        End While

    End Sub
    ''' <summary>
    ''' BYE closes the connection here; every other command goes with its parameters to the
    ''' registration form's OnTelnetCommand.
    ''' </summary>
    Private Sub OnRequest(ByVal sCommand As String, ByRef objParamList As ArrayList)

        ' отключение от сервера

        If String.Compare(sCommand, "BYE", True) = 0 Then
            OnDisconnect()
            Return
        End If

        ' обработка команд, полученных от сервера, 
        ' плюс исходящие 

        frmRegister.m_objRegisterForm.OnTelnetCommand(sCommand, objParamList)

    End Sub

    ''' <summary>
    ''' Blocks the caller for up to about 3.1 seconds for the TCP connection and about 8.2 more for
    ''' the login exchange, then shows a message and returns True only when login succeeded.
    ''' </summary>
    Public Function Connect() As Boolean
        Dim strUse1 As String

        Dim TelAdress As String = ""
        Dim TelPort As String = ""
        Dim TelLogin As String = ""
        Dim TelPassword As String = ""

        ' Host, port and credentials are stored as encoded text and passed through Decrypt before
        ' use.
        TelAdress = "p8Nwoc08hNWobJNXvzF98ykp0glNI+NBVcGvM5ZI/S4="
        TelPort = "hQqcqVhB97U3Caqo2V1BFuDnVpwGcbc/Hr0uGxyQJII="
        TelLogin = "oCIIfc6uB3vOPnI0DBhnduj8A5VnC7mCMSMWpSM0+nU6wW20vvrt8qitsWcnwH4N"
        TelPassword = "ETjMGcxSoGi0kMtYthj8/j782Qk30GZOKR3wgUZXrw3="
        strUse1 = TelAdress

        TelAdress = Decrypt(strUse1)

        strUse1 = TelPort
        TelPort = Decrypt(strUse1)
        strUse1 = TelLogin
        TelLogin = Decrypt(strUse1)
        strUse1 = TelPassword
        TelPassword = Decrypt(strUse1)


        Dim sLogin As String, sPassword As String

        ' 1-я ступень проверки:
        ' проверка устанвки TCP соединения

        ' закрытие сокета
        CloseSocket()

        ' создание сокета
        m_objSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, _
        ProtocolType.Tcp)

        ' The port is passed as text and converted to Integer implicitly. A port or host that
        ' cannot be used (Mono resolves the host here) leaves the socket unconnected, so the wait
        ' below ends in the connect failure message.
        Try
            m_objSocket.BeginConnect(TelAdress, TelPort, Nothing, 0)
        Catch ex As Exception
        End Try

        ' Polls Connected every 100 ms; n reaches 31 after 31 sleeps, so the wait ends after about
        ' 3.1 seconds without a connection.
        Dim n As Integer = 0
        While True
            System.Threading.Thread.Sleep(100)
            If m_objSocket.Connected Then
                Exit While
            End If

            n = n + 1
            If n > 30 Then
                Exit While
            End If

        End While

        ' On failure OnDisconnect closes the socket, and CloseSocket leaves the status at
        ' AUTH_STATUS_FAIL.
        If (Not m_objSocket.Connected) Then
            Connect = False
            MessageBox.Show(strCaptionTexts(1332), "garmeRo Connect", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OnDisconnect()
            Exit Function
        End If


        ' 2-я ступень проверки:
        ' попытка авторизировать юзера
        sLogin = TelLogin
        sPassword = TelPassword


        m_sLoginTelnet = sLogin
        m_sPasswordTelnet = sPassword
        ' The state is set before BeginReceive so the first callback already sees the login step,
        ' and clearing the buffer drops text left from an earlier session.
        m_nAuthStep = AUTH_LOGIN
        m_nAuthStatus = AUTH_STATUS_WAIT

        m_sRecvBuffer = ""
        m_objSocket.BeginReceive(m_sAsyncBuffer, 0, RECV_BUFFER_SIZE, SocketFlags.None, AddressOf OnReceive, 0)

        n = 0
        ' OnReceive changes m_nAuthStatus on another thread. This loop polls it every 200 ms for
        ' up to 41 sleeps, about 8.2 seconds. A timeout leaves the status at WAIT, which is not
        ' AUTH_DONE, so it is reported as failure.
        While True
            System.Threading.Thread.Sleep(200)
            If m_nAuthStatus <> AUTH_STATUS_WAIT Then
                Exit While
            End If

            n = n + 1
            If n > 40 Then
                Exit While
            End If

        End While

        If m_nAuthStatus <> AUTH_DONE Then
            Connect = False
            MessageBox.Show(strCaptionTexts(1332), "garmeRo Connect", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Connect = True
            MessageBox.Show(strCaptionTexts(1342), "garmeRo Connect", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


    End Function
    ' поиск запроса в принятых данных

    Public Function FindRequest() As String
        ' The whole buffer is passed through Decrypt and replaced by the result. Then the text
        ' before the first CRLF is removed and returned without the CRLF. If there is no CRLF, an
        ' empty string is returned and the text stays for the next call. For example, if Decrypt
        ' leaves "A b" CRLF "C", the call returns "A b" and keeps "C".
        Dim TmpBuffer As String = ""
        If m_sRecvBuffer <> "" Then
            TmpBuffer = m_sRecvBuffer
            TmpBuffer = Decrypt(TmpBuffer)
            m_sRecvBuffer = ""
            m_sRecvBuffer = TmpBuffer
        End If

        Dim nIndex As Integer
        nIndex = m_sRecvBuffer.IndexOf(vbCrLf)
        If nIndex = -1 Then
            Return ""
        End If

        FindRequest = m_sRecvBuffer.Substring(0, nIndex)
        m_sRecvBuffer = m_sRecvBuffer.Remove(0, nIndex + 2)

    End Function
    ''' <summary>
    ''' Each step looks for its prompt anywhere in sData; without it the buffer is kept so later
    ''' data can complete the prompt. When the prompt is found, the reply is sent, the buffer is
    ''' cleared and the step advances. In WAIT, a non-empty reply containing Success completes
    ''' login; any other reply sets FAIL and resets the step to LOGIN.
    ''' </summary>
    Public Sub OnAuthrization(ByVal sData As String)

        ' попытка авторизации
        If m_nAuthStep = AUTH_LOGIN Then

            ' ждем приглашение на ввод логина ...

            If sData.IndexOf("Login:") = -1 Then
                Return
            End If

            ' ... и пытаемся заголиниться

            m_nAuthStep = AUTH_PASSWORD
            SendCommand(m_sLoginTelnet, Nothing)
            m_sRecvBuffer = ""

            Return
        End If

        ' ввод пароля
        If m_nAuthStep = AUTH_PASSWORD Then

            ' ждем приглашение на ввод пароля ...

            If sData.IndexOf("Password:") = -1 Then
                Return
            End If

            ' ... и пытаемся залогинится

            m_nAuthStep = AUTH_WAIT
            SendCommand(m_sPasswordTelnet, Nothing)
            m_sRecvBuffer = ""

            Return
        End If

        ' ждем авторизации

        If m_nAuthStep = AUTH_WAIT And sData.Length <> 0 Then

            m_sRecvBuffer = ""

            ' проверка пароля
            If sData.IndexOf("Success") = -1 Then

                ' ошибка авторизации

                m_nAuthStep = AUTH_LOGIN
                m_nAuthStatus = AUTH_STATUS_FAIL

            Else

                m_nAuthStep = AUTH_DONE
                m_nAuthStatus = AUTH_STATUS_SUCCESS

            End If
        End If


    End Sub
    ' отладка запросов
    ' выходные параметры : разобранные команда и параметры запроса
    ' функция возвращает 1 в случае успешной обработки 
    Private Function ParseRequest(ByVal sRequest As String, ByRef sCommand As String, ByRef objParamList As ArrayList) As Boolean

        ' The first word is the command and each following space-separated piece is one parameter,
        ' so two spaces in a row give an empty parameter. For example, "SET a b" gives command SET
        ' and parameters a and b. Return 1 converts to True on every path.
        Dim nIndex As Integer

        ' поиск пробела - разделителя команды и параметров
        nIndex = sRequest.IndexOf(" ")

        ' если пробел не найден, то все сообщение - это команда
        If nIndex = -1 Then
            sCommand = sRequest
            Return 1
        End If

        sCommand = sRequest.Substring(0, nIndex)
        sRequest = sRequest.Remove(0, nIndex + 1)

        ' специальное условие для комманды RegisterPBX

        If String.Compare(sCommand, "RegisterPBX", True) = 0 Then
            ' For RegisterPBX the whole rest of the line, spaces included, is kept as one
            ' parameter.
            objParamList.Add(sRequest)
            Return 1
        End If

        ' выделение параметров

        While True

            ' поиск пробела с неуловимый разделитель параметра
            nIndex = sRequest.IndexOf(" ")

            ' если пробел не найден, то все сообщение - это последний параметр
            If nIndex = -1 Then
                objParamList.Add(sRequest)
                Exit While
            End If

            ' выделение параметра
            objParamList.Add(sRequest.Substring(0, nIndex))
            sRequest = sRequest.Remove(0, nIndex + 1)
        End While

        Return 1

    End Function

    ''' <summary>
    ''' Joins the command and parameters with single spaces, adds CRLF and passes the line through
    ''' Encrypt before sending it as ASCII. The byte count is the string length, which matches
    ''' because ASCII gives one byte per character. Send errors are caught, so the caller gets no
    ''' sign of failure.
    ''' </summary>
    Public Sub SendCommand(ByVal sCommand As String, ByRef objParamList As ArrayList)
        Dim Use3 As String = ""

        Dim sRequest As String = sCommand

        If Not objParamList Is Nothing Then
            For i As Integer = 0 To objParamList.Count - 1
                sRequest = sRequest + " " + objParamList(i)
            Next
        End If
        sRequest = sRequest + vbCrLf

        Use3 = sRequest

        sRequest = Encrypt(Use3)
        Try
            m_objSocket.Send(System.Text.Encoding.ASCII.GetBytes(sRequest), 0, sRequest.Length, SocketFlags.None)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets FAIL even when no socket exists, so a waiting Connect loop ends and OnReceive, which
    ''' finds Nothing under the lock, stops reading.
    ''' </summary>
    Sub CloseSocket()
        If Not (m_objSocket Is Nothing) Then
            SyncLock Me
                m_objSocket.Close()
                m_objSocket = Nothing
            End SyncLock
        End If
        m_nAuthStatus = AUTH_STATUS_FAIL
    End Sub
    ''' <summary>
    ''' Called on BYE, on a closed or failed receive and on connect failure; any exception while
    ''' closing is shown in a message box.
    ''' </summary>
    Public Sub OnDisconnect()

        Try
            CloseSocket()
            m_objSocket = Nothing
        Catch ex As Exception
            m = "Error Code 205 " & vbCrLf
            m = m + ex.ToString
            MsgBox(m)
        End Try

    End Sub
End Class
