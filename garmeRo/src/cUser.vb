' Tracks user registration, combining an in-memory cUserList, a registered-user counter shown in
' frmStart.bezRegisteredUser, and rows in frmStart.grdUser. OnRegisterUser accepts only logins
' already loaded through AddUser, then asks the server object to authorize the registration ID.
' OnRegisterUserSuccess sets the registered flag and fills the user grid from Login_Table, falling
' back to ExtLine_Table for logins with no Login_Table record. SetUserRegister is the only place
' the counter moves. Its register path ignores duplicates, while its unregister path always
' decrements, so callers in this class test IsRegistered before unregistering.
Imports System.Collections.Generic
Imports ADODB

Public Class cUser
    ''' <summary>
    ''' Number of users currently flagged as registered. SetUserRegister adjusts it, and
    ''' DeleteAllUsers resets it to 0.
    ''' </summary>
    Dim m_nUserCount As Integer = 0
    Private m_objUserList As cUserList
    Dim SQL As String = ""
    Dim m_objServerExCOM As cServerExCOM

    Sub New(objServerExCOM As cServerExCOM)
        m_objServerExCOM = objServerExCOM
        m_objUserList = New cUserList
    End Sub

    ''' <summary>
    ''' An unknown login only posts a "Not Found" message, and the server is never called. For a
    ''' known login, the message and log entry appear only when AuthClientRegister returns True; a
    ''' False result shows nothing.
    ''' </summary>
    Public Sub OnRegisterUser(ByVal sUserLogin As String, ByVal sDomain As String, ByVal nRegId As Integer)

        If Not m_objUserList.IsUserExist(sUserLogin) Then
            ShowSystemMessages(" 404 01x / User " & sUserLogin & " - IP " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime) & " +102 Not Found")
        Else

            Dim lSuccess As Boolean = m_objServerExCOM.AuthClientRegister(nRegId)
            If lSuccess Then
                ShowSystemMessages(sUserLogin & " registering " & sDomain & " " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
                LogStatus(sUserLogin & " -> " & sDomain & " registered")
            End If
        End If
    End Sub

    Sub OnRegisterUserSuccess(ByVal sUserLogin As String)
        Dim Nombre As String = ""
        Dim lRow As Integer = 0
        Dim exist As Boolean = False
        Dim sRingIncomingCallMark As String = ""
        Dim sBlockedMark As String = ""

        ' The flag and counter change before any database lookup, so the count rises even when
        ' neither table has this login.
        SetUserRegister(sUserLogin, True)

        Dim clsidRecordset As New Guid("00000535-0000-0010-8000-00AA006D2EA4")
        Login = New ADODB.Recordset

        SQL = "select Login, Nombre, Alias, Codec, RingIncomingCall, Blocked FROM Login_Table"
        ' Apostrophes are doubled inside the quoted literal, so a login such as O'Neil becomes
        ' 'O''Neil' and still matches.
        SQL = SQL & " Where Login = '" & Replace(sUserLogin, "'", "''") & "'"

        Login.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' With no Login_Table record, the login is treated as a line device: ExtLine_Table is
        ' searched for a LineID whose numeric value equals Val of the login, so login "105"
        ' matches LineID 105.
        If Login.EOF = True Then
            ExtLine = New ADODB.Recordset

            SQL = "select LineID, LineName from ExtLine_Table"
            SQL = SQL & " Where Val(LineID) = '" & Val(sUserLogin) & "'"

            ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)


            If ExtLine.EOF = False Then

                Nombre = ExtLine.Fields("LineID").Value.ToString
                Dim alias1 As String = ExtLine.Fields("LineName").Value.ToString

                For lRow = 0 To frmStart.grdUser.RowCount - 1 ' Look is the user already exist on the list
                    If sUserLogin = frmStart.grdUser.Rows(lRow).Cells(0).Value.ToString Then
                        exist = True
                        Exit For
                    End If
                Next lRow

                ' A new row is laid out as login, "ATA", line name, "-", "-". Sorting column 0
                ' compares text, so "100" is placed before "20".
                If exist = False Then                   'If not exists insert line in the user grid
                    With frmStart.grdUser.Rows
                        .Add(sUserLogin.ToString, "ATA", alias1, "-", "-")
                    End With
                    frmStart.grdUser.Sort(frmStart.grdUser.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                    frmStart.grdUser.Refresh()
                End If
            End If

            ' The registered message is posted whether or not an ExtLine_Table row was found. Both
            ' recordsets are then closed and the method returns.
            ShowSystemMessages(sUserLogin & " Registered to garmeRo " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
            ExtLine.Close()
            Login.Close()
            Exit Sub
        End If


        '-----------------------------------------------------------------------------------------
        '
        '                    User is an Extension and is registering
        '
        '-----------------------------------------------------------------------------------------

        If Not Login.EOF Then
            ' The two Boolean fields become "X" or empty marks, which fill grid columns 3 and 4.
            If Login.Fields("RingIncomingCall").Value = True Then
                sRingIncomingCallMark = "X"
            Else
                sRingIncomingCallMark = ""
            End If
            If Login.Fields("Blocked").Value = True Then
                sBlockedMark = "X"
            Else
                sBlockedMark = ""
            End If
            Nombre = Login.Fields("Nombre").Value.ToString
            Dim Alias1 As String = Login.Fields("Alias").Value.ToString
            ' Scans column 0 for the login, so a user who registers again does not get a second
            ' grid row.
            For lRow = 0 To frmStart.grdUser.RowCount - 1
                If sUserLogin = frmStart.grdUser.Rows(lRow).Cells(0).Value.ToString Then
                    exist = True
                    Exit For
                End If
            Next lRow

            If exist = False Then
                With frmStart.grdUser.Rows
                    .Add(sUserLogin.ToString, Alias1.ToString, Nombre, sRingIncomingCallMark, sBlockedMark)
                End With
                frmStart.grdUser.Sort(frmStart.grdUser.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                frmStart.grdUser.Refresh()
            End If
        End If
        Login.Close()


    End Sub

    ''' <summary>
    ''' The counter drops only for a user flagged as registered. Only the first grid row with this
    ''' login is removed. If the grid access throws, a "Can't unregister" message appears, and the
    ''' timestamped unregister message is posted afterwards either way.
    ''' </summary>
    Public Sub OnUnRegisterUser(ByVal sLogin As String)
        Dim lRow As Integer = 0

        If m_objUserList.IsRegistered(sLogin) Then
            SetUserRegister(sLogin, False)
        End If
        Try
            For lRow = 0 To frmStart.grdUser.RowCount - 1
                If sLogin = frmStart.grdUser.Rows(lRow).Cells(0).Value.ToString Then
                    ShowSystemMessages(sLogin & " Unregister")
                    frmStart.grdUser.Rows.Remove(frmStart.grdUser.Rows(lRow))
                    frmStart.grdUser.Refresh()
                    Exit For
                End If
            Next lRow
        Catch ex As Exception
            ShowSystemMessages("Can't unregister " & sLogin)

        End Try
        ShowSystemMessages(sLogin & " Unregister " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
    End Sub

    ''' <summary>
    ''' Only writes to the status log; the grid and counter are unchanged.
    ''' </summary>
    Sub OnRegisterUserFailed(ByVal sUserLogin As String)
        LogStatus(sUserLogin & " rejected " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
    End Sub

    Public Sub ResetOBJ()
    End Sub

    Public Function GetUserCount() As Object
        GetUserCount = m_nUserCount
    End Function

    Public Function AddUser(ByVal sLogin As String, ByVal sPassword As String, ByVal sCodecList As String, ByVal bBlocked As Boolean, ByVal nToPeerType As Integer, ByVal sAlias As String) As Boolean

        ' The initial True is overwritten. The result is False when cUserList already holds the
        ' login, compared case-insensitively.
        AddUser = True
        AddUser = m_objUserList.AddUser(sLogin, sPassword, sCodecList, bBlocked, nToPeerType, sAlias)

    End Function

    Public Sub SetUserRegister(ByVal sLogin As String, ByVal bRegister As Boolean)

        ' Re-registering an already flagged user returns early, so the counter is not incremented
        ' twice.
        If bRegister Then
            'Case REGISTER
            If m_objUserList.IsRegistered(sLogin) Then
                Exit Sub
            Else
                m_objUserList.SetRegister(sLogin, True)
                m_nUserCount = m_nUserCount + 1
                frmStart.bezRegisteredUser.Text = m_nUserCount
                frmStart.bezRegisteredUser.Refresh()
            End If
        Else
            'Case UNREGISTER
            m_objUserList.SetRegister(sLogin, False)
            m_nUserCount = m_nUserCount - 1
            frmStart.bezRegisteredUser.Text = m_nUserCount
            frmStart.bezRegisteredUser.Refresh()
        End If

    End Sub

    Public Sub RemoveUser(ByVal sLogin As String)
        ' The flag and counter must be cleared before removal, because IsRegistered returns False
        ' once the entry is gone and the counter would then never drop.
        If m_objUserList.IsRegistered(sLogin) Then
            SetUserRegister(sLogin, False)
        End If
        m_objUserList.RemoveUser(sLogin)
    End Sub

    Public Sub RemoveAllLogins()
    End Sub

    Public Function IsUserBlocked(ByVal sLogin As String) As Boolean
        Return m_objUserList.IsUserBlocked(sLogin)
    End Function

    Public Sub GetUserAll(ByRef pLoginList As ArrayList)
        m_objUserList.GetUserAll(pLoginList)
    End Sub

    Public Sub GetRegisterUser(ByRef sRegUserList As List(Of String))
        m_objUserList.GetRegisterUser(sRegUserList)
    End Sub

    Public Overridable Function IsRegistered(ByVal sLogin As String) As Boolean
        Return m_objUserList.IsRegistered(sLogin)
    End Function

    ''' <summary>
    ''' The ByRef outputs are filled only when the login exists. Otherwise they keep the caller's
    ''' values and the function returns False.
    ''' </summary>
    Public Function GetUserDetails(ByVal sLogin As String, ByRef sPassword As String, ByRef sCodecList As String, ByRef bBlocked As Boolean, ByRef nToPeerType As Integer, ByRef sAlias As String) As Boolean
        If Not m_objUserList.GetUserDetails(sLogin, sPassword, sCodecList, bBlocked, nToPeerType, sAlias) Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Clearing the entries and zeroing the counter together keeps the count consistent with the
    ''' registered flags, which are discarded along with the entries.
    ''' </summary>
    Public Sub DeleteAllUsers()
        m_objUserList.DeleteAllUsers()
        m_nUserCount = 0
    End Sub
End Class
