' Records from and plays to wave devices through the WaveExCtrl1 control, with the txtRecFile box
' holding the one path that every record and play action reads. Load fills the format and device
' lists and attaches the four display views to the control's interface. The record handlers check
' the name, add ".wav", ask before overwriting and then start recording. Record and Play return a
' Boolean, and that value decides which buttons are enabled. The stop button, the Start/Stop
' toggle and OnPlayDone each reset the buttons and clear the views in the same way.
Imports System.IO
Public Class frmSearch
    ''' <summary>
    ''' Base folder for the SoundFiles directory, used by the search and browse dialogs and by the
    ''' fallback path in cmdRecord_Click.
    ''' </summary>
    Dim LocalPath As String = Application.StartupPath
    ''' <summary>
    ''' Shared message buffer that several handlers reuse for MsgBox text.
    ''' </summary>
    Dim m As String = ""

    Private Sub frmRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strVersion As String = ""

        Me.cmdRecord.Enabled = True
        ' Stop stays disabled until Record or Play reports success.
        Me.cmdStop.Enabled = False
        Me.bezWaveFormat.Text = ""
        cmbWaveFormatPlay.Items.Add("PCM 8,000 KHz; 16 bit; Mono")
        cmbWaveFormatPlay.Items.Add("PCM 48.000 KHz; 16 bit; Estéreo")
        ' The order of these two items must match the Select Case in cmdPlay_Click, which maps
        ' index 0 and index 1 to format IDs.
        cmbWaveFormatPlay.SelectedIndex = 0
        ToolTip1.SetToolTip(cmdExit, "Exit Recorder")
        ToolTip1.SetToolTip(cmdBrowse, "Browse for Folder to save Wave File")
        ToolTip1.SetToolTip(cmdSearch, "Search Wave File")
        ToolTip1.SetToolTip(cmdClear, "Delete Filename")
        ToolTip1.SetToolTip(cmdRecord, "Start Record wave File")
        ToolTip1.SetToolTip(cmdPlay, "Play wave File")
        ToolTip1.SetToolTip(cmdStop, "Stop Record / Play")

        Me.txtRecFile.Text = ""
        ' Innstans  argumentum. (Retornat per)
        Dim AssemblyName As System.Reflection.AssemblyName
        AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()
        '' Obtem  as versions especificas.
        Dim Major As String = AssemblyName.Version.Major.ToString()
        Dim Minor As String = AssemblyName.Version.Minor.ToString()
        Dim Build As String = AssemblyName.Version.Build.ToString()
        Dim Revision As String = AssemblyName.Version.Revision.ToString()
        ' Set version
        strVersion = "v" & Major & "." & Minor & "." & Build & "." & Revision
        Me.Text = "garmeRo Wave Rocorder - " & strVersion
        Me.bezStatus.Text = ""

        ' Because "[WAVE_MAPPER]" is item 0, control device n sits at combo index n+1.
        Me.CBInputs.Items.Add("[WAVE_MAPPER]")
        For lDevice As Integer = 0 To WaveExCtrl1.WaveInNumDevs - 1
            Me.CBInputs.Items.Add(WaveExCtrl1.WaveInGetDeviceName(lDevice))
        Next lDevice
        If (WaveExCtrl1.WaveInNumDevs > 0) Then
            ' Index 1 is the first real device. Setting it raises TextChanged, which passes the
            ' name to the control. With no devices nothing is selected.
            Me.CBInputs.SelectedIndex = 1
        End If

        Me.CBOutputs.Items.Add("[WAVE_MAPPER]")
        For lDevice As Integer = 0 To WaveExCtrl1.WaveOutNumDevs - 1
            Me.CBOutputs.Items.Add(WaveExCtrl1.WaveOutGetDeviceName(lDevice))
        Next lDevice
        If (WaveExCtrl1.WaveOutNumDevs > 0) Then
            Me.CBOutputs.SelectedIndex = 1
        End If
        WaveExCtrl1.RecordBufferLength = 2048 'for sample
        ' All four views read the same control interface, and each stop path clears all four.
        SpectrumLines.Source = WaveExCtrl1.ControlInterface
        SpectrumArea.Source = WaveExCtrl1.ControlInterface
        WaveLines.Source = WaveExCtrl1.ControlInterface
        VolumeView.Source = WaveExCtrl1.ControlInterface

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Application.Exit()
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Me.txtRecFile.Text = ""
    End Sub

    Private Sub cmdStartRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartRecord.Click
        ' The record format is set again on every press, before the Start/Stop branch is chosen.
        WaveExCtrl1.RecordFormatID = "01000100401F0000803E0000020010000000"
        ' The button's caption is the toggle's state: "Start" means idle and "Stop" means
        ' recording.
        If cmdStartRecord.Text = "Start" Then
            cmdStartRecord.Text = "Stop"
            Dim recFile As String = ""
            ' Only a box that is exactly empty is rejected here.
            If Me.txtRecFile.Text = Trim("") Then
                m = "Missing File Name"
                MsgBox(m, vbOKOnly, "Attention")
                ' Puts the caption back so the toggle stays idle after a rejected start.
                cmdStartRecord.Text = "Start"
                Exit Sub
            End If
            recFile = Me.txtRecFile.Text
            Dim f As FileInfo = New FileInfo(recFile)
            ' For example, "take1" becomes "take1.wav", while "A.WAV" is kept because the check
            ' ignores case.
            If Not (recFile.EndsWith(".wav", System.StringComparison.OrdinalIgnoreCase)) Then
                txtRecFile.Text = txtRecFile.Text & ".wav"
                txtRecFile.Refresh()
                recFile = txtRecFile.Text
            End If
            If (File.Exists(recFile)) Then
                m = New FileInfo(recFile).FullName & " exist, overwrite ?"
                If MsgBox(m, vbOKCancel, "Attention") = vbCancel Then
                    cmdStartRecord.Text = "Start"
                    Exit Sub
                End If
            End If
            bezStatus.ForeColor = Color.Red
            bezStatus.Text = "Recording"
            ' If Record fails, Stop stays disabled, Record and Play stay enabled, and the next
            ' lines put the toggle back to idle.
            cmdStop.Enabled = WaveExCtrl1.Record(recFile)
            cmdRecord.Enabled = Not cmdStop.Enabled
            cmdPlay.Enabled = Not cmdStop.Enabled
            If Not cmdStop.Enabled Then
                cmdStartRecord.Text = "Start"
                bezStatus.Text = ""
            End If
        ElseIf cmdStartRecord.Text = "Stop" Then
            ' Does the same reset as cmdStop_Click.
            cmdStartRecord.Text = "Start"
            WaveExCtrl1.RecordStop()
            WaveExCtrl1.PlayStop()
            VolumeView.Clear()
            SpectrumArea.Clear()
            SpectrumLines.Clear()
            WaveLines.Clear()
            cmdStop.Enabled = False
            cmdRecord.Enabled = Not cmdStop.Enabled
            cmdPlay.Enabled = Not cmdStop.Enabled
            bezStatus.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Unlike the toggle, this path redirects into SoundFiles when the target folder does not
    ''' exist. It does not reset the status text if Record fails.
    ''' </summary>
    Private Sub cmdRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecord.Click
        bezWaveFormat.Text = "Record " & WaveExCtrl1.RecordFormatName

        Dim recFile As String = ""
        If Me.txtRecFile.Text = Trim("") Then
            m = "Missing File Name"
            MsgBox(m, vbOKOnly, "Attention")
            Exit Sub
        End If
        recFile = Me.txtRecFile.Text

        'Check Extension
        Dim f As FileInfo = New FileInfo(recFile)

        If Not (recFile.EndsWith(".wav", System.StringComparison.OrdinalIgnoreCase)) Then
            txtRecFile.Text = txtRecFile.Text & ".wav"
            txtRecFile.Refresh()
            recFile = txtRecFile.Text
            ' Rebuilt so that the overwrite prompt shows the full path including ".wav".
            f = New FileInfo(recFile)
        End If

        If (File.Exists(recFile)) Then
            m = f.FullName & " exist, overwrite ?"
            Dim b As Integer
            b = MsgBox(m, vbOKCancel, "Attention")
            If b = vbCancel Then Exit Sub
        Else
            ' Checked only when the file does not exist yet. For example, "X:\nowhere\a.wav"
            ' becomes LocalPath & "\SoundFiles\a.wav" if that folder is missing.
            Dim directoryName As String = System.IO.Path.GetDirectoryName(recFile)

            If Not System.IO.Directory.Exists(directoryName) Then
                recFile = LocalPath & "\SoundFiles\" & System.IO.Path.GetFileName(recFile)
                ' Setting the text fires txtRecFile_TextChanged, which enables Record and Play
                ' before the result of Record overrides them below.
                txtRecFile.Text = recFile
            End If
        End If

        bezStatus.ForeColor = Color.Red
        bezStatus.Text = "Recording"
        cmdStop.Enabled = WaveExCtrl1.Record(recFile)
        cmdRecord.Enabled = Not cmdStop.Enabled
        cmdPlay.Enabled = Not cmdStop.Enabled

    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        cmdStartRecord.Text = "Start"
        ' Stops both recording and playback, so one button ends whichever is running.
        WaveExCtrl1.RecordStop()
        WaveExCtrl1.PlayStop()
        VolumeView.Clear()
        SpectrumArea.Clear()
        SpectrumLines.Clear()
        WaveLines.Clear()
        cmdStop.Enabled = False
        cmdRecord.Enabled = Not cmdStop.Enabled
        cmdPlay.Enabled = Not cmdStop.Enabled
        bezStatus.Text = ""
    End Sub

    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlay.Click

        ' Any other index keeps the previous PlayFormatID.
        Select Case cmbWaveFormatPlay.SelectedIndex
            Case 0
                WaveExCtrl1.PlayFormatID = "01000100401F0000803E0000020010000000"
            Case 1
                WaveExCtrl1.PlayFormatID = "0100020080BB000000EE0200040010000000"
        End Select

        bezWaveFormat.Text = "PLay " & WaveExCtrl1.PlayFormatName
        bezStatus.ForeColor = Color.Blue
        bezStatus.Text = "Playing"
        ' Plays the path in the box exactly as it is, without the extension or existence checks
        ' that recording uses.
        cmdStop.Enabled = WaveExCtrl1.Play(txtRecFile.Text)
        cmdRecord.Enabled = Not cmdStop.Enabled
        cmdPlay.Enabled = Not cmdStop.Enabled

    End Sub

    Private Sub CBInputs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBInputs.TextChanged
        ' The combo text is passed unchanged, including the "[WAVE_MAPPER]" entry.
        WaveExCtrl1.WaveInDevice = Me.CBInputs.Text
    End Sub

    Private Sub CBOutputs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOutputs.TextChanged
        WaveExCtrl1.WaveOutDevice = Me.CBOutputs.Text
    End Sub

    ''' <summary>
    ''' Raised by the control when playback ends. It resets the buttons and views without calling
    ''' PlayStop.
    ''' </summary>
    Private Sub WaveExCtrl1_OnPlayDone(ByVal sender As Object, ByVal e As System.EventArgs) Handles WaveExCtrl1.OnPlayDone
        cmdStartRecord.Text = "Start"
        cmdStop.Enabled = False
        cmdRecord.Enabled = Not cmdStop.Enabled
        cmdPlay.Enabled = Not cmdStop.Enabled
        bezStatus.Text = ""
        VolumeView.Clear()
        SpectrumArea.Clear()
        SpectrumLines.Clear()
        WaveLines.Clear()
    End Sub

    Private Sub WaveExCtrl1_OnDebug(ByVal sender As System.Object, ByVal e As AxWAVEEXCONTROLLib._IWaveExCtrlEvents_OnDebugEvent) Handles WaveExCtrl1.OnDebug
        ' Puts the newest message first, followed by CR LF and then the older log.
        Me.TxtLog.Text = e.message & Convert.ToChar(13) & Convert.ToChar(10) & Me.TxtLog.Text
    End Sub


    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        ' The dialog opens in the SoundFiles folder and lists only .wav files.
        Me.OpenFileDialog1.InitialDirectory = LocalPath & "\SoundFiles"
        Me.OpenFileDialog1.DefaultExt = ".wav"
        Me.OpenFileDialog1.Filter = "Wave Files|*.wav"
        Me.OpenFileDialog1.FilterIndex = 1
        If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtRecFile.Text = Me.OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Me.FolderBrowserDialog1.SelectedPath = LocalPath & "\SoundFiles"
        If Me.FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The trailing backslash lets the user type a file name straight after the chosen
            ' folder.
            Me.txtRecFile.Text = Me.FolderBrowserDialog1.SelectedPath & "\"
        End If

    End Sub

    Private Sub txtRecFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRecFile.TextChanged

        ' Keeps Record and Play disabled while the box is empty. This runs on every change,
        ' including the ones the record and dialog handlers make.
        If Me.txtRecFile.Text = Trim("") Then
            Me.cmdPlay.Enabled = False
            Me.cmdRecord.Enabled = False
        Else
            Me.cmdPlay.Enabled = True
            Me.cmdRecord.Enabled = True
        End If

    End Sub
End Class
