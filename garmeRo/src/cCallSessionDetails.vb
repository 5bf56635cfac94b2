' Reads routing details from the database through shared ADODB recordsets on the connection oConn,
' which must be open before either function runs. FindLineID turns a line name into its LineID.
' ChecIfkAnswerMachineNeeded decides from today's time windows in AnswerMachine_Table whether the
' answer machine should pick up right now. Each function opens its recordset, reads it and closes
' it before returning.
Imports System.Data.OleDb


Public Class cCallSessionDetails

    Private SQL As String = ""
    Private m_objServerExCOM As cServerExCOM
#Region "Construction"
    Public Sub New(ByVal objServerExCOM As cServerExCOM)
        MyBase.New()
        m_objServerExCOM = objServerExCOM
    End Sub
#End Region

    Public Function FindLineID(ByVal sLineName As String) As Integer
        Dim nLineID As Integer = 0
        ExtLine = New ADODB.Recordset
        SQL = "select LineID, LineName"
        SQL = SQL & " FROM ExtLine_Table"
        ' Doubling single quotes keeps a name such as O'Brien inside the SQL literal as
        ' 'O''Brien'.
        SQL = SQL & " Where LineName = '" & Replace(sLineName, "'", "''") & "'"
        ExtLine.Open(SQL, oConn, _
        ADODB.CursorTypeEnum.adOpenDynamic, _
        ADODB.LockTypeEnum.adLockOptimistic)

        ' Only the first matching row is read, and with no match the function returns 0.
        If ExtLine.EOF = False Then
            nLineID = ExtLine.Fields("LineID").Value

        End If
        ExtLine.Close()
        Return nLineID
    End Function
    Public Function ChecIfkAnswerMachineNeeded() As Boolean
        If AnswerMachineAktive = True Then
            Dim nowDate As Date = FormatDateTime(Now, DateFormat.ShortDate)
            ' DayOfWeek counts Sunday as 0 and Monday to Saturday as 1 to 6, so moving Sunday to 7
            ' makes the week run from Monday 1 to Sunday 7 for the query.
            Dim DayNb As Integer = nowDate.DayOfWeek
            If DayNb = DayOfWeek.Sunday Then
                DayNb = 7
            End If
            Dim AktStartHour As Date = Nothing
            Dim AktEndHour As Date = Nothing

            AnswerMachine = New ADODB.Recordset
            SQL = "select * from AnswerMachine_Table"
            SQL = SQL & " Where Val(DayNb) = '" & DayNb & "'"
            SQL = SQL & " Order By StartHour"
            AnswerMachine.Open(SQL, oConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If AnswerMachine.EOF = False Then
                Do
                    m = AnswerMachine.Fields("AktDay").Value.ToString
                    AktStartHour = AnswerMachine.Fields("StartHour").Value.ToString
                    Dim time As New TimeSpan(AktStartHour.Hour, AktStartHour.Minute, 0)

                    AktEndHour = AnswerMachine.Fields("EndHour").Value.ToString
                    Dim time2 As New TimeSpan(AktEndHour.Hour, AktEndHour.Minute, 0)

                    Dim nowtime As DateTime = System.DateTime.Now
                    Dim span As TimeSpan = nowtime.TimeOfDay

                    ' Both ends are exclusive and seconds are dropped from the window: for 08:00
                    ' to 17:00, a call at exactly 08:00:00 gets False and one at 08:00:30 gets
                    ' True.
                    If time < span And time2 > span Then
                        ' With AktAnswerMachineMusicID at -1, a matching window is passed over and
                        ' later rows are still checked.
                        If AktAnswerMachineMusicID <> -1 Then
                            AnswerMachine.Close()
                            Return True
                        End If

                    End If
                    AnswerMachine.MoveNext()
                Loop Until AnswerMachine.EOF = True
            End If
            AnswerMachine.Close()

        End If

        Return False
    End Function

End Class
