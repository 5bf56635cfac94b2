Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Public Class frmRegister

    ''' <summary>
    ''' Set to the loaded instance in frmRegister_Load, so shared code can reach the open
    ''' registration form.
    ''' </summary>
    Public Shared m_objRegisterForm As frmRegister
    Public Shared m_objRegisterClient As New cRegisterClient
    Private objLicenseRegister As New cLicenseRegister()

    Private deleting As Boolean = False
    Public sLocalPath As String = Application.StartupPath

    Private nKeyDownloads As Integer = 0

    Private bIsActivated As Boolean = False

    ''' <summary>
    ''' Holds the server's "first;second" reply field and starts at "0;0". The same name is reused
    ''' as the parameter of RegisterPBX, which shadows this field inside that method.
    ''' </summary>
    Private sRegisterLeft As String = "0;0"

    ''' <summary>
    ''' Filled as a side effect of GetHash and sent to the server at activation. The Check call in
    ''' frmRegister_Load sets it before the user can click the activate link.
    ''' </summary>
    Private sComputerID As String = ""
    Private garmeRoKey As String = ""

    Private sRegCode As String = ""
    Private sRegClientName As String = ""
    Private sRegAddress As String = ""
    Private sRegAddress2 As String = ""
    Private sRegZip As String = ""
    Private sRegTown As String = ""
    Private sRegSimCalls As String = ""
    Private RegClientMail As String = ""
    Private sActivatedDate As String = ""
    Private sMaintanance As String = ""

    Private Sub frmRegister_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close also covers the case where Load closes the form at once because a
        ' valid activation file already exists.
        Dispose()
    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_objRegisterForm = Me
        lnkActivate.Enabled = False
        txtRegisterKey.Text = ""

        ' Check recomputes the machine hash and compares it with the decrypted activation file. If
        ' they match, activation is skipped and the form closes without ever being shown.
        If Check() Then
            bActivated = True
            Me.Close()
        Else
            Me.Show()
            lnkActivate.Enabled = True
            lnkActivate.Visible = True
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

    Private Sub lnkActivate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkActivate.LinkClicked
        Dim sregisterKey As String = txtRegisterKey.Text

        ' A complete key is 29 characters long: 25 letters or digits in five groups of five,
        ' joined by four dashes by txtRegisterKey_TextChanged.
        If (sregisterKey.Trim = "" Or sregisterKey.Length < 29) Then
            m = strCaptionTexts(1331)
            MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
            Exit Sub
        End If

        Dim sExternalIP As String
        Dim sTimeStamp As String
        Dim localClientParams As ArrayList

        ' Any old connection is dropped before a new one is made, so the reply to this request
        ' arrives on a fresh session. When the network is not available, nothing is sent and no
        ' message is shown.
        If My.Computer.Network.IsAvailable = True Then
            bezConnectToServer.Show()
            m_objRegisterClient.OnDisconnect()
            If m_objRegisterClient.Connect() = False Then
                m_objRegisterClient.OnDisconnect()
                m = strCaptionTexts(1332)
                MsgBox(m)
                Exit Sub
            End If
        End If

        If My.Computer.Network.IsAvailable = True Then
            sExternalIP = GetExternalIP()
            sTimeStamp = FormatDateTime(Now, DateFormat.ShortDate) + "-" + FormatDateTime(Now, DateFormat.LongTime)

            localClientParams = New ArrayList
            ' Builds one comma-separated parameter: a tag, a fixed number, the key, the external
            ' IP, a timestamp and the machine hash. The key cannot contain commas because KeyPress
            ' only lets letters, digits and control keys through.
            localClientParams.Add("RegisterForm,3361366," & sregisterKey & "," & sExternalIP & "," & sTimeStamp & "," & sComputerID & "")
            SendCommand("RegisterPBX", localClientParams)
        End If
    End Sub

    ''' <summary>
    ''' Interprets the server's "first;second" counts. For "2;1" it writes and verifies the
    ''' activation file, then saves the key file. For "0;5" it shows the critical message. For "3;0"
    ''' it shows the exclamation message. If either part is not a number or the ";" is missing, CInt
    ''' or the index throws and the catch shows its message. The connection is dropped on every
    ''' path.
    ''' </summary>
    Private Sub RegisterPBX(ByVal sRegisterLeft As String)
        Try
            Dim sRes As String = sRegisterLeft
            If CInt(sRes.Split(";"c)(0)) > 0 Then
                If CInt(sRes.Split(";"c)(1)) > 0 Then
                    Generate()
                    bActivated = True
                    ' Reading the file straight back through Check confirms that the encrypted
                    ' hash round-trips before the license details are stored.
                    If Check() = True Then

                        Dim sRegisterKey As String = txtRegisterKey.Text
                        Call objLicenseRegister.WriteKeyFile(sRegCode, sRegClientName, sRegAddress, sRegAddress2, sRegZip, sRegTown, sRegSimCalls, sRegisterKey, sActivatedDate, sMaintanance, "Full-License")
                        MsgBox(strCaptionTexts(1333))

                        ' The form controls are changed through Invoke only when this runs on a
                        ' thread other than the one that created the link label.
                        If lnkActivate.InvokeRequired = True Then Me.Invoke(New DelegateSub(AddressOf SetRegForm))
                        m_objRegisterClient.OnDisconnect()
                        Exit Sub
                    Else
                        m = strCaptionTexts(1335)
                        MsgBox(m, MsgBoxStyle.Exclamation, strCaptionTexts(505))
                    End If
                Else
                    m = strCaptionTexts(1336)
                    MsgBox(m, MsgBoxStyle.Exclamation, strCaptionTexts(505))
                End If
            Else
                m = strCaptionTexts(1340) & vbCrLf
                m = m & strCaptionTexts(1341) & vbCrLf
                m = m & strCaptionTexts(1339)
                MsgBox(m, MsgBoxStyle.Critical, strCaptionTexts(505))
                m_objRegisterClient.OnDisconnect()
                Exit Sub
            End If
        Catch ex As Exception
            m = strCaptionTexts(1337) & vbCrLf
            m = m & strCaptionTexts(1338) & vbCrLf
            m = m & strCaptionTexts(1339)
            MsgBox(m, MsgBoxStyle.Critical, strCaptionTexts(505))
            m_objRegisterClient.OnDisconnect()
            Exit Sub
        End Try
        m_objRegisterClient.OnDisconnect()
    End Sub


    Public Sub Generate()
        ' Stores a single line: the encrypted machine hash. Check reads that line back.
        Dim a_FilePath As String = LocalPath + "\garmeRo.y"
        Dim content As String = ""
        Dim objstreamwriter As StreamWriter = Nothing
        Dim encoding As System.Text.Encoding = Nothing
        encoding = System.Text.Encoding.ASCII

        content = GetHash()
        content = Encrypt(content)
        ' The writer below opens in append mode. Deleting the old file first keeps the new hash on
        ' the first line, which is the only line Check reads.
        If File.Exists(a_FilePath) Then
            Kill(a_FilePath)
        End If
        objstreamwriter = New StreamWriter(a_FilePath, True, encoding)
        objstreamwriter.Write(content)
        objstreamwriter.Close()
    End Sub

    Public Function Check() As Boolean
        Dim Content As String = ""
        Dim objstreamwriter As StreamWriter = Nothing
        Dim encoding As System.Text.Encoding = Nothing
        encoding = System.Text.Encoding.ASCII

        ' The expected value is recomputed from the current machine each time. If the volume size,
        ' OS or processor values change, the stored value no longer matches.
        Content = GetHash()

        If File.Exists(LocalPath + "\garmeRo.y") Then
            Dim lines() As String
            lines = System.IO.File.ReadAllLines(LocalPath + "\garmeRo.y")
            Dim s As String = lines(0)
            Dim strRes As String = ""
            strRes = s
            ' Decrypt returns its input unchanged on any failure, so a damaged line is compared in
            ' its raw form.
            s = Decrypt(strRes)
            If Content = s Then
                Return True
            End If
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Generates a Hash-Code derived from Volume and Operatingsystem
    ''' </summary>
    ''' <returns>String representing HashCode</returns>
    ''' <remarks></remarks>
    Public Function GetHash() As String
        ' Builds 16 blocks of eight characters each, 128 in all, from machine properties and fixed
        ' zero blocks. The last block is the hash of the 120 characters before it. If any lookup
        ' throws, the string built up to that point is returned after the message.
        Dim sStr As String = ""
        Try
            sStr += "00000000"
            sStr += Hex(My.Computer.FileSystem.GetDriveInfo(Environ("SYSTEMDRIVE")).TotalSize().GetHashCode())
            sStr += Hex(My.Computer.Info.OSFullName.GetHashCode())
            sStr += Hex(My.Computer.Info.OSPlatform.GetHashCode())
            sStr += Hex(My.Computer.Info.OSVersion.GetHashCode())
            sStr += "00000000"
            sStr += "00000000"
            sStr += "00000000"
            sStr += "00000000"
            sStr += "00000000"
            sStr += Hex(Environ("PROCESSOR_ARCHITECTURE").GetHashCode())
            sStr += "00000000"
            sStr += Hex(Environ("NUMBER_OF_PROCESSORS").GetHashCode())
            ' OpenSubKey returns Nothing when the key is absent. The resulting exception is caught
            ' below and cuts the string short.
            sStr += Hex(My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\0\").GetValue("~MHZ").GetHashCode())
            sStr += "00000000"
            sStr += Hex(sStr.GetHashCode())
        Catch ex As Exception
            m = "Error Code 203 " & ex.ToString
            MsgBox(m)
        End Try
        ' Lower-casing keeps the stored value, the compared value and the value sent to the server
        ' in the same case.
        sComputerID = LCase(sStr)
        Return LCase(sStr)
    End Function

    ''' <summary>
    ''' Pads on the right to eight characters, so Hex(255) gives "FF" and then "FF000000". Negative
    ''' values already produce eight hex digits, for example -1 gives "FFFFFFFF".
    ''' </summary>
    Public Function Hex(ByVal I As Integer) As String
        Dim h As String
        h = Conversion.Hex(I)
        Do While h.Length < 8
            h = h + "0"
        Loop
        Return h
    End Function

    Private Sub txtRegisterKey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegisterKey.KeyDown
        ' Records whether the last key was Delete, so TextChanged does not push the caret past a
        ' dash while the user deletes forward.
        deleting = e.KeyCode = Keys.Delete
    End Sub

    Private Sub txtRegisterKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRegisterKey.KeyPress
        ' Allow only letters, digits and control keys
        e.Handled = Not (Char.IsLetterOrDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar))
    End Sub

    Private Sub txtRegisterKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegisterKey.TextChanged
        ' The link is enabled only at exactly 29 characters, matching the length check in
        ' lnkActivate_LinkClicked.
        If txtRegisterKey.TextLength = 29 Then
            lnkActivate.Enabled = True
        End If

        If txtRegisterKey.TextLength < 29 Then
            lnkActivate.Enabled = False
        End If

        Dim ssStart As Integer = txtRegisterKey.SelectionStart
        Dim time As String = txtRegisterKey.Text
        ' Strips all dashes and reinserts one before every fifth character, so "ABCDEF" becomes
        ' "ABCDE-F". Because the output reformats to itself, the TextChanged raised by assigning
        ' Text produces the same string.
        time = time.Replace("-", String.Empty)
        Dim sb As New StringBuilder()
        For i As Integer = 0 To time.Length - 1
            If ((i > 0) AndAlso (0 = (i Mod 5))) Then
                sb.Append("-"c)
            End If
            sb.Append(time(i))
        Next
        Dim result As String = sb.ToString()
        txtRegisterKey.Text = result
        ' When a typed character lands just after an inserted dash, the caret moves one step
        ' further. For example, typing F into "ABCDE" leaves the caret at 6, and the result
        ' "ABCDE-F" has a dash at index 5, so the caret moves to 7.
        If ((Not deleting) AndAlso (ssStart > 0) AndAlso ((ssStart < result.Length) AndAlso (result(ssStart - 1) = "-"c))) Then
            ssStart += 1
        End If
        txtRegisterKey.SelectionStart = ssStart
    End Sub

    ''' <summary>
    ''' Expects Base64 text holding a 16-byte IV followed by Rijndael ciphertext. The key is the MD5
    ''' digest of the key phrase, which gives 16 bytes. On any exception the input string is
    ''' returned unchanged instead of plaintext.
    ''' </summary>
    Public Function Decrypt(ByVal SecPwd As String) As String
        Try
            Dim dataLength As Integer
            Dim symmDecryptor As ICryptoTransform
            Dim strRes As String
            Dim sKeyPhrase As String = "YOUR-ENCRYPTION-KEY"
            Dim SymmAlg As New RijndaelManaged ' Create a RijndaelManaged object
            ' used to decrypt the data.

            Dim ivLength As Integer = 16 'integer to hold the length of the IV, which is prepended
            ' to the encrypted data

            ' The key is derived from a hash of the key phrase
            Dim stkKey As New MD5CryptoServiceProvider
            Dim arrKey() As Byte = stkKey.ComputeHash(System.Text.Encoding.UTF8.GetBytes(sKeyPhrase))
            stkKey.Clear()

            'Convert the ciphertext from the Base64 string into a byte array
            Dim arrEncryptedBytes() As Byte = Convert.FromBase64String(SecPwd)

            Dim mstmMemoryStream As New MemoryStream(arrEncryptedBytes)
            ' Read the first 16 bytes from the stream (that's the IV from the encryption).
            Dim arrInitVectorBytes(15) As Byte
            ' The memory stream is now positioned just past the IV, so the CryptoStream reads only
            ' the ciphertext.
            mstmMemoryStream.Read(arrInitVectorBytes, 0, ivLength)

            ' Set the IV and key
            With SymmAlg
                .IV = arrInitVectorBytes
                .Key = arrKey
            End With

            ' Create the decryptor, stream, etc.
            symmDecryptor = SymmAlg.CreateDecryptor
            ' The plaintext buffer is sized from the ciphertext length, which is never smaller
            ' than the decrypted data. The single Read reports the real plaintext length in
            ' dataLength.
            Dim csDecryptStream As New CryptoStream(mstmMemoryStream, symmDecryptor, _
                                                                            CryptoStreamMode.Read)

            ' this byte array will hold the plaintext.
            Dim arrCiphertextBytes(CInt(mstmMemoryStream.Length - ivLength)) As Byte

            ' Read the plaintext from the stream.
            dataLength = csDecryptStream.Read(arrCiphertextBytes, 0, arrCiphertextBytes.Length)

            ' convert our byte array to a string
            strRes = System.Text.Encoding.UTF8.GetString(arrCiphertextBytes, 0, dataLength)
            SecPwd = strRes

            'clean up
            csDecryptStream.Close()
            SymmAlg.Clear()
        Catch ex As Exception
        End Try
        Return SecPwd
    End Function


    '-----------------------------------------------------------------------------------------------
    ' Deklare problem and data from garmeRo client to register client and wait for an answer
    '-----------------------------------------------------------------------------------------------
    Public Sub SendCommand(ByVal sCommand As String, ByRef objParamList As ArrayList)
        m_objRegisterClient.SendCommand(sCommand, objParamList)
    End Sub

    ''' <summary>
    ''' Dispatches a server reply by command name. A RegisterPBX reply needs at least 12
    ''' comma-separated fields, and field 0 is not used. A value that contains a comma shifts every
    ''' later field.
    ''' </summary>
    Public Sub OnTelnetCommand(ByVal sCommand As String, ByRef objParamList As ArrayList)
        Dim sErr As String = ""
        Dim sResult As String = ""
        Dim prmListe() As String = Nothing
        prmListe = objParamList.Item(0).Split(",")

        If sCommand = "RegisterPBX" Then
            ' All reply fields are stored before RegisterPBX runs, because that method reads them
            ' when it writes the key file.
            sRegisterLeft = prmListe(1)
            sRegCode = prmListe(2)
            sRegClientName = prmListe(3)
            sRegAddress = prmListe(4)
            sRegAddress2 = prmListe(5)
            sRegZip = prmListe(6)
            sRegTown = prmListe(7)
            RegClientMail = prmListe(8)
            sRegSimCalls = prmListe(9)
            sActivatedDate = prmListe(10)
            sMaintanance = prmListe(11)
            Dim sRegisterText As String = ""
            RegisterPBX(sRegisterLeft)
        End If

        ' Field 1 of the reply is inserted between two caption texts to build the rejection
        ' message.
        If sCommand = "InvalidRegisterKey" Then
            sErr = prmListe(1)
            m = strCaptionTexts(1343) & " " & sErr & " " & strCaptionTexts(1344) & vbCrLf
            m = m & strCaptionTexts(1341) & vbCrLf
            m = m & strCaptionTexts(1339)
            MsgBox(m, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
            If lnkActivate.InvokeRequired = True Then Me.Invoke(New DelegateSub(AddressOf SetMainForm))
            m_objRegisterClient.OnDisconnect()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Replaces the key entry with the activated label and the OK button, which closes the form.
    ''' </summary>
    Private Sub SetRegForm()
        bezConnectToServer.Visible = False
        txtRegisterKey.Visible = False
        lnkActivate.Visible = False
        bezPBX_Activeated.Visible = True
        bezPBX_Activeated.Text = strCaptionTexts(1334)
        cmdOk.Visible = True
    End Sub

    ''' <summary>
    ''' Only hides the connecting notice, which leaves the key box available for another attempt.
    ''' </summary>
    Private Sub SetMainForm()
        bezConnectToServer.Hide()
    End Sub

End Class
