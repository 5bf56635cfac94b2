' Wraps one SIP engine object and exposes its calls under the same names, each forwarding its
' arguments and returning the engine's result unchanged. The engine's events reach this class
' through WithEvents and the Handles clauses in the SIP Event section. Most event handlers are
' empty Overridable methods, so a subclass decides what each event does by overriding them. Only
' the two diagnostic handlers do work here, writing the SIP traffic through ShowSystemMessages.
' Lines, users, calls, sessions and waves are all referred to by the integer or string ids that
' the engine hands out and takes back.
Imports VAXTELESERVERSIPLib

Public Class cServerCOM
    ''' <summary>
    ''' Created together with the instance, so each cServerCOM owns its own engine object for its
    ''' whole lifetime; WithEvents is what lets the Handles clauses below bind the engine's events
    ''' to this class.
    ''' </summary>
    Private WithEvents m_objServerSIP As New VaxTeleSIP

    Public Sub SetLicenseKey(ByVal sLicenseKey As String)
        m_objServerSIP.SetLicenseKey(sLicenseKey)
    End Sub


    ''' <summary>
    ''' Passes the realm and the SIP and RTP listen address and port straight to the engine and
    ''' returns the engine's success flag.
    ''' </summary>
    Public Function Initialize(ByVal sDomainRealm As String, ByVal sSIPListenIP As String, ByVal nSIPListenPort As Integer, _
                          ByVal sRTPListenIP As String, ByVal nRTPListenPort As Integer) As Boolean
        Return m_objServerSIP.Initialize(sDomainRealm, sSIPListenIP, nSIPListenPort, sRTPListenIP, nRTPListenPort)
    End Function


    Public Sub UnInitialize()
        m_objServerSIP.UnInitialize()
    End Sub

    ''' <summary>
    ''' Returns the engine's wave id, which PlayWaveStartToSession and PlayWaveUnLoadFile take back;
    ''' the derived class treats -1 as a failed load.
    ''' </summary>
    Public Function PlayWaveLoadFile(ByVal sFileName As String) As Integer
        Return m_objServerSIP.PlayWaveLoadFile(sFileName)
    End Function


    Public Sub PlayWaveUnLoadFile(ByVal nPlayWaveId As Integer)
        m_objServerSIP.PlayWaveUnLoadFile(nPlayWaveId)
    End Sub

    ''' <summary>
    ''' The looping flag goes to the engine unchanged; the derived LoadSystemWaveFile passes True to
    ''' keep a wave repeating on a session it created for that purpose.
    ''' </summary>
    Public Function PlayWaveStartToSession(ByVal nPlayWaveId As Integer, ByVal nSessionId As Integer, ByVal bLoopPlay As Boolean) As Boolean
        Return m_objServerSIP.PlayWaveStartToSession(nPlayWaveId, nSessionId, bLoopPlay)
    End Function


    Public Function PlayWaveStopToSession(ByVal nSessionId As Integer) As Boolean
        Return m_objServerSIP.PlayWaveStopToSession(nSessionId)
    End Function

    Public Function PlayWaveResetToSession(ByVal nSessionId As Integer) As Boolean
        Return m_objServerSIP.PlayWaveResetToSession(nSessionId)
    End Function

    ''' <summary>
    ''' The engine takes the file name first and the session second, the reverse of this method's
    ''' parameter order, so the swap in the call below must be kept if either signature changes.
    ''' </summary>
    Public Function RecordWaveStartToSession(ByVal nSessionId As Integer, ByVal sFileName As String) As Boolean
        Return m_objServerSIP.RecordWaveStartToSession(sFileName, nSessionId)
    End Function


    Public Function RecordWaveStopToSession(ByVal nSessionId As Integer) As Boolean
        Return m_objServerSIP.RecordWaveStopToSession(nSessionId)
    End Function


    Public Function RecordWavePauseToSession(ByVal bEnable As Boolean, ByVal nSessionId As Integer) As Boolean
        Return m_objServerSIP.RecordWavePauseToSession(bEnable, nSessionId)
    End Function

    ''' <summary>
    ''' The engine receives only the login and the password; sCodecList is part of the signature but
    ''' is not passed on.
    ''' </summary>
    Public Function AddUser(ByVal sUserName As String, ByVal sPassword As String, ByVal sCodecList As String) As Boolean
        Return m_objServerSIP.AddUser(sUserName, sPassword)
    End Function


    Public Function AuthClientRegister(ByVal nRegId As Integer) As Boolean
        Return m_objServerSIP.AuthClientRegister(nRegId)
    End Function


    Public Sub RemoveUser(ByVal sUserLogin As String)
        m_objServerSIP.RemoveUser(sUserLogin)
    End Sub


    ''' <summary>
    ''' The line id arrives here as a string, and the derived AddLine converts its integer id with
    ''' CStr before calling. The eight values after the codec list's position go to the engine in
    ''' order, and sCodecList is not forwarded.
    ''' </summary>
    Public Function AddLine(ByVal nLineID As String, ByVal sUserName As String, ByVal sAuthUser As String, ByVal sAuthPwd As String, _
                     ByVal sDisplayName As String, ByVal sDomainRealm As String, ByVal sProxySIP As String, ByVal sOutboundProxySIP As String, _
                     ByVal sCodecList As String) As Boolean
        Return m_objServerSIP.AddLine(nLineID, sUserName, sAuthUser, sAuthPwd, sDisplayName, sDomainRealm, sProxySIP, sOutboundProxySIP)
    End Function

    Public Function RegisterLine(ByVal nLineId As Integer) As Boolean
        Return m_objServerSIP.RegisterLine(nLineId)
    End Function

    Public Function UnRegisterLine(ByVal nLineID As Integer) As Boolean
        Return m_objServerSIP.UnRegisterLine(nLineID)
    End Function


    Public Sub RemoveLine(ByVal nLineID As Integer)
        m_objServerSIP.RemoveLine(nLineID)
    End Sub

    Public Function DialCallToUser(ByVal sCallFrom As String, ByVal sToUserLogin As String, ByVal sCodecList As String, ByVal nTimeOut As Integer) As Integer
        Return m_objServerSIP.DialCallToUser(sCallFrom, sToUserLogin, sCodecList, nTimeOut)
    End Function


    Public Function DialCallToLine(ByVal nLineId As Integer, ByVal sDialNo As String, ByVal sCodecList As String, ByVal nTimeOut As Integer) As Integer
        Return m_objServerSIP.DialCallToLine(nLineId, sDialNo, sCodecList, nTimeOut)
    End Function


    Public Function DialCallToURI(ByVal sFromURI As String, ByVal sToURI As String, ByVal sProxyURI As String, _
                     ByVal sLogin As String, ByVal sLoginPwd As String, ByVal sCodecList As String, _
                     ByVal nTimeOut As Integer) As Integer
        Return m_objServerSIP.DialCallToURI(sFromURI, sToURI, sProxyURI, sLogin, sLoginPwd, sCodecList, nTimeOut)
    End Function

    Public Function EnableDialTone(ByVal nCallId As Integer, ByVal nDialToneId As Integer) As Boolean
        Return m_objServerSIP.EnableDialTone(nCallId, nDialToneId)
    End Function

    Public Function DisableDialTone(ByVal nCallId As Integer) As Boolean
        Return m_objServerSIP.DisableDialTone(nCallId)
    End Function

    ''' <summary>
    ''' The returned session id is the one the play, record and DTMF methods take; the derived
    ''' LoadSystemWaveFile treats -1 as a failure to create a session.
    ''' </summary>
    Public Function CreateSession() As Integer
        Return m_objServerSIP.CreateSession()
    End Function


    ''' <summary>
    ''' Sessions group calls. CloseSession, RemoveCallToSession and GetCallSession below work on the
    ''' same ids.
    ''' </summary>
    Public Function AddCallToSession(ByVal nCallId As Integer, ByVal nSessionId As Integer) As Boolean
        Return m_objServerSIP.AddCallToSession(nCallId, nSessionId)
    End Function


    Public Sub CloseSession(ByVal nSessionId As Integer)
        m_objServerSIP.CloseSession(nSessionId)
    End Sub

    Public Function CloseCall(ByVal nCallId As Integer) As Boolean
        Return m_objServerSIP.CloseCall(nCallId)
    End Function

    Public Function RemoveCallToSession(ByVal nCallId As Integer) As Boolean
        Return m_objServerSIP.RemoveCallToSession(nCallId)
    End Function


    Public Function AcceptCall(ByVal nCallID As Integer, ByVal sCodec As String) As Boolean
        ' The accept timeout is not a parameter; it comes from nOnDialCallTimeOut, a value held
        ' outside this class.
        AcceptCall = m_objServerSIP.AcceptCall(nCallID, sCodec, nOnDialCallTimeOut)
        ' A failure is logged here and still returned to the caller as False, so callers do not
        ' need to log it again.
        If Not AcceptCall Then
            ShowSystemMessages("cServerSIP.AcceptCall() method fails.")
        End If
    End Function


    Public Function SendResponse(ByVal nCallId As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String, ByVal sCodecList As String) As Boolean
        Return m_objServerSIP.SendResponse(nCallId, nStatusCode, sReasonPhrase, sCodecList)
    End Function


    Public Function TransferCallAccept(ByVal nCallId As Integer) As Boolean
        Return m_objServerSIP.TransferCallAccept(nCallId)
    End Function


    Public Function DigitDTMF(ByVal nTypeDTMF As Integer, ByVal nCallId As Integer, ByVal nDigit As Integer) As Boolean
        Return m_objServerSIP.DigitDTMF(nTypeDTMF, nCallId, nDigit)
    End Function


    Public Function DetectDTMF(ByVal nTypeDTMF As Integer, ByVal nSessionId As Integer, ByVal bEnable As Boolean) As Boolean
        Return m_objServerSIP.DetectDTMF(nTypeDTMF, nSessionId, bEnable)
    End Function


    Public Function SendDTMF(ByVal nTypeDTMF As Integer, ByVal nSessionId As Integer, ByVal sDigit As String) As Object
        Return m_objServerSIP.SendDTMF(nTypeDTMF, nSessionId, sDigit)
    End Function


    ''' <summary>
    ''' The same nTickId comes back through OnVaxTeleTick when the tick fires. The derived class
    ''' acts only on TICK_ID_QUEUE.
    ''' </summary>
    Public Function SetVaxTeleTick(ByVal nTickId As Integer, ByVal nElapse As Integer) As Boolean
        Return m_objServerSIP.SetVaxTeleTick(nTickId, nElapse)
    End Function

    Public Function KillVaxTeleTick(ByVal nTickId As Integer) As Boolean
        Return m_objServerSIP.KillVaxTeleTick(nTickId)
    End Function

    Public Function GetCallSession(ByVal nCallId As Integer) As Integer
        Return m_objServerSIP.GetCallSession(nCallId)
    End Function

    '========================================== SIP Event ==================================================

    Public Overridable Sub OnRegisterUser(ByVal sUserLogin As String, ByVal sDomain As String, ByVal nRegId As Integer) Handles m_objServerSIP.OnRegisterUser

    End Sub


    ''' <summary>
    ''' Every handler in this section is Overridable. Because Handles binds the engine event to the
    ''' virtual method, a subclass override runs when the event fires without needing a Handles
    ''' clause of its own.
    ''' </summary>
    Public Overridable Sub OnRegisterUserSuccess(ByVal sUserLogin As String) Handles m_objServerSIP.OnRegisterUserSuccess

    End Sub


    ''' <summary>
    ''' Carries the SIP status code and reason phrase, so an override can report why the
    ''' registration was refused.
    ''' </summary>
    Public Overridable Sub OnLineRegisterFailed(ByVal nLineID As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String) Handles m_objServerSIP.OnLineRegisterFailed

    End Sub

    Public Overridable Sub OnLineRegisterSuccess(ByVal nLineId As Integer) Handles m_objServerSIP.OnLineRegisterSuccess

    End Sub

    ''' <summary>
    ''' cServerExCOM overrides it to update its line list.
    ''' </summary>
    Public Overridable Sub OnLineUnRegisterSuccess(ByVal sLineName As String) Handles m_objServerSIP.OnLineUnRegisterSuccess

    End Sub


    Public Overridable Sub OnIncomingCallFromUser(ByVal nCallId As Integer, ByVal sUserName As String, ByVal sCallFrom As String, ByVal sCallTo As String, _
                                  ByVal sFromURI As String, ByVal sToURI As String, ByVal sFromIP As String, ByVal nFromPort As Integer) Handles m_objServerSIP.OnIncomingCallFromUser

    End Sub


    ''' <summary>
    ''' An anonymous call carries no user name or line id. The derived class works out its origin
    ''' from sFromIP.
    ''' </summary>
    Public Overridable Sub OnIncomingCallAnonymous(ByVal nCallId As Integer, ByVal sCallFrom As String, ByVal sCallTo As String, _
        ByVal sFromURI As String, ByVal sToURI As String, ByVal sFromIP As String, ByVal nFromPort As Integer) Handles m_objServerSIP.OnIncomingCallAnonymous


    End Sub


    Public Overridable Sub OnDialCallConnected(ByVal nCallId As Integer) Handles m_objServerSIP.OnDialCallConnected

    End Sub


    Public Overridable Sub OnAcceptIncomingCallConnected(ByVal nCallId As Integer) Handles m_objServerSIP.OnAcceptIncomingCallConnected

    End Sub


    Public Overridable Sub OnDisconnectCall(ByVal nCallId As Integer) Handles m_objServerSIP.OnDisconnectCall

    End Sub

    Public Overridable Sub OnIncomingCallCancel(ByVal nCallId As Integer) Handles m_objServerSIP.OnIncomingCallCancel

    End Sub

    Public Overridable Sub OnProvisionalResponse(ByVal nCallId As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String) Handles m_objServerSIP.OnProvisionalResponse

    End Sub


    Public Overridable Sub OnIncomingCallFromLine(ByVal nCallId As Integer, ByVal nLineId As Integer, ByVal sCallFrom As String, ByVal sCallTo As String, _
                                  ByVal sFromURI As String, ByVal sToURI As String, ByVal sFromIP As String, ByVal nFromPort As Integer) Handles m_objServerSIP.OnIncomingCallFromLine

    End Sub


    ''' <summary>
    ''' The derived class sends this event to its call session's accept-timeout handling, not to a
    ''' dial-specific path.
    ''' </summary>
    Public Overridable Sub OnDialCallTimeOut(ByVal nCallId As Integer) Handles m_objServerSIP.OnDialCallTimeOut

    End Sub


    Public Overridable Sub OnHoldCall(ByVal nCallId As Integer) Handles m_objServerSIP.OnHoldCall

    End Sub


    Public Overridable Sub OffHoldCall(ByVal nCallId As Integer) Handles m_objServerSIP.OffHoldCall

    End Sub


    Public Overridable Sub OnTransferCallBlind(ByVal nCallId As Integer, ByVal sTransferee As String, ByVal sTransferTo As String, _
                                ByVal sTransferToURI As String) Handles m_objServerSIP.OnTransferCallBlind

    End Sub


    Public Overridable Sub OnTransferCallAttend(ByVal nCallId As Integer, ByVal nTransferToCallId As Integer) Handles m_objServerSIP.OnTransferCallAttend

    End Sub

    Public Overridable Sub OnDigitDetectDTMF(ByVal nSessionId As Integer, ByVal nCallId As Integer, ByVal nDigit As Integer) Handles m_objServerSIP.OnDigitDetectDTMF

    End Sub

    ''' <summary>
    ''' Fires for every tick set with SetVaxTeleTick, so an override has to test nTickId itself.
    ''' </summary>
    Public Overridable Sub OnVaxTeleTick(ByVal nTickId As Integer) Handles m_objServerSIP.OnVaxTeleTick

    End Sub

    Public Overridable Sub OnPlayWaveToSessionDone(ByVal nPlayWaveId As Integer, ByVal nSessionId As Integer) Handles m_objServerSIP.OnPlayWaveToSessionDone

    End Sub

    ''' <summary>
    ''' Not Overridable, so incoming SIP traffic is always written through ShowSystemMessages. The
    ''' sender's port is received but left out of the message.
    ''' </summary>
    Public Sub OnIncomingDiagnostic(ByVal sMsgSIP As String, ByVal sFromIP As String, ByVal sFromPort As String) Handles m_objServerSIP.OnIncomingDiagnostic
        ShowSystemMessages("InDiag " & sMsgSIP & " - " & sFromIP)
    End Sub

    ''' <summary>
    ''' Mirrors the incoming diagnostic: outgoing traffic is logged with the destination IP and
    ''' without the port.
    ''' </summary>
    Public Sub OnOutgoingDiagnostic(ByVal sMsgSIP As String, ByVal sToIP As String, ByVal sToPort As String) Handles m_objServerSIP.OnOutgoingDiagnostic
        ShowSystemMessages("OutDiag " & sMsgSIP & " - " & sToIP)
    End Sub

End Class
