' Records mono, 16-bit, 8 kHz sound through the Windows MCI string interface, saves it as a WAV
' file and plays a chosen WAV file back. StartRecord opens a wave audio device under the alias
' capture and starts recording. StopRecord pauses the device, asks for a file name, then saves and
' closes it, and closing the form closes the alias again. The Record and Stop buttons are toggled
' so only one of them can be pressed at a time.
Imports System.Runtime.InteropServices
Public Class frmRecord
    ''' <summary>
    ''' mciSendString returns 0 on success and an MCI error code otherwise; only the save in
    ''' StopRecord checks the result.
    ''' </summary>
    Private Declare Function mciSendString Lib "winmm.dll" Alias _
                                "mciSendString" _
                                (ByVal command As String, ByVal _
                                buffer As System.Text.StringBuilder, _
                                ByVal bufferSize As Integer, _
                                ByVal hwndCallback As IntPtr) As Integer
    Private LocalPath As String = Application.StartupPath

    Private Sub frmRecord_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the capture device if the form is closed while recording; when nothing is open,
        ' MCI returns an error that is ignored.
        mciSendString("close capture", Nothing, 0, 0)
        Dispose()
    End Sub

    Private Sub frmRecord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = strCaptionTexts(361)
        cmdRecord.Text = strCaptionTexts(362)
        cmdStop.Text = strCaptionTexts(363)
        cmdSearch.Text = strCaptionTexts(364)
        cmdPlay.Text = strCaptionTexts(365)
        cmdExit.Text = strCaptionTexts(366)
        cmdRecord.Enabled = True
        cmdStop.Enabled = False

    End Sub
    Private Sub cmdRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecord.Click
        cmdRecord.Enabled = False
        cmdStop.Enabled = True
        StartRecord()
    End Sub
    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        cmdRecord.Enabled = True
        cmdStop.Enabled = False

        StopRecord()
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click

        OpenFileDialog1.InitialDirectory = LocalPath & "\SoundFiles"
        OpenFileDialog1.DefaultExt = ".wav"
        OpenFileDialog1.Filter = "Wave Files|*.wav"
        OpenFileDialog1.FilterIndex = 1
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtSoundFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlay.Click
        If txtSoundFile.Text = "" Then Exit Sub
        ' Background mode returns at once, and playing another file replaces the current sound.
        My.Computer.Audio.Play(txtSoundFile.Text, AudioPlayMode.Background)
    End Sub

    Function StartRecord() As Boolean
        Try
            Dim iSamplesPerSecondInHz As Integer = 8000
            Dim iBitsPerSample As Integer = 16
            Dim iNoOfChannels As Integer = 1
            ' Block alignment is 1 channel × 16 bits / 8 = 2 bytes per sample, so bytes per second
            ' is 8000 × 2 = 16000.
            Dim iBytesPerSample As Short = (iNoOfChannels * iBitsPerSample) / 8
            Dim iBytesPerSecond As Integer = iSamplesPerSecondInHz * iBytesPerSample

            ' The alias capture names this device in every later MCI command on this form.
            mciSendString("open new type waveaudio alias capture", Nothing, 0, 0)

            mciSendString("set capture samplespersec " & iSamplesPerSecondInHz & _
                            " channels " & iNoOfChannels & _
                            " bitspersample " & iBitsPerSample & _
                            " alignment " & iBytesPerSample & _
                            " bytespersec " & iBytesPerSecond, Nothing, 0, 0)
            mciSendString("record capture", Nothing, 0, 0)
            Return True
        Catch exError As Exception
            Console.WriteLine(exError.Message)
            StartRecord = False
            ' Any exception is thrown again as an ArgumentException, so the click handler's button
            ' changes are not undone.
            Throw _
                New ArgumentException("File Name Not Specified.")
        End Try
    End Function

    Public Function StopRecord() As Boolean
        Try
            StopRecord = True

            SaveFileDialog1.InitialDirectory = LocalPath & "\SoundFiles"
            SaveFileDialog1.DefaultExt = ".wav"
            SaveFileDialog1.Filter = "Wave Files|*.wav"
            SaveFileDialog1.FilterIndex = 1

            ' Pausing first stops capture while the save dialog is open, so the time spent in the
            ' dialog is not recorded.
            mciSendString("pause capture", Nothing, 0, 0)


            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Quotes around the file name let paths that contain spaces be saved.
                Dim sSaveFile As String = "save capture  """ & SaveFileDialog1.FileName & """"

                ' A nonzero MCI result marks the save as failed and leaves the status label
                ' unchanged.
                If mciSendString(sSaveFile, Nothing, 0, 0) <> 0 Then StopRecord = False
                ' Close runs after the save attempt; if the dialog is cancelled, the Else branch
                ' closes the paused device.
                mciSendString("close capture", Nothing, 0, 0)
                If StopRecord Then Label1.Text = strCaptionTexts(367)

            Else
                mciSendString("close capture", Nothing, 0, 0)
            End If
        Catch exError As Exception
            Console.WriteLine(exError.Message)
            mciSendString("close capture", Nothing, 0, 0)
            StopRecord = False
            Throw _
                New ArgumentException("File Name Not Specified.")
        End Try
        Return StopRecord
    End Function

    ''' <summary>
    ''' Shows the current time in the long time format on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        bezTimer.Text = FormatDateTime(Now, DateFormat.LongTime)
    End Sub


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
End Class
