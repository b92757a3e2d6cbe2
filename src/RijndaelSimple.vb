Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
''' <summary>
''' Encrypts and decrypts strings with a Rijndael key derived from a passphrase, in CBC mode, and
''' carries the ciphertext as Base64. Encrypt and Decrypt must get the same passphrase, salt, hash
''' name, iteration count, IV and key size, or the derived key will not match.
''' </summary>
Public Class RijndaelSimple

  
    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Dim initVectorBytes As Byte()

        ' The IV is the ASCII bytes of initVector. With the default 128-bit block size,
        ' CreateEncryptor needs 16 bytes, so a 16-character ASCII string gives the right length.
        initVectorBytes = Encoding.ASCII.GetBytes(initVector)

        Dim saltValueBytes As Byte()
        saltValueBytes = Encoding.ASCII.GetBytes(saltValue)


        Dim plainTextBytes As Byte()
        plainTextBytes = Encoding.UTF8.GetBytes(plainText)
        ' PasswordDeriveBytes hashes the passphrase and salt with the named algorithm, repeated
        ' passwordIterations times, so the same inputs always yield the same key bytes.
        Dim password As PasswordDeriveBytes = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

        Dim keyBytes As Byte()
        ' The key length in bytes is keySize / 8: 256 gives 32, 192 gives 24 and 128 gives 16. The
        ' Double result is converted implicitly to the Integer count that GetBytes takes.
        keyBytes = password.GetBytes(keySize / 8)

        Dim symmetricKey As RijndaelManaged = New RijndaelManaged()
        symmetricKey.Mode = CipherMode.CBC

        Dim encryptor As ICryptoTransform
        encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

        Dim memoryStream As MemoryStream
        memoryStream = New MemoryStream

        Dim cryptoStream As CryptoStream
        cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)

        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

        ' FlushFinalBlock writes the last padded block, so it must run before
        ' memoryStream.ToArray. Example: 5 plaintext bytes pad to one 16-byte block, which Base64
        ' turns into 24 characters.
        cryptoStream.FlushFinalBlock()

        Dim cipherTextBytes As Byte()
        cipherTextBytes = memoryStream.ToArray()

        memoryStream.Close()
        cryptoStream.Close()

        Dim cipherText As String
        cipherText = Convert.ToBase64String(cipherTextBytes)

        Encrypt = cipherText

    End Function

    ''' <summary>
    ''' Reverses Encrypt: it decodes the Base64, derives the same key and reads the plaintext back
    ''' through a decrypting CryptoStream. Any exception (bad Base64, wrong key, bad padding) yields
    ''' an empty string, the same result as an empty plaintext.
    ''' </summary>
    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try

            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As RijndaelManaged = New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim takes an upper bound, so the buffer holds cipherTextBytes.Length + 1 bytes.
            ' Padded plaintext is never longer than its ciphertext.
            ReDim plainTextBytes(cipherTextBytes.Length)


            Dim decryptedByteCount As Integer
            ' Only the count that Read reports is decoded below, so the unused tail of the larger
            ' buffer is ignored.
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)
            If plainText = Nothing Then plainText = ""
            Decrypt = plainText

        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
''' <summary>
''' Shared settings that every licensing call passes to RijndaelSimple, so each Encrypt and Decrypt
''' call uses one key derivation.
''' </summary>
Public Class encryption_variables
    Public Shared passPhrase = "<passphrase>"                ' can be any string
    Public Shared saltValue = "<salt-value>"          ' can be any string
    Public Shared hashAlgorithm = "SHA1"             ' can be "MD5"
    Public Shared passwordIterations = 5                  ' can be any number
    Public Shared initVector = "IV_PLACEHOLDER16"    ' must be 16 bytes
    Public Shared keySize = 256                ' can be 192 or 128

End Class
