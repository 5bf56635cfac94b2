''' <summary>
''' Reads on/off flags from the database to decide how a call is routed: whether the answering
''' machine is on, whether a given login diverts all calls, and whether calls go to the PBX. Each
''' check opens a recordset, reads one Boolean field from the first matching row, and closes the
''' recordset in a Finally block, so it is closed even when Return leaves from inside Try. A missing
''' row gives False.
''' </summary>
Public Class cDTMFState

    Private SQL As String = ""

    Public Function CheckAnswermachineState() As Boolean

        SipServer = New ADODB.Recordset
        SQL = "select * from SipServer_Table Where DNu = 1"

        SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            If SipServer.EOF = False Then
                If SipServer("AnswerMachine").Value = True Then

                    Return True

                End If
            End If
        Finally
            SipServer.Close()
        End Try

        Return False

    End Function
    Public Function CheckRedirectExtensionState(ByVal sCallerId As String) As Boolean

        Login = New ADODB.Recordset
        SQL = "select Login, DivAlways FROM Login_Table"
        ' Single quotes in the caller ID are doubled so the value stays inside one SQL string
        ' literal. An ID with no Login row gives False.
        SQL = SQL & " Where Login = '" & Replace(sCallerId, "'", "''") & "'"
        SQL = SQL & " Order By Login"

        Login.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            If Login.EOF = False Then
                If Login("DivAlways").Value = True Then

                    Return True

                End If
            End If
        Finally
            Login.Close()
        End Try

        Return False

    End Function
    Public Function CheckRedirectPBXState()

        SipServer = New ADODB.Recordset

        SQL = "select * from SipServer_Table"
        ' Selects the row by comparing val(DNu) with the text '1', where CheckAnswermachineState
        ' uses DNu = 1.
        SQL = SQL & " Where val(DNu) = '" & 1 & "'"

        SipServer.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            If SipServer.EOF = False Then
                If SipServer("RedirectPBX").Value = True Then

                    Return True

                End If

            End If
        Finally
            SipServer.Close()
        End Try

        Return False

    End Function
End Class
