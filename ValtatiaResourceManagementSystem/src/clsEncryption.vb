Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Key and IV come only from hashing strings, so any instance built with the same key string can
''' decrypt this one's output.
''' </summary>
Class clsEncryption

    Dim m_TripleDes As TripleDESCryptoServiceProvider

    ''' <summary>
    ''' SHA-1 gives 20 bytes, and ReDim Preserve zero-pads or cuts that to the requested length.
    ''' Example: the default 192-bit key pads to 24 bytes, and the 64-bit block cuts to 8.
    ''' </summary>
    Private Function TruncateHash(key As String, length As Integer) As Byte()

        Dim sha1Provider As New SHA1CryptoServiceProvider

        ' Hash the key 
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1Provider.ComputeHash(keyBytes)

        ' Truncate or pad the hash 

        ReDim Preserve hash(length - 1)
        Return hash

    End Function

    Sub New(key As String)

        ' Initialize the crypto provider.
        m_TripleDes = New TripleDESCryptoServiceProvider

        m_TripleDes.Key = TruncateHash(key, m_TripleDes.KeySize \ 8)
        m_TripleDes.IV = TruncateHash("", m_TripleDes.BlockSize \ 8)

    End Sub

    Public Function EncryptData(plaintext As String) As String

        ' Convert the plaintext string to a byte array. 
        Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the encoder to write to the stream.
        Dim encStream As New CryptoStream(ms, m_TripleDes.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        ' Writes the padded last block; without it ms.ToArray would miss the tail.
        encStream.FlushFinalBlock()

        ' Convert the encrypted stream to a printable string. 
        Return Convert.ToBase64String(ms.ToArray)

    End Function

    ''' <summary>
    ''' Input must be Base64 from EncryptData with the same key string; otherwise FromBase64String
    ''' or FlushFinalBlock throws.
    ''' </summary>
    Public Function DecryptData(encryptedtext As String) As String
        ' Convert the encrypted text string to a byte array. 
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

        ' Create the stream. 
        Dim ms As MemoryStream = New MemoryStream

        ' Create the decoder to write to the stream. 
        Dim decStream As CryptoStream = New CryptoStream(ms, m_TripleDes.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        ' Convert the plaintext stream to a string.
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)

    End Function
End Class
