Imports System.IO

''' <summary>
''' A form that compares the installed program version with a version read from a server text file
''' and, when the server's is newer, downloads the setup archive into the local program folder. Load
''' fills the two Version fields that the Download button compares again later.
''' </summary>
Public Class frmUpdate

#Region " Variables "

    Private mReader As StreamReader
    ''' <summary>
    ''' Set by Version.TryParse in the Load handler and read again in btnDownload_Click, so the
    ''' Download button depends on Load having run first.
    ''' </summary>
    Private nInstalledVersion As New Version
    Private nUpdateVersion As New Version
    ''' <summary>
    ''' The raw first line of the server's version file, shown to the user in labels and messages.
    ''' </summary>
    Private sUpdateVersion As String = ""
    Private UpdateVersionFile As String = "http://pbx-updates.example/update/version.txt"
    Private ServerUpdatePBXFile As String = "http://pbx-updates.example/update/garmeRo-setup.zip"
#End Region


    Private Sub frmUpdate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

#Region " Form Load "

    Private Sub frmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim mFileInfo As String
        Me.Text = mLanguage.strCaptionTexts(551)

        lblAktVersion.Text = mLanguage.strCaptionTexts(552)
        lblVersionServer.Text = mLanguage.strCaptionTexts(553)
        lblDownload.Text = mLanguage.strCaptionTexts(554)
        lbSaveTo.Text = mLanguage.strCaptionTexts(555)
        btnDownload.Text = mLanguage.strCaptionTexts(556)
        btnExit.Text = mLanguage.strCaptionTexts(557)

        ' Download stays disabled unless the check below finds a newer server version. Without a
        ' network connection the handler ends with it still disabled.
        btnDownload.Enabled = False

        If My.Computer.Network.IsAvailable = True Then
            Try
                lblAktVersion.Text = mLanguage.strCaptionTexts(552) & " " & mMain.AktProgrammVersion

                ' DownloadFile without an overwrite argument throws if the target exists, so any
                ' earlier copy is deleted first.
                If File.Exists(mMain.LocalPath & "\version.txt") = True Then
                    Kill(mMain.LocalPath & "\version.txt")
                End If
                ' aktuelle Version vom Server holen
                My.Computer.Network.DownloadFile(UpdateVersionFile, _
                                                 mMain.LocalPath & "\version.txt")

                ' Leading "v" characters are removed so that, for example, "v1.2.3" parses as
                ' 1.2.3. The trimmed value is written back to mMain.AktProgrammVersion.
                mMain.AktProgrammVersion = mMain.AktProgrammVersion.TrimStart("v"c)
                Version.TryParse(mMain.AktProgrammVersion, nInstalledVersion)
                mFileInfo = mMain.LocalPath & "\version.txt"

                If File.Exists(mFileInfo) Then
                    mReader = New StreamReader(mFileInfo)
                    ' Only the first line of the file is used as the server version; anything
                    ' after it is ignored.
                    sUpdateVersion = mReader.ReadLine
                    mReader.Close()
                    mReader.Dispose()
                    Version.TryParse(sUpdateVersion, nUpdateVersion)
                    ' Version compares component by component, so 1.10.0 counts as newer than
                    ' 1.9.5, although a string comparison would order them the other way.
                    If nUpdateVersion > nInstalledVersion Then
                        lblVersionServer.Text = mLanguage.strCaptionTexts(558) & " " & sUpdateVersion
                        btnDownload.Enabled = True
                    Else
                        lblVersionServer.Text = mLanguage.strCaptionTexts(559)
                        btnDownload.Enabled = False
                    End If
                End If
            Catch ex As Exception
                ' Failures in the download, the file read or the label updates end up here, and
                ' the message includes the full exception text with stack trace.
                mMain.m = ex.Message & vbNewLine
                mMain.m = mMain.m & ex.ToString
                MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
            End Try
        End If

    End Sub

#End Region

#Region " OnClick Event "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        If My.Computer.Network.IsAvailable = True Then
            Try
                lbSaveTo.Text = mLanguage.strCaptionTexts(555) & " " & mMain.LocalPath & "\version.txt"
                lbSaveTo.Refresh()
                btnDownload.Enabled = False

                ' The comparison from Load is repeated here. Answering No re-enables the button so
                ' the user can try again.
                If nUpdateVersion > nInstalledVersion Then
                    mMain.m = mLanguage.strCaptionTexts(560)
                    mMain.jn = MsgBox(mMain.m, MsgBoxStyle.YesNo, mLanguage.strCaptionTexts(509))

                    If mMain.jn = vbYes Then
                        ' The archive is deleted first for the same reason as version.txt:
                        ' DownloadFile would throw on an existing target.
                        If File.Exists(mMain.LocalPath & "\garmeRo-setup.zip") Then
                            Kill(mMain.LocalPath & "\garmeRo-setup.zip")
                        End If
                        ' aktuelle Version vom Server holen
                        My.Computer.Network.DownloadFile(ServerUpdatePBXFile, mMain.LocalPath & "\garmeRo-setup.zip")

                        ' The summary message starts with the current-version label text, then
                        ' adds the server version string and further caption lines.
                        mMain.m = lblAktVersion.Text & vbNewLine
                        mMain.m = mMain.m & mLanguage.strCaptionTexts(561) & " " & sUpdateVersion & vbNewLine
                        mMain.m = mMain.m & vbNewLine
                        mMain.m = mMain.m & mLanguage.strCaptionTexts(562) & " " & vbNewLine
                        mMain.m = mMain.m & mLanguage.strCaptionTexts(563) & " " & vbNewLine
                        mMain.m = mMain.m & mLanguage.strCaptionTexts(564) & " " & vbNewLine
                        MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
                    Else
                        btnDownload.Enabled = True
                    End If
                Else
                    mMain.m = mLanguage.strCaptionTexts(559)
                    MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
                End If
                btnExit.Enabled = True
            Catch ex As Exception
                ' Unlike the Load handler, only the exception message is shown here, without the
                ' stack trace.
                mMain.m = ex.Message & vbNewLine
                MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
            End Try

        Else
            ' This branch runs when no network connection is reported.
            mMain.m = mLanguage.strCaptionTexts(53)
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, mLanguage.strCaptionTexts(509))
        End If
    End Sub


#End Region

End Class
