' Reads, checks and rewrites a key file at mMain.aktKeyFile, treating it as an array of text lines
' read by fixed index. CheckTrialLicenseRegister decrypts a stored activation date and a last-run
' date through mLicense. It compares them with the creation date of pbx.pck and with today, then
' saves an encrypted copy of today as the new last-run date. WriteKeyFile stores registration
' fields at their indices and renames the file after the decrypted client name and code.
' RegisterPBX shows the registration form and reports the bActivated flag.
Option Strict Off
Imports System.IO


Public Class cLicenseRegister

    ' Decrypt Licensekey--------------------------------------------
    Public Function CheckTrialLicenseRegister(ByRef dDate As Date) As Boolean
        Dim fileReader As String
        Dim arrFilereader() As String
        Dim decryptStr As String = ""
        ' The file must exist and hold at least 18 lines, or reading index 14 or 17 below throws.
        arrFilereader = System.IO.File.ReadAllLines(mMain.aktKeyFile)

        Dim dCreateDate As Date

        Dim encStr As String
        Dim decStr As String = ""
        Dim literalStr As String
        dCreateDate = My.Computer.FileSystem.GetFileInfo(mMain.LocalPath & "\pbx.pck").CreationTime.Date

        decStr = arrFilereader(14)

        decryptStr = decStr
        decryptStr = mLicense.Decrypt(decryptStr)

        decStr = ""
        decStr = decryptStr
        Dim encryptDate As Date ' string --> Date
        ' Under Option Strict Off this converts the decrypted text to a Date at run time, so text
        ' that is not a date raises an exception here.
        encryptDate = decStr

        If IsDate(encryptDate) Then
            ' On a mismatch, False is returned and dDate is left as the caller passed it. On a
            ' match, dDate receives the pbx.pck creation date.
            If dCreateDate <> encryptDate Then
                Return False
            Else
                dDate = dCreateDate
            End If
        End If
        Dim Zeit As Date = FormatDateTime(Now, DateFormat.ShortDate)

        Dim decSystemdate As String

        decSystemdate = arrFilereader(17)
        decryptStr = decSystemdate

        decSystemdate = mLicense.Decrypt(decryptStr)
        If Not IsDate(decSystemdate) Then Return False

        ' If the stored last-run day is later than today, the check fails. For example, a stored
        ' day one day ahead of today returns False.
        If Zeit < CDate(decSystemdate) Then Return False

        'Encrypt Licensekey------------------------------------------------------
        fileReader = FormatDateTime(Now, DateFormat.ShortDate)
        literalStr = fileReader
        encStr = mLicense.Encrypt(literalStr)
        arrFilereader(17) = encStr

        ' Today replaces the last-run date, so the next check compares against this run's day and
        ' the lower limit moves forward on each successful check.
        System.IO.File.WriteAllLines(mMain.aktKeyFile, arrFilereader)

        Return True

    End Function

    ' Show Register Form-----------------------------------------------------------
    Public Function RegisterPBX() As Boolean
        ' ShowDialog blocks until the form closes. The result depends only on bActivated as it
        ' stands afterwards.
        frmRegister.ShowDialog()
        frmRegister.Hide()

        If bActivated = False Then
            Return False
        End If

        Return True
    End Function

    Public Sub WriteKeyFile(ByVal sRegCode As String, ByVal sRegClientName As String, ByVal sRegAddress As String, _
                                            ByVal sRegAddress2 As String, ByVal sRegZip As String, ByVal sRegTown As String, _
                                            ByVal sRegSimCalls As String, ByVal sGarmeRoKey As String, ByVal sActivatedDate As String, _
                                            ByVal sMaintanance As String, ByVal sLicenseType As String)
        Dim arrLine() As String
        Dim decStr As String = ""
        Dim literalStr As String
        Try
            ' The file must hold at least 16 lines for indices 2 to 15. Any exception in this
            ' block is caught and shown as "Error Code 204" with its details.
            arrLine = System.IO.File.ReadAllLines(mMain.aktKeyFile)


            'Registration Code
            arrLine(2) = sRegCode
            ' Each assignment below is followed by a full rewrite of the file, so if a later step
            ' fails, the fields written before it stay saved.
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Company Name
            arrLine(4) = sRegClientName
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Company Address
            arrLine(5) = sRegAddress
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Company Address2
            arrLine(6) = sRegAddress2
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Company zip
            arrLine(7) = sRegZip
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Company Town
            arrLine(8) = sRegTown
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Simultanous Calls
            arrLine(9) = sRegSimCalls
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'GarmeRoKEY
            arrLine(11) = sGarmeRoKey
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)


            arrLine(13) = sLicenseType
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Activated date
            arrLine(14) = sActivatedDate
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)

            'Maintenance
            arrLine(15) = sMaintanance
            System.IO.File.WriteAllLines(mMain.aktKeyFile, arrLine)
            ' Rename File "Key.txt" in ClientName + RegCode + ".key"
            decStr = sRegClientName
            ' The name and code arrive encrypted. Decrypting them gives the plain text used to
            ' build the new file name "<name> <code>.key".
            sRegClientName = mLicense.Decrypt(decStr)

            decStr = sRegCode
            sRegCode = mLicense.Decrypt(decStr)

            literalStr = sRegClientName & " " & sRegCode & ".key"

            ' The new name has no folder, so its existence is checked relative to the current
            ' directory. If that file already exists, the key file keeps its old name.
            If Not System.IO.File.Exists(literalStr) Then
                My.Computer.FileSystem.RenameFile(mMain.aktKeyFile, literalStr)
            End If

        Catch e As Exception
            m = "Error Code 204 " & vbCrLf
            m = m & e.ToString
            MsgBox(m, MsgBoxStyle.OkOnly, "Attention")
        End Try
    End Sub


End Class
