''' <summary>
''' Passes telnet commands from a logged-in client to the general command handler, reached through
''' the shared m_objGetCommand that the constructor sets. GetLanguage always goes through. Other
''' commands go through only when the first field before a comma in the first parameter is
''' GeneralForm.
''' </summary>
Public Class cGetCommand
    Public Shared m_objGetCommand As garmeRo.cGetCommand
    Private objGeneralCmd As New garmeRo.cGeneralCMD

    Public Sub New()
        m_objGetCommand = Me
    End Sub

    Public Sub OnTelnetCommand(ByVal sCommand As String, ByRef objParamList As ArrayList, ByRef objTelnetClient As garmeRo.cTelnetClient)
        If sCommand = "GetLanguage" Then
            objGeneralCmd.GetGeneralForm(sCommand, objParamList, objTelnetClient)

        Else
            Dim sForm As String = ""
            Dim arrSplit As String()
            arrSplit = Nothing

            If objParamList Is Nothing OrElse objParamList.Count = 0 Then Exit Sub

            arrSplit = objParamList.Item(0).Split(",")

            If arrSplit(0) = "GeneralForm" Then

                objGeneralCmd.GetGeneralForm(sCommand, objParamList, objTelnetClient)
            End If
        End If

    End Sub
End Class
