' Manages call queues stored in Queue_Table and their member rows in QueueDetail_Table, working
' entirely through the controls on frmQueue. CheckSaveQueue validates the form and asks before
' overwriting a queue whose name already exists, then calls SaveQueue. SaveQueue deletes the old
' rows when an overwrite was confirmed, then inserts one queue row and one detail row per listed
' member. ReadQueues fills the queue grid, NewQueue resets the form and reloads the grid and the
' login list, and DeleteQueue removes a queue by the name in the text box. The mQueueFindFlag
' field carries the overwrite decision from CheckSaveQueue into SaveQueue, and only NewQueue
' clears it.
Imports ADODB

Public Class cQueue
    ''' <summary>
    ''' Shared query text; each method rebuilds it before every Open, so no method relies on a value
    ''' another method left behind.
    ''' </summary>
    Private SQL As String = ""

    ''' <summary>
    ''' Becomes True once the user agrees to overwrite an existing queue of the same name, and
    ''' SaveQueue reads it to decide whether to delete the old rows first. Only NewQueue sets it
    ''' back to False, so it stays True if a later validation step in CheckSaveQueue exits before
    ''' saving.
    ''' </summary>
    Private mQueueFindFlag As Boolean = False

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Runs its checks in a fixed order and stops at the first failure, focusing the matching
    ''' control: name already stored (ask to overwrite), empty name, empty music path, music file
    ''' missing on disk, no members. Only after all of them pass does it save, refresh the grid and
    ''' clear the form. The log and status text report the SaveQueue result, and frmStart resets the
    ''' running queue only when the save succeeded and bStatusRun is True.
    ''' </summary>
    Public Sub CheckSaveQueue()
        Dim sQueueName As String = ""
        Dim flagSave As Boolean = False

        With frmQueue
            sQueueName = .txtQueueName.Text

            'DB Open Queue
            Queue = New ADODB.Recordset
            SQL = "select QueueName from Queue_Table"
            ' Single quotes are doubled so the name stays inside the SQL literal, e.g. Team's
            ' becomes Team''s.
            SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
            Queue.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' A non-empty result means the name is already stored. Answering No leaves the
            ' existing queue untouched and nothing is saved.
            If Queue.EOF = False Then
                m = strCaptionTexts(1168) & " -> " & sQueueName & vbNewLine
                m = m & strCaptionTexts(1169)

                jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))

                If jn = vbYes Then
                    mQueueFindFlag = True
                Else
                    Queue.Close()
                    Exit Sub
                End If
            End If
            Queue.Close()

            ' The duplicate lookup above runs before this emptiness check, so an empty name is
            ' still queried before the user is warned.
            If .txtQueueName.Text.Length = 0 Then
                m = strCaptionTexts(1170)

                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                .txtQueueName.Focus()
                Exit Sub
            End If

            If .txtQueueMusic.Text.Length = 0 Then
                m = strCaptionTexts(1171)

                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                .txtQueueMusic.Focus()
                Exit Sub
            End If

            ' Only the path's existence on disk is checked; the file is not opened or read here.
            If System.IO.File.Exists(.txtQueueMusic.Text) = False Then
                m = strCaptionTexts(1172) & vbNewLine
                m = m & .txtQueueMusic.Text

                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))

                .txtQueueMusic.Focus()
                Exit Sub
            End If

            If .lstMembers.Items.Count = 0 Then
                m = strCaptionTexts(1175)

                MessageBox.Show(m, "garmeRo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If
        End With

        ' SaveQueue shows its own message on failure and reports it only through its return value,
        ' so this method refreshes and clears the form either way.
        flagSave = SaveQueue(sQueueName)

        ReadQueues()
        ' NewQueue calls ReadQueues again and clears mQueueFindFlag, which readies the form for
        ' the next entry.
        NewQueue()

        If flagSave = True Then
            LogStatus("Queue " & sQueueName & " updated")
            ShowSystemMessages("Queue " & sQueueName & " updated")

            If bStatusRun = True Then
                frmStart.ResetQueue(sQueueName)

                LogStatus("Queue " & sQueueName & " reseted")
                ShowSystemMessages("Queue " & sQueueName & " reseted")
            End If
        Else
            LogStatus("Queue " & sQueueName & " NOT updated")
            ShowSystemMessages("Queue " & sQueueName & " NOT updated")
        End If
    End Sub

    ''' <summary>
    ''' Writes the queue shown in frmQueue under sQueueName. When mQueueFindFlag is True it first
    ''' deletes every Queue_Table and QueueDetail_Table row with that name. It then appends one
    ''' Queue_Table row and one QueueDetail_Table row per lstMembers item. Any exception closes both
    ''' recordsets, shows a message and returns False; True is returned only when every step
    ''' completed.
    ''' </summary>
    Public Function SaveQueue(ByVal sQueueName As String) As Boolean
        Dim Y As Integer = -1
        Dim sExtension As String = ""
        Dim sQueueAgent As String = ""

        With frmQueue
            Try
                If mQueueFindFlag = True Then
                    'Delete the existing queue and its members
                    'DB Open Queue
                    Queue = New ADODB.Recordset
                    SQL = "select QueueName from Queue_Table"
                    SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
                    Queue.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    If Queue.EOF = False Then
                        ' Deletes the current row and steps forward until EOF, so every row
                        ' matching the name is removed, duplicates included.
                        Do
                            Queue.Delete(AffectEnum.adAffectCurrent)
                            Queue.MoveNext()
                        Loop Until Queue.EOF = True
                    End If
                    Queue.Close()

                    'DB Open Queue
                    QueueDetail = New ADODB.Recordset
                    SQL = "select QueueName from QueueDetail_Table"
                    SQL = SQL & " Where QueueName = '" & Replace(sQueueName, "'", "''") & "'"
                    QueueDetail.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    If QueueDetail.EOF = False Then
                        Do
                            QueueDetail.Delete(AffectEnum.adAffectCurrent)
                            QueueDetail.MoveNext()
                        Loop Until QueueDetail.EOF = True
                    End If
                    QueueDetail.Close()
                End If

                'Save new queue.
                'DB Open Queue
                Queue = New ADODB.Recordset
                ' The table is opened without a filter only so AddNew can append a row; no
                ' existing rows are read.
                SQL = "select QueueName, InboundTelNb, ProcessMode, ProcessType,  QueueMusicFile from Queue_Table"
                Queue.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                Queue.AddNew()

                Queue.Fields("QueueName").Value = sQueueName
                Queue.Fields("InboundTelNb").Value = .txtInboundTelNb.Text
                ' The combo's zero-based position is stored rather than its text, so reordering
                ' the combo items changes what saved values mean.
                Queue.Fields("ProcessMode").Value = .cmbProcessMode.SelectedIndex
                ' ProcessType here and Priority below are always written as 0.
                Queue.Fields("ProcessType").Value = 0
                Queue.Fields("QueueMusicFile").Value = .txtQueueMusic.Text

                Queue.Update()
                Queue.Close()

                'DB Open QueueDetail
                QueueDetail = New ADODB.Recordset
                SQL = "select QueueName, Extension, QueueAgent, Priority from QueueDetail_Table"
                QueueDetail.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                'Save Queue members
                For Y = 0 To .lstMembers.Items.Count - 1
                    QueueDetail.AddNew()

                    ' Each item is marked selected as it is written; the selection does not decide
                    ' which items are saved, since every item is.
                    .lstMembers.Items(Y).Selected = True

                    ' Column 0 of a member row is stored as Extension and column 1 as QueueAgent,
                    ' matching the two-column layout NewQueue gives the list views.
                    sExtension = .lstMembers.Items(Y).Text
                    sQueueAgent = .lstMembers.Items(Y).SubItems(1).Text

                    QueueDetail.Fields("QueueName").Value = sQueueName
                    QueueDetail.Fields("Extension").Value = sExtension
                    QueueDetail.Fields("QueueAgent").Value = sQueueAgent
                    QueueDetail.Fields("Priority").Value = 0

                    QueueDetail.Update()
                Next Y
                QueueDetail.Close()
            Catch ex As Exception
                ' Both recordsets are closed because the exception may come from either the queue
                ' phase or the member phase.
                CloseRecordset(Queue)
                CloseRecordset(QueueDetail)
                m = strCaptionTexts(1180)

                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))

                Return False
            End Try
        End With

        Return True
    End Function

    ''' <summary>
    ''' Returns frmQueue to an empty entry state, then reloads the queue grid and the list of all
    ''' logins.
    ''' </summary>
    Public Sub NewQueue()
        Dim X As Integer = 0

        mQueueFindFlag = False

        With frmQueue
            .txtQueueName.Text = ""
            .txtQueueName.Enabled = True
            .txtInboundTelNb.Text = ""
            .txtQueueMusic.Text = ""
            .cmbProcessMode.SelectedIndex = 0

            ' ListView.Clear removes the columns as well as the items, so the two columns are
            ' added again each time. In Details view the items would not display without them.
            .lstMembers.Clear()
            With (.lstMembers)
                .View = View.Details

                'Neue Spalten definieren:
                .Columns.Add("", 40) 'Text und Breite an übergebene Strings anpassen
                .Columns.Add("", 140)

                .HeaderStyle = ColumnHeaderStyle.None
                .Scrollable = False
            End With

            .lstAllAvailable.Clear()
            With (.lstAllAvailable)
                .View = View.Details

                'Neue Spalten definieren:
                .Columns.Add("", 40) 'Text und Breite an übergebene Strings anpassen
                .Columns.Add("", 140)

                .HeaderStyle = ColumnHeaderStyle.None
                .Scrollable = False
            End With

            'Clean grid
            frmQueue.grdQueueList.Rows.Clear()

            'load grid again
            ReadQueues()

            'Load all logins
            'DB Open Login
            Login = New ADODB.Recordset
            ' Every login is listed in login order, with its Nombre value as the second column. An
            ' empty table leaves lstAllAvailable empty.
            SQL = "select Login, Nombre from Login_Table"
            SQL = SQL & " Order By Login"
            Login.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If Login.EOF = False Then
                Do
                    Dim q As System.Windows.Forms.ListViewItem = .lstAllAvailable.Items.Add(Login.Fields("Login").Value.ToString())
                    q.SubItems.Add(Login.Fields("Nombre").Value.ToString())
                    q = Nothing

                    Login.MoveNext()
                Loop Until Login.EOF = True
            End If
            Login.Close()

            .lstAllAvailable.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Acts on the name currently in txtQueueName, not on a grid selection. On Yes it removes that
    ''' queue's rows from both tables and resets the form; on No nothing changes.
    ''' </summary>
    Public Sub DeleteQueue()
        With frmQueue
            'first ask the user if the queue can be deleted.
            m = strCaptionTexts(1179) & " -> " & .txtQueueName.Text

            jn = MsgBox(m, MsgBoxStyle.YesNo, strCaptionTexts(505))

            If jn = vbYes Then
                'Delete all entries with this ID
                'DB Open Queue
                Queue = New ADODB.Recordset
                SQL = "select QueueName from Queue_Table"
                SQL = SQL & " Where QueueName = '" & Replace(.txtQueueName.Text, "'", "''") & "'"
                Queue.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                ' A name that matches no rows leaves EOF True at once, so the delete loop is
                ' skipped.
                If Queue.EOF = False Then
                    Do
                        Queue.Delete(AffectEnum.adAffectCurrent)
                        Queue.MoveNext()
                    Loop Until Queue.EOF = True
                End If
                Queue.Close()

                'Delete all entries with this ID
                'DB Open QueuDetail
                QueueDetail = New ADODB.Recordset
                SQL = "select QueueName from QueueDetail_Table"
                SQL = SQL & " Where QueueName = '" & Replace(.txtQueueName.Text, "'", "''") & "'"
                QueueDetail.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                If QueueDetail.EOF = False Then
                    Do
                        QueueDetail.Delete(AffectEnum.adAffectCurrent)
                        QueueDetail.MoveNext()
                    Loop Until QueueDetail.EOF = True
                End If
                QueueDetail.Close()

                NewQueue()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears frmQueue.grdQueueList and adds one row per queue in name order, with the ID, the
    ''' name, the inbound number and the stored ProcessMode index as its four cells.
    ''' </summary>
    Public Sub ReadQueues()
        Dim sQueueName As String = ""
        Dim sInboundTelNb As String = ""
        Dim nProcessMode As Integer = 0
        Dim nID As Integer = 0

        'Fill the grid with all queues
        '--------------------------------------------------
        frmQueue.grdQueueList.Rows.Clear()
        frmQueue.grdQueueList.Refresh()

        'DB Open Queue
        Queue = New ADODB.Recordset
        SQL = "select ID, QueueName, InboundTelNb, ProcessMode from Queue_Table"
        SQL = SQL & " Order by QueueName ASC"
        Queue.Open(SQL, oConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' With no queues the grid stays empty and the refresh inside this If is skipped.
        If Queue.EOF = False Then
            Do
                ' The field is turned into text and then assigned to an Integer, relying on Visual
                ' Basic's implicit string-to-Integer conversion.
                nID = Queue.Fields("ID").Value.ToString

                sQueueName = Queue.Fields("QueueName").Value.ToString
                sInboundTelNb = Queue.Fields("InboundTelNb").Value.ToString
                nProcessMode = Queue.Fields("ProcessMode").Value.ToString

                frmQueue.grdQueueList.Rows.Add(nID, sQueueName, sInboundTelNb, nProcessMode)
                Queue.MoveNext()
            Loop Until Queue.EOF = True

            frmQueue.grdQueueList.Refresh()
        End If
        Queue.Close()
    End Sub
End Class
