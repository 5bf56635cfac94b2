' Runs a listener on port 80 at the address typed on the start form, passes it to an HTTPSession
' whose ProcessThread runs on its own thread, and shows start or failure on the start form's
' status label. ShowHTTPMsg lets any thread add log lines to this window's list box. Closing sets
' the abort flag, stops the listener and aborts the threads held in ThreadsArray.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Public Class frmHTTPServer
    ''' <summary>
    ''' Public flag: set to 0 on load and to 1 as soon as closing begins.
    ''' </summary>
    Public mThreadAborted As Integer = 0
    ''' <summary>
    ''' Replaced by the loaded form in Load, so shared access reaches the window that is actually
    ''' shown.
    ''' </summary>
    Public Shared m_objHTTPServer As New frmHTTPServer()
    Public tcpListener As TcpListener = Nothing
    Private serverThread As Thread = Nothing
    Private ThreadsArray As New List(Of Thread)
    Private Sub frmHTTPServer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmStart.bezHTTPStatus.BackColor = Color.Red
        frmStart.bezHTTPStatus.ForeColor = Color.White

        Me.Dispose()
        Me.Close()
    End Sub
    Private Sub frmHTTPServer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim i As Integer = 0
            mThreadAborted = 1
            ' If Load failed before the listener was created, this throws, and the outer Catch
            ' then skips the abort loop.
            tcpListener.Stop()
            For i = 0 To ThreadsArray.Count - 1
                Try
                    ' Each Abort has its own Try, so one failing thread does not stop the others
                    ' from being aborted.
                    ThreadsArray.Item(i).Abort()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub frmHTTPServer_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_objHTTPServer = Me
        mThreadAborted = 0
        Try
            ' A bad address text or a busy port 80 ends up here; the message and stack trace are
            ' logged and the status is shown as failed.
            Dim ipAd As IPAddress = IPAddress.Parse(frmStart.txtListenIP.Text)

            ' currently port is set to 80
            Dim port As String = "80"

            tcpListener = New TcpListener(ipAd, Int32.Parse(port))
            tcpListener.Start()
            frmStart.bezHTTPStatus.Text = "Provisioning started"
            frmStart.bezHTTPStatus.BackColor = Color.GreenYellow
            frmStart.bezHTTPStatus.ForeColor = Color.Blue

            bezIP.Text = "HTTP Server started at: " & ipAd.ToString() & ":" & port
            ' The session is given the already started listener and accepts connections on the new
            ' thread.
            Dim httpServerSession As HTTPSession = New HTTPSession(tcpListener)
            'THREAD 
            Dim thread1 As New Threading.Thread(AddressOf httpServerSession.ProcessThread)

            thread1.Start()

            ListBox1.Items.Add("Server started")
        Catch ex As Exception
            frmStart.bezHTTPStatus.Text = "Provisioning failed"
            frmStart.bezHTTPStatus.BackColor = Color.Red
            frmStart.bezHTTPStatus.ForeColor = Color.White
            ListBox1.Items.Add(ex.Message.ToString())
            ListBox1.Items.Add(ex.StackTrace.ToString())
        End Try

    End Sub

    Private Sub frmHTTPServer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps fixed margins; for example, a 500 by 400 form gives a 470 by 290 list.
        ListBox1.Width = Me.Width - 30
        ListBox1.Height = Me.Height - 110
    End Sub

    ' HTTP messages
    Delegate Sub UpdateListDelegate(ByVal msg As String)
    Public Sub ShowHTTPMsg(ByVal msg As String)
        Try

            ' Calls from worker threads are re-sent to the UI thread through the delegate, which
            ' then runs the Else branch.
            If ListBox1.InvokeRequired Then
                ListBox1.Invoke(New UpdateListDelegate(AddressOf ShowHTTPMsg), msg)
            Else
                ListBox1.Items.Insert(0, msg)
                Try
                    ' New lines go on top; when the count reaches 100, the oldest at index 99 is
                    ' dropped, leaving 99 items.
                    If (ListBox1.Items.Count >= 100) Then ListBox1.Items.RemoveAt(99)
                Catch ex As Exception
                    mMain.SaveErrorLog("Modul HTTP Server " + ex.Message.ToString())
                End Try
            End If
        Catch ex As Exception
            mMain.SaveErrorLog("Modul HTTP Server " + ex.Message.ToString())
        End Try
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        ListBox1.Items.Clear()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Hide does not raise FormClosing, so the listener and its thread keep running.
        Me.Hide()
    End Sub

End Class
