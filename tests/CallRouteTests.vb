''' <summary>
''' The routes cCallSessionRoute gives back for the cases no call-flow test reaches, as
''' cCallSession.OnIncomingCall branches on them. Rows are written as the configuration pages store them.
''' </summary>
Public Class CallRouteTests
    Inherits SettingsHub

    ''' <summary>Adds one row (field, value, field, value, ...) as the program's pages do.</summary>
    Private Shared Sub AddRow(table As String, ParamArray fieldsAndValues() As Object)
        ' The select only gives AddNew the table's fields; its rows are never read, and the
        ' dynamic cursor with optimistic locking lets the new row be written back through the same
        ' recordset.
        Dim rs As New ADODB.Recordset
        rs.Open("select * from " & table, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        ' Even positions hold field names and odd positions hold values, so ("LineID", 9103,
        ' "LineName", "t3direct") sets LineID to 9103 and LineName to "t3direct"; an odd count
        ' makes fieldsAndValues(i + 1) run past the end and throw before Update, so no row is
        ' stored.
        For i = 0 To fieldsAndValues.Length - 1 Step 2
            rs.Fields(CStr(fieldsAndValues(i))).Value = fieldsAndValues(i + 1)
        Next
        ' Without Update the row begun by AddNew is never written to the table.
        rs.Update()
    End Sub

    ''' <summary>A line stored as direct dial (IncallType 3) hands its call to the number it names, as a user call.</summary>
    <Fact>
    Public Sub DirectDialLineGoesToItsStoredNumber()
        UI.StartProgram()
        UI.Run(Sub()
                   AddRow("ExtLine_Table", "LineID", 9103, "LineName", "t3direct", "IncallType", "3", "IncallTo", "7202", "LineType", "Line")
                   Try
                       ' The outputs start at 0 and empty, so the assertions only pass if
                       ' OnCallFromLine writes the peer type and the number back through them.
                       Dim nToPeerType As Integer = 0, sToOrbitID As String = "", sToPeerName As String = ""
                       Dim blnAutOperatorFile As Boolean = False
                       ' The call as cCallSession.vb:127 makes it; OnIncomingCall dials sToPeerName for PEER_TYPE_USER.
                       Call New cCallSessionRoute().OnCallFromLine(9103, nToPeerType, sToOrbitID, blnAutOperatorFile, sToPeerName)
                       Assert.Equal(PEER_TYPE_USER, nToPeerType)
                       Assert.Equal("7202", sToPeerName)
                       Assert.False(blnAutOperatorFile)
                   Finally
                       ' This runs in Finally, so a failed assertion still leaves no "t3direct"
                       ' row behind for the next run, which adds the same LineID again.
                       Remove("select * from ExtLine_Table where LineName = 't3direct'")
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' The three dial-plan prefixes overlap ("8" lies inside "8049" and "877"), so each case shows
    ''' which prefix wins and how its CallPrefix rewrites the number; for example, "80491234"
    ''' matches both "8" and "8049", and the longer one gives CallPrefix "9" plus the rest "1234",
    ''' that is "91234" on t3long.
    ''' </summary>
    <Fact>
    Public Sub ExtensionDialGoesToExtensionLongestPrefixLineOrXPBXAfterForwarding()
        UI.StartProgram()
        UI.Run(Sub()
                   AddRow("ExtLine_Table", "LineID", 9110, "LineName", "t3short", "LineType", "Line", "DomainRealm", "sip.a.test")
                   AddRow("ExtLine_Table", "LineID", 9111, "LineName", "t3long", "LineType", "Line", "DomainRealm", "sip.b.test")
                   AddRow("ExtLine_Table", "LineID", 9112, "LineName", "t3xpbx", "LineType", "x-PBX", "DomainRealm", "pbx2.test")
                   ' The empty CallPrefix on "8" means the prefix is dropped without a
                   ' replacement: "8301234" becomes "301234" on t3short.
                   AddRow("DialPlan_Table", "Prefijo", "8", "CallPrefix", "", "LineName", "t3short", "Description", "t3")
                   AddRow("DialPlan_Table", "Prefijo", "8049", "CallPrefix", "9", "LineName", "t3long", "Description", "t3")
                   ' "877" points at the x-PBX line, whose case expects the dialled number
                   ' unchanged and the line's DomainRealm "pbx2.test" as the target instead of the
                   ' line name.
                   AddRow("DialPlan_Table", "Prefijo", "877", "CallPrefix", "5", "LineName", "t3xpbx", "Description", "t3")
                   ' 7209 always forwards to "80497777", which then takes the "8049" route like a
                   ' dialled number and becomes "97777" on t3long; 7210 forwards always but to an
                   ' empty number, and its case expects a user call with an empty dial number.
                   AddRow("Login_Table", "Login", "7209", "Password", "", "Nombre", "t3", "DivAlways", True, "DivAlwaysNb", "80497777")
                   AddRow("Login_Table", "Login", "7210", "Password", "", "Nombre", "t3", "DivAlways", True, "DivAlwaysNb", "")
                   Try
                       ' (dialled, expected peer type, dial number (sToPeerName in cCallSession), target (sToOrbitID))
                       Dim cases = {Tuple.Create("7201", PEER_TYPE_USER, "7201", ""),
                                    Tuple.Create("80491234", PEER_TYPE_LINE, "91234", "t3long"),
                                    Tuple.Create("8301234", PEER_TYPE_LINE, "301234", "t3short"),
                                    Tuple.Create("877123", PEER_TYPE_REMOTE_PBX, "877123", "pbx2.test"),
                                    Tuple.Create("7209", PEER_TYPE_LINE, "97777", "t3long"),
                                    Tuple.Create("7210", PEER_TYPE_USER, "", "")}
                       For Each c In cases
                           Dim nToPeerType As Integer = 0, sToOrbitID As String = "", sToPeerName As String = ""
                           ' The call as cCallSession.vb:89 makes it.
                           Call New cCallSessionRoute().OnCallFromUser("7200", c.Item1, sToPeerName, nToPeerType, sToOrbitID)
                           Assert.Equal(c.Item2, nToPeerType)
                           Assert.Equal(c.Item3, sToPeerName)
                           ' The target is only compared for line and remote PBX routes, since a
                           ' user call leaves sToOrbitID out of the expected result.
                           If c.Item2 <> PEER_TYPE_USER Then Assert.Equal(c.Item4, sToOrbitID)
                       Next
                   Finally
                       Remove("select * from Login_Table where Login = '7209' or Login = '7210'")
                       Remove("select * from DialPlan_Table where Description = 't3'")
                       ' The "t3%" pattern matches all three lines added above in one query.
                       Remove("select * from ExtLine_Table where LineName like 't3%'")
                   End Try
               End Sub)
    End Sub
End Class
