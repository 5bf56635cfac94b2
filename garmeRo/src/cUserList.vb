' Holds the user directory in memory as a Hashtable keyed by the lowercased login. Each value is a
' CVaxUserDetails record carrying the password, codecs, blocked and registered flags. Every lookup
' goes through FindUser, which lowercases its argument, so "Alice" and "alice" refer to the same
' entry, while m_sLogin keeps the casing given to AddUser. GetRegisterUser returns that stored
' casing, whereas GetUserAll returns the lowercase keys.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Public Class CVaxUserDetails
    Public m_sLogin As String
    Public m_sPassword As String
    Public m_sCodecList As String
    Public m_bBlocked As Boolean
    Public m_nToPeerType As Integer
    Public m_sAlias As String
    ''' <summary>
    ''' Typed Object but holding a Boolean. Option Strict Off lets IsRegistered and GetRegisterUser
    ''' convert it implicitly.
    ''' </summary>
    Public m_bIsRegistered As Object

    Public Sub New()
        m_sLogin = ""
        m_sPassword = ""
        m_sCodecList = ""
        m_bBlocked = False
        ' -1 marks a peer type not yet set; AddUser always overwrites it.
        m_nToPeerType = -1
        m_sAlias = ""
        m_bIsRegistered = False
    End Sub
End Class
Public Class cUserList
    Private m_objUserList As Hashtable

    Public Sub New()
        ' 256 is only the starting capacity; the table grows as more users are added.
        m_objUserList = New Hashtable(256)
    End Sub

    Public Sub DeleteAllUsers()
        m_objUserList.Clear()
    End Sub
    Public Function FindUser(ByVal sUserLogin As String) As CVaxUserDetails
        ' A missing key yields Nothing rather than an error, which IsUserExist and the other
        ' lookups rely on.
        FindUser = CType(m_objUserList.Item(sUserLogin.ToLower), CVaxUserDetails)
    End Function
    ''' <summary>
    ''' Must lowercase exactly as FindUser does, or added entries could never be found.
    ''' </summary>
    Public Function GenKey(ByRef sValue As String) As String
        GenKey = sValue.ToLower
    End Function

    Public Function IsUserExist(ByVal sLogin As String) As Boolean

        Dim pUser As CVaxUserDetails = FindUser(sLogin)
        If pUser Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function AddUser(ByVal sLogin As String, ByVal sPassword As String, ByVal sCodecList As String, ByVal bBlocked As Boolean, ByVal nToPeerType As Integer, ByVal sAlias As String) As Boolean
        Dim pUser As CVaxUserDetails
        Dim skey As String

        ' Rejects duplicates case-insensitively, so adding "Bob" after "bob" returns False. This
        ' also keeps Hashtable.Add from throwing on a repeated key.
        If IsUserExist(sLogin) Then
            Return False
        Else
            pUser = New CVaxUserDetails
            pUser.m_sLogin = sLogin
            pUser.m_sPassword = sPassword
            pUser.m_sCodecList = sCodecList
            pUser.m_bBlocked = bBlocked
            pUser.m_nToPeerType = nToPeerType
            pUser.m_sAlias = sAlias
            skey = GenKey(sLogin)
            m_objUserList.Add(skey, pUser)
            Return True
        End If

    End Function

    Public Function GetUserDetails(ByVal sLogin As String, ByRef sPassword As String, ByRef sCodecList As String, ByRef bBlocked As Boolean, ByRef nToPeerType As Integer, ByRef sAlias As String) As Boolean

        Dim pUser As CVaxUserDetails = FindUser(sLogin)

        If pUser Is Nothing Then
            Return False
        Else
            ' sLogin is passed ByVal, so this assignment does not reach the caller.
            sLogin = pUser.m_sLogin
            sPassword = pUser.m_sPassword
            sAlias = pUser.m_sAlias
            sCodecList = pUser.m_sCodecList
            bBlocked = pUser.m_bBlocked
            nToPeerType = pUser.m_nToPeerType
            Return True
        End If

    End Function

    Public Sub RemoveUser(ByVal sLogin As String)

        Dim pUser As CVaxUserDetails = FindUser(sLogin)
        If pUser Is Nothing Then
            Exit Sub
        Else
            ' Removes by the same lowercased key that FindUser searched.
            m_objUserList.Remove(sLogin.ToLower)
            pUser = Nothing
        End If

    End Sub

    Public Function IsRegistered(ByVal sLogin As String) As Boolean

        Dim pUser As CVaxUserDetails = FindUser(sLogin)
        If pUser Is Nothing Then
            Return False
        Else
            Return pUser.m_bIsRegistered
        End If

    End Function

    ''' <summary>
    ''' Returns True when the user was found and updated, and False for an unknown login.
    ''' </summary>
    Public Function SetRegister(ByVal sLogin As String, ByVal bRegister As Boolean)

        Dim bIsRegister As Boolean
        Dim pUser As CVaxUserDetails = FindUser(sLogin)
        If pUser Is Nothing Then
            bIsRegister = False
            Return bIsRegister
        Else
            pUser.m_bIsRegistered = bRegister
            Return True ' Set to OK
        End If

    End Function

    Public Sub GetRegisterUser(ByRef sRegUserList As List(Of String))
        For Each pUser As CVaxUserDetails In m_objUserList.Values
            ' The Object flag is converted to Boolean here. Matching logins are appended to the
            ' caller's list without clearing it first.
            If pUser.m_bIsRegistered Then
                sRegUserList.Add(pUser.m_sLogin)
            End If
        Next
    End Sub

    Public Sub GetUserAll(ByRef pLoginList As ArrayList)
        Dim sLogin As String
        ' Appends the lowercase keys, not the original m_sLogin casing, to the caller's list.
        For Each sLogin In m_objUserList.Keys
            pLoginList.Add(sLogin)
        Next
    End Sub

    Public Function IsUserBlocked(ByVal sLogin As String) As Boolean

        Dim pUser As CVaxUserDetails = FindUser(sLogin)
        ' An unknown login is reported as not blocked.
        If pUser Is Nothing Then
            Return False
        Else
            Return pUser.m_bBlocked
        End If

    End Function
End Class
