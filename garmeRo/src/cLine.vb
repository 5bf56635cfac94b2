' Reports line registration and unregistration events in the message panel and mirrors each line's
' status into column 2 of frmStart.grdLines. In that grid, column 0 holds the line ID and column 1
' the line name. A failed registration finds its grid row by ID. A successful one first resolves
' the ID to a name through ExtLine_Table on the shared oConn connection, then finds the row by
' that name. The unregister callbacks only post messages and leave the grid unchanged.
Imports ADODB

Public Class cLine
    Dim SQL As String = ""
    Dim m_objServerExCOM As cServerExCOM

    Sub New(objServerExCOM As cServerExCOM)
        m_objServerExCOM = objServerExCOM
    End Sub

    Public Sub OnLineRegisterTrying(sLineName As String)
        ShowSystemMessages("Trying to register Line " & sLineName)
    End Sub

    ''' <summary>
    ''' Marks the first grid row whose column 0 equals nLineID as "Failed" and stops there. If no
    ''' row matches, the grid stays as it is, but the failure message with sReasonPhrase is still
    ''' posted.
    ''' </summary>
    Public Sub OnLineRegisterFailed(ByVal nLineID As Integer, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String)

        Dim lRow As Integer = 0

        For lRow = 0 To frmStart.grdLines.RowCount - 1

            m = frmStart.grdLines.Rows(lRow).Cells(0).Value.ToString

            If nLineID = frmStart.grdLines.Rows(lRow).Cells(0).Value Then
                frmStart.grdLines.Rows(lRow).Cells(2).Value = "Failed"
                Exit For
            End If
        Next lRow

        ShowSystemMessages("Failed to register Line " & nLineID & " " & sReasonPhrase)
    End Sub

    ''' <summary>
    ''' Does nothing visible unless both the database lookup and the grid search succeed. A known ID
    ''' with no matching grid row produces no message.
    ''' </summary>
    Public Sub OnLineRegisterSuccess(ByVal nLineID As Integer)
        Dim sLineName As String = ""
        Dim lRow As Integer
        Dim sLineID As String
        ' clsidRecordset is the Recordset class's CLSID; the recordset for the query below is created with New.
        Dim clsidRecordset As New Guid("00000535-0000-0010-8000-00AA006D2EA4")

        Dim ExtLine As New ADODB.Recordset

        SQL = "select LineID, LineName, DisplayName"
        SQL = SQL & " FROM ExtLine_Table"
        ' Val compares LineID as a number, so a stored "007" matches nLineID 7.
        SQL = SQL & " Where Val(LineID) = '" & nLineID & "'"

        ExtLine.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' An unknown ID closes the recordset and returns silently, so nothing is logged and no
        ' grid row changes.
        If ExtLine.EOF = True Then
            ExtLine.Close()
            Exit Sub
        End If

        ' Only the first matching record's LineName is used. The recordset is closed before the
        ' grid is touched.
        sLineName = ExtLine.Fields("LineName").Value.ToString
        ExtLine.Close()

        '------------------------------------------------------------------------------
        lRow = 0
        For lRow = 0 To frmStart.grdLines.RowCount - 1
            m = frmStart.grdLines.Rows(lRow).Cells(2).Value.ToString
            ' Rows are checked in grid order. If the first row with this name already reads
            ' "Registered", the method returns before logging, so repeated success callbacks are
            ' recorded only once until the status changes again, for example to "Failed".
            If (frmStart.grdLines.Rows(lRow).Cells(1).Value = sLineName) And (frmStart.grdLines.Rows(lRow).Cells(2).Value = "Registered") Then
                Exit Sub
            End If

            If sLineName = frmStart.grdLines.Rows(lRow).Cells(1).Value.ToString Then
                frmStart.grdLines.Rows(lRow).Cells(2).Value = "Registered"
                sLineID = CStr(frmStart.grdLines.Rows(lRow).Cells(0).Value)
                ' The same timestamped text goes to both the status log and the message panel.
                LogStatus("Line " & sLineName & " successfully registered " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
                ShowSystemMessages("Line " & sLineName & " successfully registered " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
                Exit For
            End If
        Next lRow

    End Sub

    Public Sub OnLineUnRegisterTrying(ByVal sLineName As String)
        ShowSystemMessages(sLineName & " Trying Unregister")
    End Sub

    Public Sub OnLineUnRegisterFailed(ByVal sLineName As String, ByVal nStatusCode As Integer, ByVal sReasonPhrase As String)
        ShowSystemMessages(sLineName & " Unregister failed")
    End Sub

    Public Sub OnLineUnRegisterSuccess(ByVal sLineName As String)
        ShowSystemMessages("Line " & sLineName & " unregistered " & FormatDateTime(Now, vbShortDate) & " - " & FormatDateTime(Now, vbLongTime))
    End Sub

End Class
