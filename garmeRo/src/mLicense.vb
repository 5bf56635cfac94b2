''' <summary>
''' Loads licence data from a single .key file in the program folder, checks its two header lines
''' and decrypts selected fields into shared module variables. It also supplies the matching Encrypt
''' and Decrypt pair: Encrypt derives an AES key from a fixed passphrase and puts a random IV in
''' front of the ciphertext, and Decrypt reads that IV back. OpenLicenseKeyFile reads all raw lines
''' first, closes the file, then decrypts each field in place.
''' </summary>
Module mLicense

    ''' <summary>
    ''' Chooses the key file by how many are found: with two or more it warns and sets
    ''' m_CancelReadKeyFile, with none it asks through frmStart's file dialog, and with exactly one
    ''' it uses that file. Cancelling the dialog also sets m_CancelReadKeyFile.
    ''' </summary>
    Public Sub OpenLicenseKeyFile()
        Dim sKeyFileID As String = ""
        Dim sKeyString As String = ""

        Dim sr As System.IO.StreamReader = Nothing
        Dim StringArray() As String = Nothing
        '--------------------------------------

        StringArray = System.IO.Directory.GetFiles(LocalPath, "*.key")

        If StringArray.Length > 1 Then
            m = strCaptionTexts(721) & vbCrLf
            m = m & vbCrLf
            m = m & strCaptionTexts(722) & vbCrLf
            MsgBox(m, vbOKOnly, strCaptionTexts(509))
            m_CancelReadKeyFile = True
        ElseIf StringArray.Length = 0 Then
            frmStart.OpenFileDialog1.FileName = ""
            frmStart.OpenFileDialog1.InitialDirectory = LocalPath
            frmStart.OpenFileDialog1.Filter = "garmeRo KeyFile|*.key"
            If frmStart.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                aktKeyFile = frmStart.OpenFileDialog1.FileName
                Dim readStream As System.Text.Encoding = System.Text.Encoding.ASCII
                ' *.key File auslesen-------------------------------
                sr = New System.IO.StreamReader(aktKeyFile)
                sKeyFileID = sr.ReadLine
                ' A wrong identifier or signature line shows the same message and returns before
                ' any licence field is assigned.
                If sKeyFileID <> "solmevikKeyFile" Then
                    m = strCaptionTexts(1306)
                    MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                    Exit Sub
                End If

                sKeyString = sr.ReadLine
                If sKeyString <> "KEYFILE_SIGNATURE_PLACEHOLDER" Then
                    m = strCaptionTexts(1306)
                    MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                    Exit Sub
                End If
                m_ClientCode = sr.ReadLine

                m = sr.ReadLine
                m_ClientName = sr.ReadLine
                m = sr.ReadLine
                m = sr.ReadLine
                m = sr.ReadLine
                m = sr.ReadLine

                m_MaxExtensions = sr.ReadLine
                m_ServerKey = sr.ReadLine
                m_garmeRoKey = sr.ReadLine
                m = sr.ReadLine
                m_LicenseType = sr.ReadLine
                ' =============================================================================
                m = ""
                sr.Close()
                sr.Dispose()
                Dim s As String = ""
                s = m_ClientCode
                ' Each field is decrypted through a temporary and written back; a missing line
                ' reads as Nothing, which Decrypt hands back unchanged.
                s = Decrypt(s)
                m_ClientCode = ""
                m_ClientCode = s

                s = m_ClientName
                s = Decrypt(s)
                m_ClientName = ""
                m_ClientName = s

                s = m_MaxExtensions
                s = Decrypt(s)
                m_MaxExtensions = ""
                m_MaxExtensions = s
                ' The decrypted maximum extension count is shown as text on the start form.
                frmStart.bezMaxExtensions.Text = m_MaxExtensions

                s = m_ServerKey
                s = Decrypt(s)
                m_ServerKey = ""
                m_ServerKey = s

                s = m_garmeRoKey
                s = Decrypt(s)
                m_garmeRoKey = ""
                m_garmeRoKey = s

                s = m_LicenseType
                s = Decrypt(s)
                m_LicenseType = ""
                m_LicenseType = s

                sr.Close()

            Else
                m_CancelReadKeyFile = True
            End If

        Else
            ' Uses the same layout as the dialog branch, except that here the decrypted garmeRo
            ' key is also trimmed of surrounding spaces.
            aktKeyFile = StringArray(0)
            ' *.key File auslesen-------------------------------
            sr = New System.IO.StreamReader(aktKeyFile)
            sKeyFileID = sr.ReadLine
            If sKeyFileID <> "solmevikKeyFile" Then
                m = strCaptionTexts(1306)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                Exit Sub
            End If

            sKeyString = sr.ReadLine
            If sKeyString <> "KEYFILE_SIGNATURE_PLACEHOLDER" Then
                m = strCaptionTexts(1306)
                MsgBox(m, MsgBoxStyle.OkOnly, strCaptionTexts(505))
                Exit Sub
            End If
            m_ClientCode = sr.ReadLine

            m = sr.ReadLine
            m_ClientName = sr.ReadLine
            m = sr.ReadLine
            m = sr.ReadLine
            m = sr.ReadLine
            m = sr.ReadLine

            m_MaxExtensions = sr.ReadLine
            m_ServerKey = sr.ReadLine
            m_garmeRoKey = sr.ReadLine
            m = sr.ReadLine
            m_LicenseType = sr.ReadLine

            ' =============================================================================
            m = ""
            sr.Close()
            sr.Dispose()
            Dim s As String = ""
            s = m_ClientCode
            s = Decrypt(s)
            m_ClientCode = ""
            m_ClientCode = s

            s = m_ClientName
            s = Decrypt(s)
            m_ClientName = ""
            m_ClientName = s

            s = m_MaxExtensions
            s = Decrypt(s)
            m_MaxExtensions = ""
            m_MaxExtensions = s
            frmStart.bezMaxExtensions.Text = m_MaxExtensions

            s = m_ServerKey
            s = Decrypt(s)
            m_ServerKey = ""
            m_ServerKey = s

            s = m_garmeRoKey
            s = Decrypt(s)
            m_garmeRoKey = ""
            m_garmeRoKey = Trim(s)

            s = m_LicenseType
            s = Decrypt(s)
            m_LicenseType = ""
            m_LicenseType = s

            sr.Close()

        End If
        ' ********************************************************

    End Sub
    '----------------------------------------------------------------------------
    Public Function Encrypt(ByVal SecPwd As String) As String

        ' The output is the Base64 form of the 16-byte IV followed by the ciphertext; for example,
        ' a 5-byte UTF-8 input pads to one 16-byte block, which gives 32 bytes and a 44-character
        ' string.
        Dim encoder As New System.Text.UTF8Encoding

        Dim key As Byte()

        Dim ms As New System.IO.MemoryStream

        Dim IV As Byte()

        Dim Cs As System.Security.Cryptography.CryptoStream

        Dim Enc As Byte()

        Dim Algo As New System.Security.Cryptography.RijndaelManaged

        Dim hash As New System.Security.Cryptography.MD5CryptoServiceProvider

        ' The MD5 digest of the passphrase is 16 bytes, so the cipher runs with a 128-bit key;
        ' Decrypt derives its key the same way, so the two must change together.
        key = hash.ComputeHash(encoder.GetBytes("ENCRYPTION_PASSPHRASE_PLACEHOLDER"))

        hash.Clear()

        Algo.Key = key

        Algo.GenerateIV()

        IV = Algo.IV

        ' The IV is written before the CryptoStream is attached, so it sits unencrypted at the
        ' front of the buffer, where Decrypt expects it.
        ms.Write(IV, 0, IV.Length)

        Cs = New System.Security.Cryptography.CryptoStream(ms, Algo.CreateEncryptor, System.Security.Cryptography.CryptoStreamMode.Write)

        Enc = encoder.GetBytes(SecPwd)

        Cs.Write(Enc, 0, Enc.Length)

        ' FlushFinalBlock adds the padding and writes the last block; ms.ToArray has to come after
        ' it, or the final block is missing.
        Cs.FlushFinalBlock()

        Enc = ms.ToArray

        SecPwd = Convert.ToBase64String(Enc)

        Cs.Close()
        Algo.Clear()
        Return SecPwd

    End Function

    ''' <summary>
    ''' Reverses Encrypt. Any failure, such as input that is not Base64 or that does not decrypt, is
    ''' swallowed, and the original SecPwd string is returned in place of plaintext.
    ''' </summary>
    Public Function Decrypt(ByVal SecPwd As String) As String

        Try

            Dim encoder As New System.Text.UTF8Encoding

            Dim Read As Integer

            Dim Algo As New System.Security.Cryptography.RijndaelManaged

            Dim IV As Integer

            IV = 16

            Dim key As Byte()

            Dim hash As New System.Security.Cryptography.MD5CryptoServiceProvider

            Dim buffer As Byte()

            Dim Dec As Byte()

            Dim Cs As System.Security.Cryptography.CryptoStream

            Dim ms As System.IO.MemoryStream

            key = hash.ComputeHash(encoder.GetBytes("ENCRYPTION_PASSPHRASE_PLACEHOLDER"))

            hash.Clear()

            buffer = Convert.FromBase64String(SecPwd)

            ms = New System.IO.MemoryStream(buffer)

            ' The first 16 decoded bytes are taken as the IV, which leaves the stream positioned
            ' at the ciphertext.
            Dec = New Byte(15) {}

            ms.Read(Dec, 0, IV)

            Algo.IV = Dec

            Algo.Key = key

            Cs = New System.Security.Cryptography.CryptoStream(ms, Algo.CreateDecryptor, System.Security.Cryptography.CryptoStreamMode.Read)

            ' The array gets ms.Length - 16 + 1 elements, at least the plaintext length because
            ' padding only adds bytes; in the 32-byte example that is 17 elements, Read reports 5,
            ' and only those 5 bytes are decoded.
            Dec = New Byte(CInt(ms.Length - IV)) {}

            Read = Cs.Read(Dec, 0, Dec.Length)

            SecPwd = encoder.GetString(Dec, 0, Read)

            Cs.Close()

            Algo.Clear()
        Catch ex As Exception

        End Try

        Return SecPwd

    End Function

End Module
