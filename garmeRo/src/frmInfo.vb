''' <summary>
''' The progress window shown while CheckgarmeRoDB runs. frmStart shows it before the check and
''' closes it right after; every step writes its text into bezInfo and calls Refresh, because the
''' check runs on the UI thread and the label would not repaint otherwise.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed on close, so the next access builds a new default instance.
        Me.Dispose()
    End Sub

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The captions are not loaded yet when this form first opens, so it carries no caption text
        ' from lng.pck.
        Me.BackColor = mFormColor.mFormBackColor

    End Sub

End Class
