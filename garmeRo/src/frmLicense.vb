Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text

Public Class frmLicense

    ''' <summary>
    ''' Disposes the form as soon as it closes, so its controls and handles are released instead of
    ''' being kept for a later showing.
    ''' </summary>
    Private Sub frmLicense_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Captions come from the language table by fixed index (1251, then 1253 to 1259), and the
    ''' license file is read last so the labels are filled before the form first appears.
    ''' </summary>
    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' First set Language
        Me.BackColor = mFormColor.mFormBackColor

        Me.GroupBox1.Text = mLanguage.strCaptionTexts(1251)

        bezClientCode.Text = mLanguage.strCaptionTexts(1253)
        bezName.Text = mLanguage.strCaptionTexts(1254)
        bezAddress.Text = mLanguage.strCaptionTexts(1255)
        bezZipTown.Text = mLanguage.strCaptionTexts(1256)
        bezSimCalls.Text = mLanguage.strCaptionTexts(1257)
        bezLicenseType.Text = mLanguage.strCaptionTexts(1258)
        bezLicenseKey.Text = mLanguage.strCaptionTexts(1259)

        ReadLicenseFile()

    End Sub

    Private Sub cmdActivate_Click(sender As System.Object, e As System.EventArgs) Handles cmdActivate.Click
        ' go to frmRegister

        frmRegister.ShowDialog()

        ' ShowDialog blocks until frmRegister closes, so this re-read picks up any key file that
        ' registration wrote and refreshes every label.
        ReadLicenseFile()

    End Sub

    ''' <summary>
    ''' Reads the license file, decrypts each field on its own with Decrypt, and shows the results
    ''' in the labels.
    ''' </summary>
    Public Sub ReadLicenseFile()
        Dim Reserved1 As String
        Dim ClientCode As String
        Dim Reserved2 As String
        Dim ClientName As String
        Dim ClientAddress As String
        Dim ClientAddress2 As String
        Dim ClientZip As String
        Dim ClientTown As String
        Dim ClientSimCalls As String
        Dim Reserved3 As String
        Dim LicenseType As String
        Dim LicenseKey As String
        Dim InstallDate As String
        Dim ExpireDate As String

        Try

            Dim aktLine As String = ""
            Dim SecPwd As String = ""
            Dim sr As System.IO.StreamReader = Nothing
            Dim aktLocalPath() As String = Nothing
            ' Only the first match of the *.key search is used, and that path is kept in
            ' mMain.aktKeyFile; if there is no key file, index 0 throws and the catch below
            ' reports it.
            aktLocalPath = Directory.GetFiles(mMain.LocalPath, "*.key")
            mMain.aktKeyFile = aktLocalPath(0)
            sr = New StreamReader(mMain.aktKeyFile)

            ' The file format is purely positional: one leading line, then sixteen fields in this
            ' exact order, so inserting or dropping a line shifts every later field; a file that
            ' is too short yields Nothing, which Decrypt hands back unchanged and which shows as
            ' an empty label.
            aktLine = sr.ReadLine
            Reserved1 = sr.ReadLine
            ClientCode = sr.ReadLine
            Reserved2 = sr.ReadLine
            ClientName = sr.ReadLine
            ClientAddress = sr.ReadLine
            ClientAddress2 = sr.ReadLine
            ClientZip = sr.ReadLine
            ClientTown = sr.ReadLine
            ClientSimCalls = sr.ReadLine
            Reserved3 = sr.ReadLine
            LicenseKey = sr.ReadLine
            ' This line is stored raw in mMain.m without being decrypted, and the catch block
            ' reuses the same field for its error text.
            mMain.m = sr.ReadLine
            LicenseType = sr.ReadLine
            InstallDate = sr.ReadLine
            ExpireDate = sr.ReadLine

            sr.Close()
            sr.Dispose()

            'First Clientcode
            SecPwd = ClientCode
            lblClientCode.Text = Decrypt(SecPwd)
            lblClientCode.Refresh()

            'Firstname
            SecPwd = ClientName
            lblName.Text = Decrypt(SecPwd)
            lblName.Refresh()

            'Address
            SecPwd = ClientAddress
            lblAddress.Text = Decrypt(SecPwd)
            lblAddress.Refresh()

            'Address
            SecPwd = ClientAddress2
            lblAddress2.Text = Decrypt(SecPwd)
            lblAddress2.Refresh()

            'Town/Zip
            SecPwd = ClientZip
            ' Zip and town are decrypted separately and then joined with one space, so "12345" and
            ' "Town" display as "12345 Town".
            ClientZip = Decrypt(SecPwd)
            SecPwd = ClientTown
            ClientTown = Decrypt(SecPwd)
            lblZipTown.Text = ClientZip & " " & ClientTown
            lblZipTown.Refresh()

            'SimCalls
            SecPwd = ClientSimCalls
            lblSimCalls.Text = Decrypt(SecPwd)
            lblSimCalls.Refresh()

            'LicenseCode
            SecPwd = LicenseKey
            lblLicenseKey.Text = Decrypt(SecPwd)
            lblLicenseKey.Refresh()

            'LicenseType
            SecPwd = LicenseType
            lblLicenseType.Text = Decrypt(SecPwd)
            lblLicenseType.Refresh()

            'InstallDate
            SecPwd = InstallDate
            lblInstallDate.Text = Decrypt(SecPwd)
            lblInstallDate.Refresh()

            'ExpireDate
            SecPwd = ExpireDate
            lblExpireDate.Text = Decrypt(SecPwd)
            lblExpireDate.Refresh()

            ' The comparison is exact and case-sensitive against the decrypted text, and only this
            ' value hides the activation button.
            If lblLicenseType.Text = "Full-License" Then
                cmdActivate.Visible = False
            End If


        Catch ex As Exception
            ' Any failure, including a missing file, an unreadable file or an error in a label
            ' update, ends up here with one generic message.
            mMain.m = "Can't read License File"
            MsgBox(mMain.m, MsgBoxStyle.OkOnly, "")
        End Try

    End Sub

    ''' <summary>
    ''' The input is Base64 of a 16-byte IV followed by ciphertext; the key is the 16-byte MD5 hash
    ''' of the UTF-8 passphrase, which gives AES-128 with RijndaelManaged's default CBC mode and
    ''' PKCS7 padding.
    ''' </summary>
    Public Function Decrypt(ByVal SecPwd As String) As String
        Try

            Const KEY As String = "<LICENSE_PASSPHRASE>"

            ' Define RJ as a Security.Cryptography.RijndaelManaged
            Dim RJ As New Security.Cryptography.RijndaelManaged

            ' BlockSize contains the size, in bits, of the block cipher (=128)
            ' BlockSize_Bytes must be 16 bytes (* 8 bits/byte = 128 bits)
            Const BLOCKSIZE_BYTES As Integer = 16

            ' Define MD5 as a Security.Cryptography.MD5CryptoServiceProvider
            Dim MD5 As New Security.Cryptography.MD5CryptoServiceProvider

            ' Compute MD5 hash of the Key
            Dim Hash As Byte() = MD5.ComputeHash(Encoding.UTF8.GetBytes(KEY))
            MD5.Clear()

            ' Convert the encrypted SecPwd (BASE64-encoded) back to a byte array
            Dim EncryptedSecPwdBytes As Byte() = Convert.FromBase64String(SecPwd)
            ' Once the IV is read, the stream position is 16, so the CryptoStream sees only the
            ' ciphertext.
            Dim memstr As New MemoryStream(EncryptedSecPwdBytes)

            'Retrieve the IV from the first block of the encrypted data.
            Dim ivbytes() As Byte = New Byte(BLOCKSIZE_BYTES - 1) {}
            memstr.Read(ivbytes, 0, BLOCKSIZE_BYTES)

            RJ.IV = ivbytes           'Set RijnManaged classes InitialVector to the bytes that were just loaded
            RJ.Key = Hash

            ' Create a decrytor to perform the stream transform
            Dim decryptor As ICryptoTransform = RJ.CreateDecryptor()

            ' Create the crypto stream
            Dim csDecrypt As CryptoStream = New CryptoStream(memstr, decryptor, CryptoStreamMode.Read)

            ' Read crypto stream (_Decrypt)
            Dim Decrypt_Bytes As Byte() = New Byte(CInt(memstr.Length - BLOCKSIZE_BYTES)) {}
            ' VB array bounds are inclusive, so a 48-byte input gives a 33-byte buffer for 32
            ' bytes of ciphertext; Decrypted_Count limits the string to the bytes actually
            ' produced once the padding is removed.
            Dim Decrypted_Count As Integer = csDecrypt.Read(Decrypt_Bytes, 0, Decrypt_Bytes.Length)

            ' Retrieve the clear text password as a string
            SecPwd = Encoding.UTF8.GetString(Decrypt_Bytes, 0, Decrypted_Count)

            ' Close the streams:
            csDecrypt.Close()
            ' Clear releases the key and IV held by the cipher object.
            RJ.Clear()

        Catch ex As Exception
        End Try
        ' On success this is the plaintext; on any exception SecPwd is never reassigned, so the
        ' original argument is returned unchanged.
        Return SecPwd
    End Function

End Class
