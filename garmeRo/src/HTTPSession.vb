''' <summary>
''' The worker of the provisioning HTTP server. frmHTTPServer opens the listener on ListenIP:80 and
''' runs ProcessThread on its own thread. Each GET is answered with the file of that name under
''' Provisioning\ (cfg&lt;MAC&gt;.xml, cfg&lt;MAC&gt;) or, for the /PhoneBook path the phones are given in
''' P331, under Provisioning\PhoneBook\ (phonebook.xml, gs_phonebook.xml). A missing file gets 404.
''' Every request is logged in frmHTTPServer's list.
''' </summary>
Public Class HTTPSession

    Private m_tcpListener As System.Net.Sockets.TcpListener

    Public Sub New(ByVal tcpListener As System.Net.Sockets.TcpListener)
        m_tcpListener = tcpListener
    End Sub

    ''' <summary>
    ''' Serves one connection after the other until frmHTTPServer sets mThreadAborted. Closing that
    ''' form also stops the listener, and the blocked AcceptTcpClient then throws, which ends the
    ''' loop as well.
    ''' </summary>
    Public Sub ProcessThread()
        Dim objClient As System.Net.Sockets.TcpClient

        Do While frmHTTPServer.m_objHTTPServer.mThreadAborted = 0
            Try
                objClient = m_tcpListener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try

            Try
                ProcessRequest(objClient)
            Catch ex As Exception
                mMain.SaveErrorLog("Modul HTTP Session " + ex.Message.ToString())
            Finally
                objClient.Close()
            End Try
        Loop
    End Sub

    Private Sub ProcessRequest(ByVal objClient As System.Net.Sockets.TcpClient)
        Dim sRequestLine As String
        Dim sHeader As String
        Dim sParts() As String
        Dim sPath As String
        Dim sFolder As String
        Dim sFileName As String
        Dim sFile As String
        Dim sClientIP As String

        ' A phone that connects and sends nothing must not hold the server for long.
        objClient.ReceiveTimeout = 5000
        objClient.SendTimeout = 5000

        Dim objStream As System.Net.Sockets.NetworkStream = objClient.GetStream()
        Dim objReader As New System.IO.StreamReader(objStream, System.Text.Encoding.ASCII)

        sClientIP = CType(objClient.Client.RemoteEndPoint, System.Net.IPEndPoint).Address.ToString()

        ' Request line, e.g. "GET /cfg000b82123456.xml HTTP/1.1", then the headers up to the empty
        ' line. The headers are not needed.
        sRequestLine = objReader.ReadLine()
        If sRequestLine Is Nothing Then Exit Sub
        sHeader = objReader.ReadLine()
        Do While Not sHeader Is Nothing AndAlso sHeader.Length > 0
            sHeader = objReader.ReadLine()
        Loop

        sParts = sRequestLine.Split(" "c)
        If sParts.Length < 2 OrElse sParts(0) <> "GET" Then
            SendResponse(objStream, "501 Not Implemented", "text/html", System.Text.Encoding.ASCII.GetBytes("<html><body>501 Not Implemented</body></html>"))
            ShowMsg(sClientIP & " " & sRequestLine & " -> 501")
            Exit Sub
        End If

        sPath = sParts(1)
        If sPath.IndexOf("?") >= 0 Then sPath = sPath.Substring(0, sPath.IndexOf("?"))
        sPath = System.Uri.UnescapeDataString(sPath).Replace("\", "/")

        ' Only the file name is taken from the request, so no path can leave the Provisioning
        ' folder. The folder part only chooses PhoneBook\ for the phone book path.
        sFolder = sPath.Substring(0, sPath.LastIndexOf("/") + 1)
        sFileName = sPath.Substring(sPath.LastIndexOf("/") + 1)

        sFile = LocalPath & "\Provisioning\"
        If sFolder.ToLower() = "/phonebook/" Then sFile = sFile & "PhoneBook\"

        ' PhoneBook.pck, the phone book database, lies in the same folder and is not served.
        If sFileName.Length = 0 OrElse sFileName.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 _
           OrElse sFileName.ToLower().EndsWith(".pck") Then
            sFile = ""
        Else
            sFile = FindFile(sFile, sFileName)
        End If

        If sFile = "" Then
            SendResponse(objStream, "404 Not Found", "text/html", System.Text.Encoding.ASCII.GetBytes("<html><body>404 Not Found</body></html>"))
            ShowMsg(sClientIP & " GET " & sPath & " -> 404")
            Exit Sub
        End If

        Dim bFile() As Byte = System.IO.File.ReadAllBytes(sFile)
        Dim sContentType As String = "application/octet-stream"
        If sFileName.ToLower().EndsWith(".xml") Then sContentType = "text/xml"

        SendResponse(objStream, "200 OK", sContentType, bFile)
        ShowMsg(sClientIP & " GET " & sPath & " -> 200")
    End Sub

    ''' <summary>
    ''' The MAC goes into cfg&lt;MAC&gt;.xml as typed, while phones may ask for it in other case. The
    ''' name is matched without case, as the Windows file system does. Returns "" when no file
    ''' matches.
    ''' </summary>
    Private Function FindFile(ByVal sFolder As String, ByVal sFileName As String) As String
        If System.IO.File.Exists(sFolder & sFileName) = True Then Return sFolder & sFileName
        If System.IO.Directory.Exists(sFolder) = False Then Return ""

        For Each sFound As String In System.IO.Directory.GetFiles(sFolder)
            If String.Compare(System.IO.Path.GetFileName(sFound), sFileName, True) = 0 Then Return sFound
        Next
        Return ""
    End Function

    Private Sub SendResponse(ByVal objStream As System.Net.Sockets.NetworkStream, ByVal sStatus As String, ByVal sContentType As String, ByVal bBody() As Byte)
        Dim sHead As String

        sHead = "HTTP/1.1 " & sStatus & vbCrLf
        sHead = sHead & "Content-Type: " & sContentType & vbCrLf
        sHead = sHead & "Content-Length: " & bBody.Length.ToString() & vbCrLf
        sHead = sHead & "Connection: close" & vbCrLf & vbCrLf

        Dim bHead() As Byte = System.Text.Encoding.ASCII.GetBytes(sHead)
        objStream.Write(bHead, 0, bHead.Length)
        objStream.Write(bBody, 0, bBody.Length)
        objStream.Flush()
    End Sub

    Private Sub ShowMsg(ByVal sMsg As String)
        ' ShowHTTPMsg invokes the form's thread; once the form is closing there is no list left to
        ' write to.
        If frmHTTPServer.m_objHTTPServer.mThreadAborted <> 0 Then Exit Sub
        Try
            frmHTTPServer.m_objHTTPServer.ShowHTTPMsg(Now.ToString("HH:mm:ss") & " " & sMsg)
        Catch ex As Exception
        End Try
    End Sub

End Class
