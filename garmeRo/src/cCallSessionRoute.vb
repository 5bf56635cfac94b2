' Decides where a call goes and hands the target back through ByRef parameters: the number to
' dial, a peer type from eToPeerType and a peer name. OnCallFromUser checks, in order, for a
' conference room, an always-on diversion of the dialed login, a dial plan prefix and an x-PBX
' external line, and falls back to calling the dialed user directly. OnRedirectPBX runs the dial
' plan step alone. OnCallFromLine picks the target of an incoming line from its IncallType.
' Queries go through shared ADODB recordsets on oConn, and every path returns True.
Imports System.Data.OleDb

Public Class cCallSessionRoute

    Private SQL As String


    ''' <summary>
    ''' Tries prefixes of the dialed number from longest to shortest and takes the first one that
    ''' DialPlan_Table knows. Example: for 0049301234 with a plan row for 0049 and CallPrefix 9,
    ''' lengths 10 down to 4 are tried and 0049 matches. The remaining 301234 gets 9 in front, so
    ''' sDialNo becomes 9301234 on the row's LineName. With no match down to one digit, the ByRef
    ''' outputs keep the caller's values.
    ''' </summary>
    Public Function OnRedirectPBX(ByVal sUserName As String,
                                  ByVal sUserDialedNo As String,
                                  ByRef sDialNo As String,
                                  ByRef nToPeerType As Integer,
                                  ByRef sToPeerName As String) As Boolean
        Dim CallPrefix As String = ""
        Dim LenPrefix As Integer = 0
        LenPrefix = sUserDialedNo.Length
        Dim Prefix As String = ""
        ' Starting with the whole number means an exact dial plan entry beats any shorter prefix,
        ' and an empty number is queried once as an empty prefix.
        Prefix = sUserDialedNo.Substring(0, LenPrefix)
        Dim TargetNb As String

        Do
            DialPlan = New ADODB.Recordset
            SQL = "select Prefijo, CallPrefix, LineName"
            SQL = SQL & " FROM DialPlan_Table"
            SQL = SQL & " where Prefijo = '" & Replace(Prefix, "'", "''") & "'"
            DialPlan.Open(SQL, oConn, _
        ADODB.CursorTypeEnum.adOpenDynamic, _
        ADODB.LockTypeEnum.adLockOptimistic)

            If DialPlan.EOF = False Then
                CallPrefix = DialPlan.Fields("CallPrefix").Value.ToString
                TargetNb = sUserDialedNo.Remove(0, LenPrefix)
                sDialNo = CallPrefix & TargetNb
                sToPeerName = DialPlan.Fields("LineName").Value.ToString
                nToPeerType = eToPeerType.eline
                ShowSystemMessages("dial to " & sDialNo & " via " & sToPeerName)
                DialPlan.Close()
                Exit Do

            End If
            DialPlan.Close()
            LenPrefix = LenPrefix - 1
            ' Math.Max keeps Substring from getting a negative length when the loop counts down
            ' from an empty number.
            Prefix = sUserDialedNo.Substring(0, Math.Max(LenPrefix, 0))
        Loop Until LenPrefix <= 0
        Return True

    End Function

#Region "on call from user"
    ''' <summary>
    ''' Unlike OnRedirectPBX, this may swap the dialed number for a diversion target before routing.
    ''' Because sUserDialedNo is ByVal, the caller's variable stays as dialed.
    ''' </summary>
    Public Function OnCallFromUser(ByVal sUserName As String,
                                    ByVal sUserDialedNo As String,
                                    ByRef sDialNo As String,
                                    ByRef nToPeerType As Integer,
                                    ByRef sToPeerName As String) As Boolean

        '----------------------------------------------------------
        'Search for no in db. 
        'if not found use the given no. And search for a route
        'Prefix for the given no.
        '----------------------------------------------------------
        Dim LenPrefix As Integer = 0
        ' Starts True and is cleared only when a dial plan prefix matches, so a True value at the
        ' end sends the call to the user named by the dialed number.
        Dim RouteFounded As Boolean = True
        Dim CallPrefix As String = ""
        Dim TargetNb As String = ""
        Dim Prefix As String = ""
        Dim nLine As Integer = 0
        Dim sLine As String = ""

        '-----------------------------------------------------------------
        'check if dialedNo is a conference room. if yes set dialto no to it
        ' else check for division
        '-----------------------------------------------------------------
        ConfRoom = New ADODB.Recordset
        SQL = "select RoomName, RoomNb FROM ConfRoom_Table"
        SQL = SQL & " WHERE RoomNb = '" & Replace(sUserDialedNo, "'", "''") & "'"
        ConfRoom.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' A conference room match returns at once with only the peer type and room name set, and
        ' sDialNo is left as the caller passed it.
        If ConfRoom.EOF = False Then
            nToPeerType = eToPeerType.eConference
            sToPeerName = ConfRoom.Fields("RoomName").Value.ToString
            Return True

        Else
            '-----------------------------------------------------------------
            'look for division of dialto client. if entry found dialto will
            'be replaced with divertedNo
            '-----------------------------------------------------------------
            Login = New ADODB.Recordset
            SQL = "select Login, DivAlways, DivAlwaysNb"
            SQL = SQL & " FROM Login_Table"
            SQL = SQL & " Where Login = '" & Replace(sUserDialedNo, "'", "''") & "'"
            Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If Login.EOF = False Then
                Login.MoveFirst()

                ' The first row with DivAlways set wins, and its DivAlwaysNb becomes the number
                ' used by the dial plan and by every step after it.
                Do
                    If Login.Fields("DivAlways").Value = True Then
                        sUserDialedNo = Login.Fields("DivAlwaysNb").Value.ToString

                        Exit Do

                    End If
                    Login.MoveNext()
                Loop Until Login.EOF = True
            End If


            LenPrefix = sUserDialedNo.Length
            Prefix = sUserDialedNo.Substring(0, LenPrefix)
            '----------------------------------------------------------------------
            'look for dialplan. if entry found then set dialto no to route.
            '----------------------------------------------------------------------
            Do
                DialPlan = New ADODB.Recordset
                SQL = "select Prefijo, CallPrefix, LineName"
                SQL = SQL & " FROM DialPlan_Table"
                SQL = SQL & " where Prefijo = '" & Replace(Prefix, "'", "''") & "'"
                DialPlan.Open(SQL, oConn, _
            ADODB.CursorTypeEnum.adOpenDynamic, _
            ADODB.LockTypeEnum.adLockOptimistic)
                '----------------------------------------------------------------------
                'via dialplan, replace dialed no with route
                '----------------------------------------------------------------------
                If DialPlan.EOF = False Then
                    RouteFounded = False
                    CallPrefix = DialPlan.Fields("CallPrefix").Value.ToString
                    ' Removing LenPrefix characters strips exactly the matched prefix, since
                    ' Prefix is the first LenPrefix characters of the number.
                    TargetNb = sUserDialedNo.Remove(0, LenPrefix)
                    sDialNo = CallPrefix & TargetNb
                    sToPeerName = DialPlan.Fields("LineName").Value.ToString
                    nToPeerType = eToPeerType.eline
                    ShowSystemMessages("dial to " & sDialNo & " via " & sToPeerName)
                    DialPlan.Close()
                    Exit Do

                End If
                DialPlan.Close()
                LenPrefix = LenPrefix - 1
                Prefix = sUserDialedNo.Substring(0, Math.Max(LenPrefix, 0))
            Loop Until LenPrefix <= 0

            '----------------------------------------------------------------------
            'Look for extline
            '----------------------------------------------------------------------
            ExtLine = New ADODB.Recordset
            ' The line is looked up by sToPeerName, which holds the dial plan's LineName after a
            ' match and otherwise the value the caller passed in.
            SQL = "select LineID, LineName, LineType, DomainRealm FROM ExtLine_Table"
            SQL = SQL & " Where LineName = '" & Replace(sToPeerName, "'", "''") & "'"
            ExtLine.Open(SQL, oConn, _
            ADODB.CursorTypeEnum.adOpenDynamic, _
            ADODB.LockTypeEnum.adLockOptimistic)
            '----------------------------------------------------------------------
            'dial to pbx
            '----------------------------------------------------------------------
            If ExtLine.EOF = False Then
                Dim st As String = ExtLine.Fields("LineType").Value
                ' An x-PBX line overrides the dial plan result: the number goes out as dialed or
                ' diverted, without the CallPrefix, and the peer name becomes the line's
                ' DomainRealm.
                If st = "x-PBX" Then
                    sDialNo = sUserDialedNo
                    sToPeerName = ExtLine.Fields("DomainRealm").Value.ToString
                    nToPeerType = eToPeerType.ePBX

                    sLine = ExtLine.Fields("LineName").Value.ToString
                    ShowSystemMessages("dial to " & sDialNo & " to " & sLine)
                    Return True
                End If
            End If

            If RouteFounded = True Then
                sDialNo = sUserDialedNo
                nToPeerType = eToPeerType.eUser
                sToPeerName = sUserDialedNo
            End If


            Return True
        End If

    End Function
#End Region
    ''' <summary>
    ''' Reads IncallType and IncallTo for the line whose LineID equals nLineId and maps the type to
    ''' a peer type, with IncallTo becoming the peer name or the number to dial.
    ''' </summary>
    Public Function OnCallFromLine(ByVal nLineId As Integer,
                                  ByRef nToPeerType As Integer,
                                  ByRef sToPeerName As String,
                                  ByRef bRejected As Boolean,
                                  ByRef sDialToNo As String) As Boolean


        bRejected = False
        Dim nIncallType As Integer = 0
        Dim sIncallto As String = ""

        ' Cleared up front, so a reject, a direct dial or an unknown IncallType comes back with an
        ' empty peer name.
        sToPeerName = ""

        ExtLine = New ADODB.Recordset
        SQL = "select LineID, LineName, DisplayName,"
        SQL = SQL & " IncallTo, IncallType"
        SQL = SQL & " FROM ExtLine_Table"
        SQL = SQL & " Where Val(LineID) = '" & nLineId & "'"
        ExtLine.Open(SQL, oConn, _
            ADODB.CursorTypeEnum.adOpenDynamic, _
            ADODB.LockTypeEnum.adLockOptimistic)
        ' With no matching line, nIncallType stays 0 and sIncallto stays empty, and the type
        ' checks below run on those values.
        If ExtLine.EOF = False Then
            ExtLine.MoveFirst()
            nIncallType = ExtLine.Fields("IncallType").Value
            sIncallto = ExtLine.Fields("IncallTo").Value
        End If
        ExtLine.Close()

        If nIncallType = eIncallType.eReject Then
            bRejected = True
            nToPeerType = eToPeerType.eReject
            Return True
        ElseIf nIncallType = eIncallType.eDirectdial Then
            nToPeerType = eToPeerType.eDirectdial
            sToPeerName = ""
            ' sDialToNo is set here and in the user branch. The other branches leave the caller's value.
            sDialToNo = sIncallto
            Return True

        ElseIf nIncallType = eIncallType.eUser Then
            nToPeerType = eToPeerType.eLineToUser
            sToPeerName = sIncallto
            sDialToNo = sIncallto
            Return True
        Else
            ' An IncallType that matches none of these checks leaves nToPeerType as the caller
            ' passed it and still returns True.
            If nIncallType = eIncallType.eGroup Then
                nToPeerType = eToPeerType.eGroup
                sToPeerName = sIncallto
            End If
            If nIncallType = eIncallType.eQueue Then
                nToPeerType = eToPeerType.eQueue
                sToPeerName = sIncallto
            End If
            If nIncallType = eIncallType.eAutOperator Then
                nToPeerType = eToPeerType.eAutOperator
                sToPeerName = sIncallto
            End If
            If nIncallType = eIncallType.eConference Then
                nToPeerType = eToPeerType.eLineToConference
                sToPeerName = sIncallto

            End If
        End If

        Return True


    End Function
End Class
