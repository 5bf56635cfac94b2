' Converts between codec display names and numeric codec codes held as strings, GetCodecNo going
' from name to number and GetCodecName going back. Both depend on the same 0 to 4 numbering that
' the private VAX_CODEC_* constants set.
Option Strict On

Public Class cCodec

    Public Const G711U_TEXT As String = "G711u-Law"
    Public Const G711A_TEXT As String = "G711a-Law"
    Public Const ILBC_TEXT As String = "iLBC"
    Public Const G610_TEXT As String = "GSM6.10"
    Public Const G729_TEXT As String = "G729"

    Private Const VAX_CODEC_GSM610 As Long = 0
    Private Const VAX_CODEC_ILBC As Long = 1
    Private Const VAX_CODEC_G711A As Long = 2
    Private Const VAX_CODEC_G711U As Long = 3
    Private Const VAX_CODEC_G729 As Long = 4

    Public Const TOTAL_SIZE_CODEC As Long = 4

    Public Sub New()

    End Sub

    Public Function GetCodecNo(ByVal sCodecName As String) As String
        Dim idx As Integer
        ' The array order must match the VAX_CODEC_* values, because the array index is returned
        ' as the codec number. For example, "iLBC" is found at index 1 and comes back as "1".
        Dim codecArr() As String = {G610_TEXT, ILBC_TEXT, G711A_TEXT, G711U_TEXT, G729_TEXT}
        idx = Array.IndexOf(codecArr, sCodecName)

        If idx = -1 Then
            Return ""
        End If
        Return Convert.ToString(idx)
    End Function

    Function GetCodecName(ByVal sCodecNo As String) As String
        Dim sCodecName As String = ""
        ' A number outside 0 to 4 matches no case and returns "". Non-numeric text, including "",
        ' throws here.
        Select Case Convert.ToInt32(sCodecNo)
            Case VAX_CODEC_G711U
                sCodecName = G711U_TEXT
            Case VAX_CODEC_G711A
                sCodecName = G711A_TEXT
            Case VAX_CODEC_ILBC
                sCodecName = ILBC_TEXT
            Case VAX_CODEC_GSM610
                sCodecName = G610_TEXT
            Case VAX_CODEC_G729
                sCodecName = G729_TEXT
        End Select
        Return sCodecName
    End Function

End Class
