<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>
''' Runs the program's code as the program runs it: on one Windows Forms thread with a message
''' loop (the default form instances and the SIP engine's events belong to that thread), in a
''' scratch copy of the folder beside garmeRo.exe. Message boxes are answered and recorded here.
''' </summary>
Public NotInheritable Class UI
    Public Shared ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "garmeRo-tests-" & Process.GetCurrentProcess().Id)
    ''' <summary>Texts of the message boxes the harness closed, oldest first.</summary>
    Public Shared ReadOnly Messages As New List(Of String)
    ''' <summary>The button the harness presses in the next message boxes.</summary>
    Public Shared Answer As DialogResult = DialogResult.OK
    ''' <summary>What to do when a modal form of that name comes up (used once).</summary>
    Public Shared ReadOnly Dialogs As New Dictionary(Of String, Action(Of Form))
    ''' <summary>The messages StartProgram saw, for tests that run after another one started it.</summary>
    Public Shared ReadOnly StartMessages As New List(Of String)
    Private Shared ProgramStarted As Boolean
    Private Shared Marshal As Control

    ''' <summary>The program's default form instances (frmStart etc.); use them inside Run.</summary>
    Friend Shared ReadOnly Property Forms As garmeRo.My.MyProject.MyForms
        Get
            Return garmeRo.My.MyProject.Forms
        End Get
    End Property

    Private Shared Sub Start()
        Dim bin As String = Path.GetDirectoryName(GetType(frmStart).Assembly.Location)
        If Directory.Exists(Home) Then Directory.Delete(Home, True)
        For Each f In Directory.GetFiles(bin, "*", SearchOption.AllDirectories)
            Dim rel As String = f.Substring(bin.Length + 1)
            If rel.EndsWith(".pck") OrElse rel.StartsWith("SystemMsg") OrElse rel.StartsWith("Templates") OrElse rel = "modell.txt" OrElse rel = "forbiddenCounties.txt" Then
                If rel = "pbx.pck" Then Continue For
                Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Home, rel)))
                File.Copy(f, Path.Combine(Home, rel))
            End If
        Next
        Environment.CurrentDirectory = Home
        Dim started As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Marshal = New Control()
                                Marshal.CreateControl()
                                Dim closer As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler closer.Tick, AddressOf CloseMessageBoxes
                                closer.Start()
                                started.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        started.WaitOne()
        Run(Sub()
                mMain.LocalPath = Home
                mMain.PhoneBookDBFileNamePath = Home & "\Provisioning\PhoneBook\PhoneBook.pck"
            End Sub)
    End Sub

    Private Shared Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                SyncLock Messages
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                End SyncLock
                f.DialogResult = Answer
            ElseIf f.Visible AndAlso Dialogs.ContainsKey(f.Name) Then
                Dim act As Action(Of Form) = Dialogs(f.Name)
                Dialogs.Remove(f.Name)
                ' Later, from the message loop: a message box the action opens needs this timer.
                Marshal.BeginInvoke(act, f)
            End If
        Next
    End Sub

    ''' <summary>Runs the action on the program's thread and passes its exception on.</summary>
    Public Shared Sub Run(action As Action)
        Run(Function()
                action()
                Return True
            End Function)
    End Sub

    Public Shared Function Run(Of T)(f As Func(Of T)) As T
        SyncLock Messages
            If Marshal Is Nothing Then Start()
        End SyncLock
        Dim result As T
        Dim failure As Exception = Nothing
        Marshal.Invoke(New Action(Sub()
                                      Try
                                          result = f()
                                      Catch ex As Exception
                                          failure = ex
                                      End Try
                                  End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return result
    End Function

    ''' <summary>Waits until the condition, checked on the program's thread, holds.</summary>
    Public Shared Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until Run(condition)
            If Now > until Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Starts garmeRo as its start does, behind the licence: a key file that fails the check,
    ''' the first run's language choice (English), and the settings that an empty listen IP opens,
    ''' closed unchanged. Once per test run; returns the messages shown on the way.
    ''' </summary>
    Public Shared Function StartProgram() As List(Of String)
        If ProgramStarted Then Return New List(Of String)
        ProgramStarted = True
        Run(Sub()
                File.WriteAllLines(Path.Combine(Home, "test.key"), Enumerable.Repeat("not a key", 18))
                Dialogs("frmChooseLanguage") = Sub(f)
                                                   Answer = DialogResult.Yes
                                                   Forms.frmChooseLanguage.cmbLanguage.SelectedIndex = 0
                                                   Forms.frmChooseLanguage.cmdOk.PerformClick()
                                                   Answer = DialogResult.OK
                                               End Sub
                Dialogs("frmMainForm") = Sub(f) f.Close()
                Forms.frmStart.Show()
            End Sub)
        StartMessages.AddRange(TakeMessages())
        Return New List(Of String)(StartMessages)
    End Function

    ''' <summary>Forgets the message boxes seen so far and returns them.</summary>
    Public Shared Function TakeMessages() As List(Of String)
        SyncLock Messages
            Dim seen As New List(Of String)(Messages)
            Messages.Clear()
            Return seen
        End SyncLock
    End Function
End Class
