''' <summary>
''' The rule the licence check rests on, without a valid key: a key file whose stored dates do
''' not fit is refused.
''' </summary>
Public Class LicenseTests

    <Fact>
    Public Sub TrialCheckRefusesKeyFileWhoseDatesDoNotFit()
        UI.StartProgram()
        UI.Run(Sub()
                   Dim db As String = UI.Home & "\pbx.pck"
                   Dim startKey As String = mMain.aktKeyFile
                   Dim keyFile As String = Path.Combine(UI.Home, "dates.txt")
                   Dim lines(17) As String
                   For i = 0 To 17
                       lines(i) = "x"
                   Next
                   lines(17) = mLicense.Encrypt(FormatDateTime(Now, DateFormat.ShortDate))
                   mMain.aktKeyFile = keyFile
                   Dim check As New cLicenseRegister
                   ' Activation date other than the day pbx.pck was made.
                   lines(14) = mLicense.Encrypt(FormatDateTime(Now.AddDays(-40), DateFormat.ShortDate))
                   File.WriteAllLines(keyFile, lines)
                   Assert.False(check.CheckTrialLicenseRegister(Nothing))
                   ' The right activation date, but a last run in the future: the clock went back.
                   lines(14) = mLicense.Encrypt(FormatDateTime(File.GetCreationTime(db), DateFormat.ShortDate))
                   lines(17) = mLicense.Encrypt(FormatDateTime(Now.AddDays(3), DateFormat.ShortDate))
                   File.WriteAllLines(keyFile, lines)
                   Assert.False(check.CheckTrialLicenseRegister(Nothing))
                   File.Delete(keyFile)
                   mMain.aktKeyFile = startKey
               End Sub)
    End Sub
End Class
