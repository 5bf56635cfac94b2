''' <summary>A SIP message as received: first line, headers (first of each name) and body.</summary>
Public Class SipMessage
    ''' <summary>
    ''' Text keeps the whole datagram so Reply can copy every Via line. Method is set only for
    ''' requests and Status only for responses, so a response has Method Nothing and a request has
    ''' Status 0.
    ''' </summary>
    Public ReadOnly Text, Method, Body As String
    Public ReadOnly Status As Integer
    ''' <summary>
    ''' Header names compare without regard to case, so "call-id" and "Call-ID" are the same key.
    ''' </summary>
    Private ReadOnly Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(text As String)
        Me.Text = text
        ' Splits only at the first blank line, so the body keeps any later blank lines. For
        ' example, an INFO ending "\r\n\r\nSignal=5\r\n" gives Body "Signal=5\r\n".
        Dim parts = text.Split(New String() {vbCrLf & vbCrLf}, 2, StringSplitOptions.None)
        Body = If(parts.Length > 1, parts(1), "")
        Dim lines = parts(0).Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim first = lines(0).Split(" "c)
        ' "SIP/2.0 180 Ringing" gives Status 180, while a request line such as "BYE sip:..." gives
        ' Method "BYE".
        If first(0) = "SIP/2.0" Then Status = CInt(first(1)) Else Method = first(0)
        For Each l In lines.Skip(1)
            Dim c = l.IndexOf(":"c)
            ' Only the first line of each header name is stored. A line without a colon, or one
            ' that starts with a colon, is skipped. The value is everything after the first colon,
            ' so "Contact: <sip:a@h:5>" keeps its port.
            If c > 0 AndAlso Not Headers.ContainsKey(l.Substring(0, c).Trim()) Then Headers(l.Substring(0, c).Trim()) = l.Substring(c + 1).Trim()
        Next
    End Sub

    Default Public ReadOnly Property Header(name As String) As String
        Get
            ' A missing header reads as "" rather than Nothing, so Param and Inner can always work
            ' on the result.
            Return If(Headers.ContainsKey(name), Headers(name), "")
        End Get
    End Property

    ''' <summary>The value of ;name= in a header (tag, branch).</summary>
    Public Function Param(name As String, p As String) As String
        Dim m = RegularExpressions.Regex.Match(Header(name), ";\s*" & p & "=([^;>\s]+)")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Public ReadOnly Property CallId As String
        Get
            Return Header("Call-ID")
        End Get
    End Property
End Class

''' <summary>One dialog as the phone sees it.</summary>
Public Class SipCall
    ''' <summary>
    ''' Target is the Request-URI for requests inside the dialog. Expect and Reply set it from the
    ''' peer's Contact.
    ''' </summary>
    Public CallId, LocalUri, LocalTag, RemoteUri, RemoteTag, Target As String
    ''' <summary>
    ''' Holds the CSeq of the last request sent. InDialog raises it before each request other than
    ''' ACK.
    ''' </summary>
    Public CSeq As Integer = 1
End Class

''' <summary>
''' A fake SIP phone (or a line's proxy) for the tests: a UDP socket on 127.0.0.1 that sends SIP text
''' to the PBX and keeps what comes back. Requests other than INVITE and ACK are answered 200 at once.
''' </summary>
Public Class SipPhone
    Implements IDisposable
    Public ReadOnly User As String
    Public ReadOnly Port As Integer
    Private ReadOnly Sock As UdpClient
    Private ReadOnly Pbx As IPEndPoint
    Private ReadOnly Inbox As New List(Of SipMessage)
    ''' <summary>
    ''' Shared by every phone in the process, so ids from different phones differ in the counter
    ''' part.
    ''' </summary>
    Private Shared Seq As Integer
    ''' <summary>
    ''' The only SDP this phone offers or answers with. Hold swaps its sendrecv attribute.
    ''' </summary>
    Public Const Sdp As String = "v=0" & vbCrLf & "o=- 1 1 IN IP4 127.0.0.1" & vbCrLf & "s=-" & vbCrLf & "c=IN IP4 127.0.0.1" & vbCrLf &
        "t=0 0" & vbCrLf & "m=audio 4000 RTP/AVP 0" & vbCrLf & "a=sendrecv" & vbCrLf

    Public Sub New(user As String, pbxPort As Integer)
        Me.User = user
        ' Port 0 lets the system choose a free loopback port. The next line reads it back for the
        ' Via and Contact headers.
        Sock = New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
        Port = CType(Sock.Client.LocalEndPoint, IPEndPoint).Port
        Pbx = New IPEndPoint(IPAddress.Loopback, pbxPort)
        ' A background thread does not keep the process alive. It runs until Receive throws.
        Dim t As New Thread(AddressOf Receive) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Receive()
        Try
            Do
                Dim ep As IPEndPoint = Nothing
                Dim m As New SipMessage(Encoding.UTF8.GetString(Sock.Receive(ep)))
                ' BYE, INFO and other requests apart from INVITE and ACK get a 200 before they are
                ' queued. They are still queued, so Expect can find them.
                If m.Method IsNot Nothing AndAlso m.Method <> "INVITE" AndAlso m.Method <> "ACK" Then Reply(m, 200)
                SyncLock Inbox
                    Inbox.Add(m)
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Send(text As String)
        Dim b = Encoding.UTF8.GetBytes(text)
        Sock.Send(b, b.Length, Pbx)
    End Sub

    Private Shared Function NextId() As String
        ' Gives ids like "t7x123456". These serve as Call-IDs, tags and Via branches.
        Return "t" & Interlocked.Increment(Seq) & "x" & Environment.TickCount
    End Function

    Private Function Uri(user As String) As String
        Return "sip:" & user & "@127.0.0.1"
    End Function

    Private Function Tail(extra As String, body As String, kind As String) As String
        ' Content-Length counts UTF-8 bytes. Content-Type is written only when there is a body.
        Return extra & If(body = "", "", "Content-Type: " & kind & vbCrLf) & "Content-Length: " & Encoding.UTF8.GetByteCount(body) & vbCrLf & vbCrLf & body
    End Function

    Private Function Request(method As String, ruri As String, from As String, [to] As String, callId As String, cseq As Integer,
                             Optional extra As String = "", Optional body As String = "", Optional kind As String = "application/sdp") As String
        ' Every request, ACK included, gets a new branch.
        Return method & " " & ruri & " SIP/2.0" & vbCrLf & "Via: SIP/2.0/UDP 127.0.0.1:" & Port & ";branch=z9hG4bK" & NextId() & ";rport" & vbCrLf &
            "Max-Forwards: 70" & vbCrLf & "From: " & from & vbCrLf & "To: " & [to] & vbCrLf & "Call-ID: " & callId & vbCrLf &
            "CSeq: " & cseq & " " & method & vbCrLf & "Contact: <sip:" & User & "@127.0.0.1:" & Port & ">" & vbCrLf & Tail(extra, body, kind)
    End Function

    Public Sub Register(Optional expires As Integer = 3600)
        ' Each REGISTER has a new Call-ID and From tag and CSeq 1. The extra text carries the
        ' Expires header, for example "Expires: 0".
        Send(Request("REGISTER", "sip:127.0.0.1:" & Pbx.Port, "<" & Uri(User) & ">;tag=" & NextId(), "<" & Uri(User) & ">", NextId(), 1, "Expires: " & expires & vbCrLf))
    End Sub

    ''' <summary>Calls number through the PBX; the phone's user is the caller.</summary>
    Public Function Invite(number As String) As SipCall
        ' Target points at the PBX port until a final response's Contact replaces it in Expect.
        ' RemoteTag stays Nothing until then.
        Dim c As New SipCall With {.CallId = NextId(), .LocalUri = Uri(User), .LocalTag = NextId(), .RemoteUri = Uri(number), .Target = "sip:" & number & "@127.0.0.1:" & Pbx.Port}
        Send(Request("INVITE", c.Target, "<" & c.LocalUri & ">;tag=" & c.LocalTag, "<" & c.RemoteUri & ">", c.CallId, 1, "", Sdp))
        Return c
    End Function

    ''' <summary>A request inside the dialog (BYE, INFO, REFER, a re-INVITE, ACK to the INVITE's 200).</summary>
    Public Sub InDialog(c As SipCall, method As String, Optional extra As String = "", Optional body As String = "", Optional kind As String = "application/sdp")
        ' ACK is always sent with CSeq 1, the number Invite uses. Other requests raise the counter
        ' first, so the first BYE after Invite carries 2.
        If method <> "ACK" Then c.CSeq += 1
        Send(Request(method, c.Target, "<" & c.LocalUri & ">;tag=" & c.LocalTag, "<" & c.RemoteUri & ">" & If(c.RemoteTag Is Nothing, "", ";tag=" & c.RemoteTag),
                     c.CallId, If(method = "ACK", 1, c.CSeq), extra, body, kind))
    End Sub

    Public Sub Digit(c As SipCall, d As String)
        InDialog(c, "INFO", "", "Signal=" & d & vbCrLf & "Duration=160" & vbCrLf, "application/dtmf-relay")
    End Sub

    Public Sub Hold(c As SipCall, hold As Boolean)
        ' Sends a re-INVITE with a=sendonly to hold and a=sendrecv to resume.
        InDialog(c, "INVITE", "", Sdp.Replace("sendrecv", If(hold, "sendonly", "sendrecv")))
    End Sub

    ''' <summary>Answers a request (an INVITE with a status, 200 with SDP) and returns the dialog it makes.</summary>
    Public Function Reply(req As SipMessage, status As Integer) As SipCall
        ' Keeps the request's To tag if it has one; otherwise it makes a new tag.
        Dim tag As String = If(req.Param("To", "tag"), NextId())
        ' Every status other than 200 and 180, such as 486 or 404, gets "Busy Here" as its reason
        ' phrase.
        Dim sb As New StringBuilder("SIP/2.0 " & status & " " & If(status = 200, "OK", If(status = 180, "Ringing", "Busy Here")) & vbCrLf)
        For Each l In req.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
            ' Reads Via from the raw text because Headers keeps only the first Via.
            If l.StartsWith("Via:") Then sb.Append(l).Append(vbCrLf)
        Next
        ' Adds ";tag=" only when the request had no To tag.
        sb.Append("From: " & req("From") & vbCrLf & "To: " & req("To") & If(req.Param("To", "tag") Is Nothing, ";tag=" & tag, "") & vbCrLf &
                  "Call-ID: " & req.CallId & vbCrLf & "CSeq: " & req("CSeq") & vbCrLf & "Contact: <sip:" & User & "@127.0.0.1:" & Port & ">" & vbCrLf)
        ' Only a 200 to an INVITE carries SDP. Every other reply has Content-Length 0.
        Dim answer As Boolean = status = 200 AndAlso req.Method = "INVITE"
        sb.Append(Tail("", If(answer, Sdp, ""), "application/sdp"))
        Send(sb.ToString())
        Dim contact = req("Contact")
        ' Builds the dialog from this phone's side: the request's To becomes local, its From
        ' becomes remote, and the caller's Contact becomes the target. CSeq 100 makes this phone's
        ' first request 101.
        Return New SipCall With {.CallId = req.CallId, .LocalTag = tag, .LocalUri = Inner(req("To")), .RemoteUri = Inner(req("From")),
                                 .RemoteTag = req.Param("From", "tag"), .Target = Inner(contact), .CSeq = 100}
    End Function

    Private Shared Function Inner(v As String) As String
        Dim a = v.IndexOf("<"c), b = v.IndexOf(">"c)
        Return If(a >= 0 AndAlso b > a, v.Substring(a + 1, b - a - 1), v.Split(";"c)(0).Trim())
    End Function

    ''' <summary>
    ''' Takes the first message received that is the method or status named ("INVITE", "180", "200"),
    ''' in dialog c when given; a response's To tag becomes the dialog's remote tag.
    ''' </summary>
    Public Function Expect(what As String, Optional c As SipCall = Nothing, Optional seconds As Integer = 10) As SipMessage
        Dim until = Now.AddSeconds(seconds)
        Do
            SyncLock Inbox
                ' Matches either the method or the status text, so "200" finds a 200 to any
                ' request. Inbox keeps arrival order, so the oldest match wins.
                Dim m = Inbox.FirstOrDefault(Function(x) (x.Method = what OrElse x.Status.ToString() = what) AndAlso (c Is Nothing OrElse x.CallId = c.CallId))
                If m IsNot Nothing Then
                    Inbox.Remove(m)
                    ' Only final responses (200 and above) set the remote tag and target, so a
                    ' 180's tag and Contact are not taken.
                    If c IsNot Nothing AndAlso m.Status >= 200 AndAlso m.Param("To", "tag") IsNot Nothing Then c.RemoteTag = m.Param("To", "tag")
                    If c IsNot Nothing AndAlso m.Status >= 200 AndAlso m("Contact") <> "" Then c.Target = Inner(m("Contact"))
                    Return m
                End If
            End SyncLock
            ' The timeout is checked after each scan, so a message that is already waiting is
            ' returned even when seconds is 0.
            If Now > until Then Throw New TimeoutException(User & ": no " & what & " in " & seconds & " s")
            ' Polls every 20 ms outside the lock, so Receive can add messages between scans.
            Thread.Sleep(20)
        Loop
    End Function

    ''' <summary>Whether a message of that kind has come (without taking it).</summary>
    Public Function Has(what As String) As Boolean
        SyncLock Inbox
            ' Unlike Expect, this ignores Call-ID and leaves the message in Inbox.
            Return Inbox.Any(Function(x) x.Method = what OrElse x.Status.ToString() = what)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the socket makes the blocked Receive call throw, which ends the receiving
        ' thread.
        Sock.Close()
    End Sub
End Class
