Imports ADODB
Public Class cGeneralCMD
    ''' <summary>
    ''' Shared by all three handlers, and each one overwrites it before opening its recordset, so it
    ''' holds only the last query text.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' Routes a command name from a remote client to its handler, comparing case-insensitively so
    ''' that "getserverconfig" also matches. Any other name is ignored and gets no reply. Only
    ''' SaveServerConfig reads objParamList.
    ''' </summary>
    Public Sub GetGeneralForm(ByVal sCommand As String, ByRef objParamList As ArrayList, ByRef objTelnetClient As cTelnetClient)
        If String.Compare(sCommand, "GetServerConfig", True) = 0 Then
            Call GetServerConfig(objTelnetClient)
        ElseIf String.Compare(sCommand, "SaveServerConfig", True) = 0 Then
            Call SaveServerConfig(objParamList, objTelnetClient)
        ElseIf String.Compare(sCommand, "GetLanguage", True) = 0 Then
            Call GetLanguage(objTelnetClient)
        Else
        End If



    End Sub


    ''' <summary>
    ''' Replies with the stored language as the single parameter "MainForm,&lt;Language&gt;", read
    ''' from the row with DNu = 1. If that row is absent, nothing is sent.
    ''' </summary>
    Sub GetLanguage(ByRef objTelnetClient As cTelnetClient)
        Dim arrParam As ArrayList = New ArrayList()

        Dim SipServer As New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        SipServer.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If SipServer.EOF = False Then
            arrParam.Add("MainForm," & SipServer.Fields("Language").Value.ToString)
            objTelnetClient.SendCommand("GetLanguage", arrParam)
        End If
        SipServer.Close()


    End Sub


    ''' <summary>
    ''' Reads the DNu = 1 row and sends all its settings to the requesting client as one
    ''' comma-joined parameter. If the row is absent, the client gets no reply.
    ''' </summary>
    Private Sub GetServerConfig(ByRef objTelnetClient As cTelnetClient)
        Dim arrParam As ArrayList = New ArrayList()

        Dim SipServer As New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        SipServer.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If SipServer.EOF = False Then
            Dim sListenIP As String = SipServer.Fields("ListenIP").Value.ToString
            Dim sMask As String = SipServer.Fields("DomainRealm").Value.ToString
            ' Network and port values are trimmed of surrounding spaces before sending, while the
            ' music, flag and timeout values are sent as stored.
            Dim sSubnetMask As String = Trim(SipServer.Fields("SubnetMask").Value.ToString)
            Dim sGateway As String = Trim(SipServer.Fields("Gateway").Value.ToString)
            Dim sDNS As String = Trim(SipServer.Fields("DNS").Value.ToString)
            Dim sSIPPort As String = Trim(SipServer.Fields("SipListenPort").Value.ToString)
            Dim sTelPort As String = Trim(SipServer.Fields("TelnetPort").Value)
            Dim sRTPStartPort As String = Trim(SipServer.Fields("RTPStartPort").Value.ToString)
            Dim sRTPEndPort As String = Trim(SipServer.Fields("RTPEndPort").Value.ToString)
            Dim sCodec As String = Trim(SipServer.Fields("Codec").Value.ToString)
            Dim sHoldMusic As String = SipServer.Fields("HoldMusic").Value.ToString
            Dim sDialtMusicString As String = SipServer.Fields("DialToneMusic").Value.ToString
            Dim sFbdMusicString As String = SipServer.Fields("ForbiddenMusic").Value.ToString
            Dim sBtMusicString As String = SipServer.Fields("TransferBlindMusic").Value.ToString
            Dim sRegOnStartup As String = SipServer.Fields("RegOnStartup").Value.ToString
            Dim sStartHTTPServer As String = SipServer.Fields("StartHTTPServer").Value.ToString
            Dim sDTMFTimeout As String = SipServer.Fields("DTMFTimeout").Value.ToString
            Dim sRedirExtTimeout As String = SipServer.Fields("RedirectExtTimeOut").Value.ToString
            Dim sRecordAllCalls As String = SipServer.Fields("RecordAllCalls").Value.ToString
            Dim sCountryPrefix As String = SipServer.Fields("CountryPrefix").Value.ToString
            Dim sRedirectPBX As String = SipServer.Fields("RedirectPBX").Value.ToString
            Dim sRedirectPBXNb As String = SipServer.Fields("RedirectNb").Value.ToString
            Dim sTransferBlindTimeout As String = SipServer.Fields("TransferBlindTimeout").Value.ToString
            Dim sIncommingCallTimeout As String = SipServer.Fields("IncommingCallTimeout").Value.ToString
            Dim sLang As String = SipServer.Fields("Language").Value.ToString

            ' The order here defines the indexes SaveServerConfig reads back. Index 0 is
            ' "GeneralForm", 1 is ListenIP, 2 is DomainRealm and so on to 10 Codec, 11 to 14 are
            ' the four music values, and 25 is Language, giving 26 entries after splitting on
            ' commas.
            arrParam.Add("GeneralForm," & sListenIP & "," & sMask & "," & sSubnetMask & "," & sGateway & "," & sDNS & "," & sSIPPort & "," & sTelPort & "," & sRTPStartPort & "," & sRTPEndPort & "," & sCodec & "," & sHoldMusic & "," & sDialtMusicString & "," & sFbdMusicString & "," & sBtMusicString & "," & sRegOnStartup & "," & sStartHTTPServer & "," & sDTMFTimeout & "," & sRedirExtTimeout & "," & sRecordAllCalls & "," & sCountryPrefix & "," & sRedirectPBX & "," & sRedirectPBXNb & "," & sTransferBlindTimeout & "," & sIncommingCallTimeout & "," & sLang)
            objTelnetClient.SendCommand("GetServerConfig", arrParam)
        End If
        SipServer.Close()


    End Sub


    ''' <summary>
    ''' Writes a client's edited configuration back to the DNu = 1 row, using the index layout
    ''' GetServerConfig sends. Only the first entry of the list is read, and a missing or empty list
    ''' ends the call at once.
    ''' </summary>
    Private Sub SaveServerConfig(ByRef objParamList As ArrayList, ByRef objTelnetClient As cTelnetClient)
        Dim sCommand As String = ""
        Dim sTemp() As String = Nothing
        If objParamList Is Nothing OrElse objParamList.Count = 0 Then Exit Sub
        sTemp = objParamList(0).Split(",")
        sCommand = sTemp(0)
        ' With fewer than 26 entries the reads up to index 25 would be out of range, so the
        ' request is dropped without a reply. For example, "GeneralForm" followed by 25 values
        ' gives exactly 26 entries and passes.
        If sTemp.Length < 26 Then Exit Sub

        Dim SipServer As New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"
        SipServer.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If SipServer.EOF = False Then
            SipServer.Update()
            SipServer.Fields("ListenIP").Value = sTemp(1)
            SipServer.Fields("DomainRealm").Value = sTemp(2)
            SipServer.Fields("SubnetMask").Value = sTemp(3)
            SipServer.Fields("Gateway").Value = sTemp(4)
            SipServer.Fields("DNS").Value = sTemp(5)
            SipServer.Fields("SipListenPort").Value = sTemp(6)
            SipServer.Fields("TelnetPort").Value = sTemp(7)
            SipServer.Fields("RTPStartPort").Value = sTemp(8)
            SipServer.Fields("RTPEndPort").Value = sTemp(9)
            SipServer.Fields("Codec").Value = sTemp(10)
            ' Indexes 11 to 14 (hold, dial tone, forbidden and blind transfer music) are not
            ' written, so those columns keep their stored values.
            SipServer.Fields("RegOnStartup").Value = sTemp(15)
            SipServer.Fields("StartHTTPServer").Value = sTemp(16)
            SipServer.Fields("DTMFTimeout").Value = sTemp(17)
            SipServer.Fields("RedirectExtTimeOut").Value = sTemp(18)
            SipServer.Fields("RecordAllCalls").Value = sTemp(19)
            SipServer.Fields("CountryPrefix").Value = sTemp(20)
            SipServer.Fields("RedirectPBX").Value = sTemp(21)
            ' The text is converted to Boolean for this comparison, so it has to read as True or
            ' False. The result also refreshes the bRedirectPBX global, so the new setting applies
            ' without rereading the table.
            If sTemp(21) = True Then
                bRedirectPBX = True
            Else
                bRedirectPBX = False
            End If
            SipServer.Fields("RedirectNb").Value = sTemp(22)
            ' Mirrors the redirect number into the sRedirectPBXNb global alongside the stored
            ' column.
            sRedirectPBXNb = sTemp(22)
            SipServer.Fields("TransferBlindTimeout").Value = sTemp(23)
            SipServer.Fields("IncommingCallTimeout").Value = sTemp(24)
            SipServer.Fields("Language").Value = sTemp(25)
            ' Commits the assigned field values to the row, since with optimistic locking the
            ' changes are written on Update rather than as each field is set.
            SipServer.Update()
        End If
        SipServer.Close()
    End Sub
End Class
