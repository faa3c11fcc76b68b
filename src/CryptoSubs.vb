' Encrypts a char array with AES-128 in ECB mode under the module's shared key. It returns the
' first 16 ciphertext bytes as a hex string and also writes them back into the caller's array as
' characters.
Imports System.Security.Cryptography
Imports System.Text

Module CryptoSubs
    Public AES128Key() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    Public Function Encryptme(ByRef bdata() As Char) As String
        Dim x As Integer
        Dim RawData() As Byte
        Dim crypted As String = ""

        RawData = Encoding.UTF8.GetBytes(bdata)

        crypted = ""

        ' Create an AesCryptoServiceProvider object with the specified parameters for encrypting.
        Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider

        'pad raw data to at least 16 bytes
        While RawData.Length < 16
            ' Each ReDim Preserve adds one zero byte, so a 5-byte input ends with 11 trailing
            ' zeros.
            ReDim Preserve RawData(RawData.Length)
        End While

        ' Encrypt the string to an array of bytes.
        aes.KeySize = 128
        aes.BlockSize = 128
        aes.Key = AES128Key
        aes.Mode = CipherMode.ECB
        Dim ct As ICryptoTransform = aes.CreateEncryptor
        Dim cryptedbytes() As Byte = ct.TransformFinalBlock(RawData, 0, RawData.Length)

        Dim outbuffer(15) As Byte
        ct.TransformBlock(RawData, 0, outbuffer.Length, outbuffer, 0)

        crypted = ""
        For x = 0 To outbuffer.Length - 1
            bdata(x) = Chr(cryptedbytes(x))
            ' Right keeps exactly two hex digits: Hex(10) is "A", which becomes "0A".
            crypted += Right("00" & Hex(cryptedbytes(x)), 2)
        Next
        ct.Dispose()
        aes.Dispose()
        Return crypted
    End Function
End Module
