Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class Encryption
    Private key() As Byte = {
            &H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, &H9,
            &HA, &HB, &HC, &HD, &HE, &HF, &H10, &H11, &H12, &H13,
            &H14, &H15, &H16, &H17, &H18
        }
    Private iv() As Byte = {
    &H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}

    ''' <summary>
    ''' Encrypts a text string using With the Triple Des encryption algorithm. 
    ''' </summary>
    ''' <param name="plainText">The text to encrypt.</param>
    ''' <returns>An encrypted Byte array.</returns>
    Public Function Encrypt(ByVal plainText As String) As Byte()

        ' Convert the plain text to a Byte Array. 
        Dim plainTextBytes As Byte() = (New UTF8Encoding).GetBytes(plainText)

        ' Create the stream. 
        Dim ms As New System.IO.MemoryStream
        ' Create the encoder to write to the stream.
        Dim encStream As New System.Security.Cryptography.CryptoStream(ms,
            New TripleDESCryptoServiceProvider().CreateEncryptor(Key, IV),
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plainTextBytes, 0, plainTextBytes.Length)
        encStream.FlushFinalBlock()

        ' Read the encrypted bytes from the memory stream.
        ms.Position = 0
        Dim encryptedBytes(CInt(ms.Length - 1)) As Byte
        ms.Read(encryptedBytes, 0, CInt(ms.Length))

        ' Close the streams.
        encStream.Close()

        ' Return the encrypted byte array.
        Return encryptedBytes

    End Function

    ''' <summary>
    ''' Decrypts a byte array using the Triple Des algorithm.
    ''' </summary>
    ''' <param name="inputInBytes">The encrypted byte array to decrypt.</param>
    ''' <returns>The plain, decrypted text.</returns>
    Public Function Decrypt(ByVal inputInBytes As Byte()) As String

        ' Create the stream.
        Dim encoding As New UTF8Encoding
        Dim ICryptoTransform As System.Security.Cryptography.ICryptoTransform = New System.Security.Cryptography.TripleDESCryptoServiceProvider().CreateDecryptor(Key, IV)
        Dim ms As New MemoryStream
        Dim encStream As New System.Security.Cryptography.CryptoStream(ms, ICryptoTransform, System.Security.Cryptography.CryptoStreamMode.Write)

        ' Decrypt the incoming text. 
        encStream.Write(inputInBytes, 0, inputInBytes.Length)
        encStream.FlushFinalBlock()

        ' Read the decrypted bytes from the decrypting stream
        ' and place them in a string.
        ms.Position = 0
        Dim textInBytes(CInt(ms.Length - 1)) As Byte
        ms.Read(textInBytes, 0, CInt(ms.Length))

        ' Close the streams
        encStream.Close()

        Return encoding.GetString(textInBytes, 0, textInBytes.Length)
    End Function

    Public Function Deserialize(ByVal XmlData As String) As DataSet
        Dim rs As DataSet
        Dim ms As New IO.MemoryStream(Encoding.UTF8.GetBytes(XmlData))
        rs = New DataSet
        rs.ReadXml(ms, XmlReadMode.InferSchema)

        Return rs
    End Function
End Class
