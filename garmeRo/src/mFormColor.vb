''' <summary>
''' Holds fixed colour settings as decimal RGB strings for a bar's background and foreground and for
''' alternating even and odd rows, plus a changeable form background colour that starts as
''' SlateGray.
''' </summary>
Module mFormColor

    Public Const sBalkenBackRed As String = "75"
    Public Const sBalkenBackGreen As String = "192"
    Public Const sBalkenBackBlue As String = "255"

    Public Const sBalkenForeRed As String = "0"
    Public Const sBalkenForeGreen As String = "0"
    Public Const sBalkenForeBlue As String = "180"

    Public Const sZeileEvenRed As String = "255"
    Public Const sZeileEvenGreen As String = "255"
    Public Const sZeileEvenBlue As String = "225"

    Public Const sZeileOddRed As String = "255"
    Public Const sZeileOddGreen As String = "255"
    Public Const sZeileOddBlue As String = "200"

    Public mFormBackColor As Color = Color.SlateGray

End Module
