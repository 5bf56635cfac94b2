Imports System.Net
Imports System.Net.Sockets
Imports ADODB
Public Class cTelnetServer
    ''' <summary>
    ''' Set by the constructor to the most recently created instance, giving shared access to the
    ''' server without passing a reference around.
    ''' </summary>
    Public Shared m_objTelnetServer As cTelnetServer
    Public m_sLoginTelnet As String = ""
    Public m_sPwdTelnet As String = ""
    ''' <summary>
    ''' Connected cTelnetClient objects. Accept, stop, disconnect and broadcast all touch it under
    ''' SyncLock Me.
    ''' </summary>
    Private m_objClientList As New ArrayList()
    Private m_objSocket As Socket = Nothing
    Private SQL As String = ""

    Public Sub New()
        m_objTelnetServer = Me
        m_sLoginTelnet = ""
        m_sPwdTelnet = ""
    End Sub

    Private Sub OnServerAccept(ByVal ar As IAsyncResult)

        Dim oClientTelnet As cTelnetClient

        SyncLock Me

            ' StopServer sets the socket to Nothing under the same lock, so a callback that fires
            ' after a stop ends here instead of using a closed socket.
            If m_objSocket Is Nothing Then Exit Sub

            ' Any failure while accepting or connecting a client is swallowed. The listener is
            ' re-armed after the Try in every case that reaches it, so one bad connection does not
            ' stop further accepts.
            Try
                oClientTelnet = New cTelnetClient()

                ' Accept the client connection
                oClientTelnet.m_objSocket = m_objSocket.EndAccept(ar)

                ' Set the m_nClientListIndex 
                oClientTelnet.m_nClientListIndex = m_objClientList.Add(oClientTelnet)


                ' Notify the client object that it's connected
                oClientTelnet.OnConnected()
            Catch ex As Exception
            End Try

            ' Reset the listening socket (allow another connection)
            m_objSocket.BeginAccept(AddressOf OnServerAccept, m_objSocket)
        End SyncLock

    End Sub


    ''' <summary>
    ''' Restarts listening. StopServer first drops any current listener and its clients, then the
    ''' socket binds TCP port 4332 on the address typed in frmStart.txtListenIP, or on all
    ''' interfaces when that box is blank. Returns False if binding fails or the address can't be
    ''' parsed, for example "10.0.0" raises FormatException.
    ''' </summary>
    Public Function StartServer() As Boolean
        Dim sIPAdd As String = ""
        Dim sPort As String = ""

        sIPAdd = frmStart.txtListenIP.Text
        sPort = "4332"

        StopServer()

        ' Create the socket object and start listening for client connections

        m_objSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            Dim oAddr As IPAddress = IPAddress.Any
            If sIPAdd.Trim() <> "" Then oAddr = IPAddress.Parse(sIPAdd.Trim())
            ' sPort is converted implicitly from String to the Integer port number.
            Dim oEndPoint As New IPEndPoint(oAddr, sPort)
            m_objSocket.Bind(oEndPoint)
            ' Up to 100 pending connections may queue before being accepted.
            m_objSocket.Listen(100)
            m_objSocket.BeginAccept(AddressOf OnServerAccept, m_objSocket)

        Catch ex As SocketException
            Return False
        Catch ex As FormatException
            Return False
        End Try

        Call LogStatus("Remote Server Started")
        Return True
    End Function

    ''' <summary>
    ''' Looks up the admin row by name, with single quotes doubled so the name stays a literal
    ''' inside the SQL. It then decrypts the stored password and requires exact, case-sensitive
    ''' equality of both name and password.
    ''' </summary>
    Public Function IsAuth(ByVal sLogin As String, ByVal sPassword As String) As Boolean 'Admin connexion
        Dim strSettings As String
        Dim strPassword As String = ""
        Dim sName As String = ""

        Admin = New ADODB.Recordset
        SQL = "select * from Admin_Table"
        SQL = SQL & " Where AdminName = '" & Replace(sLogin, "'", "''") & "'"
        Admin.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Try
            If Admin.EOF = False Then
                strSettings = Trim(Admin.Fields("Password").Value.ToString)
                strPassword = Decrypt(strSettings)
                sName = Trim(Admin.Fields("AdminName").Value.ToString)
            End If
        Finally
            ' Closes the recordset even if reading or decrypting throws.
            Admin.Close()
        End Try
        If sName = sLogin And strPassword = sPassword Then Return True Else Return False
    End Function

    Public Sub StopServer()
        Dim i As Integer

        ' Lock the instance of this class
        SyncLock Me

            ' If the socket is nothing then we aren't listening for connections
            If m_objSocket IsNot Nothing Then

                ' Close the socket
                m_objSocket.Close()
                ' Clearing the reference is what tells pending accept callbacks that the server
                ' has stopped.
                m_objSocket = Nothing

                ' Close all client sockets (not handling individual socket exceptions)
                Dim oClient As cTelnetClient
                For i = 0 To m_objClientList.Count - 1

                    ' Get the CClient object
                    oClient = DirectCast(m_objClientList.Item(i), cTelnetClient)

                    ' Close the socket
                    oClient.CloseSocket()

                Next

                ' Clear the client list
                m_objClientList.Clear()
                Call LogStatus("Telnet Server Stopped")
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Removes a departing client under the same lock used for adds, so a concurrent accept or stop
    ''' never sees a half-changed list.
    ''' </summary>
    Public Sub OnClientDisconnect(ByRef objTelnetClient As cTelnetClient)

        ' Remove the client object from the list
        SyncLock Me
            m_objClientList.Remove(objTelnetClient)
        End SyncLock

    End Sub

    Public Sub SendCommandToAll(ByVal sCommand As String, ByRef objParamList As ArrayList)

        ' Call SendCommand() on all connected client objects
        Dim oClient As cTelnetClient
        Dim oClients() As Object

        SyncLock Me
            ' Copies the list under the lock and sends outside it. A slow send therefore doesn't
            ' block accepts, and a client removed during the broadcast doesn't disturb the loop.
            ' Every client receives the same objParamList.
            oClients = m_objClientList.ToArray()
        End SyncLock

        For i As Integer = 0 To oClients.Length - 1
            oClient = DirectCast(oClients(i), cTelnetClient)
            oClient.SendCommand(sCommand, objParamList)
        Next

    End Sub

    Public Sub GetUserList()
        Dim oClient As cTelnetClient

        For i As Integer = 0 To m_objClientList.Count - 1
            oClient = DirectCast(m_objClientList.Item(i), cTelnetClient)
        Next
    End Sub

End Class
