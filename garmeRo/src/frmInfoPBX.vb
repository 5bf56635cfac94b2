''' <summary>
''' The info dialog behind frmStart's cmdInfo: program name and version, closed with OK.
''' </summary>
Public Class frmInfoPBX

    Private Sub frmInfoPBX_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmInfoPBX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = mFormColor.mFormBackColor

        ' AktProgrammVersion is set by frmStart_Load ("v" and the four assembly version parts);
        ' the text matches frmStart.bezServerInfo.
        bezVersion.Text = "garmeRo Sip Server " & mMain.AktProgrammVersion

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

End Class
