''' <summary>
''' Turns license data into encrypted hex text and back. Encrypt passes GenerateKeyString output to
''' EncryptStr, which encrypts it with Rijndael in CBC mode with PKCS7 padding, Base64-encodes the
''' ciphertext and then hex-encodes that Base64 text. DecryptStr undoes these steps in reverse
''' order, and Decrypt hands the plain text to PopulateWithString. ValidateKeyEx and ValidateKey add
''' the checks from EBApplicationSecurity.ValidateKey. Both constructors set _key, _iv and keySize
''' before calling Init, which needs them.
''' </summary>
Class EBEncryption
    Private ReadOnly _enc As Text.Encoding
    Private ReadOnly _key(), _iv() As Byte
    Private keySize As Integer
    ''' <summary>
    ''' Setting Key also sets the algorithm's KeySize to the key length in bits, for example 16
    ''' bytes gives 128. Comparing that with keySize rejects keys of any other length.
    ''' </summary>
    Private Sub Init()
        rijndaelAlg = System.Security.Cryptography.Rijndael.Create()
        rijndaelAlg.Padding = System.Security.Cryptography.PaddingMode.PKCS7
        rijndaelAlg.Mode = System.Security.Cryptography.CipherMode.CBC
        rijndaelAlg.Key = Key
        rijndaelAlg.IV = Iv
        If rijndaelAlg.KeySize <> keySize Then
            Throw New Security.Cryptography.CryptographicException("Invalid secret key")
        End If

    End Sub
    Public Sub New()
        ' Code page 1252 gives one byte per character, so the 16-character key string yields 16
        ' bytes, which is 128 bits.
        _enc = System.Text.Encoding.GetEncoding(1252)
        _key = Enc.GetBytes("1p2F3v*DS).+=_:M")
        ' The 16-byte IV matches Rijndael's default 128-bit block size.
        _iv = New Byte(15) {}
        keySize = 128                        'IMPORTANT : If changed, the new key with be rejected during the upgrade of the organization
        Init()
    End Sub
    Public Sub New(ByVal enc As System.Text.Encoding, ByVal keySize As Integer, ByVal key() As Byte, ByVal iv() As Byte)
        _enc = enc
        _key = key
        _iv = iv
        Me.keySize = keySize
        Init()
    End Sub
    Public ReadOnly Property Enc() As System.Text.Encoding
        Get
            Return _enc
        End Get
    End Property
    Public ReadOnly Property Iv() As Byte()
        Get
            Return _iv
        End Get
    End Property
    Public ReadOnly Property Key() As Byte()
        Get
            Return _key
        End Get
    End Property
    Private rijndaelAlg As System.Security.Cryptography.Rijndael
    Private Shared Function TransformBytes(ByVal cryptoTransform As System.Security.Cryptography.ICryptoTransform, ByVal input() As Byte) As Byte()
        ' A transform that handles multiple blocks finishes in one TransformFinalBlock call, which
        ' also applies padding. Otherwise the data is pushed through a CryptoStream into memory.
        If cryptoTransform.CanTransformMultipleBlocks Then
            Return cryptoTransform.TransformFinalBlock(input, 0, input.Length)
        Else
            Dim memStream As New System.IO.MemoryStream
            Dim cryptStream As New System.Security.Cryptography.CryptoStream(memStream, cryptoTransform, System.Security.Cryptography.CryptoStreamMode.Write)
            cryptStream.Write(input, 0, input.Length)
            cryptStream.FlushFinalBlock()
            memStream.Position = 0		'Reset the stream position to the beginning
            ' The upper bound is Length - 1, so the array holds exactly Length bytes.
            Dim ret(CInt(memStream.Length - 1)) As Byte
            memStream.Read(ret, 0, CInt(memStream.Length))		'Read the stream in to the byte array
            cryptStream.Close()
            Return ret
        End If
    End Function
    Public Function EncryptStr(ByVal s As String) As String
        Dim unencryptedData() As Byte = Enc.GetBytes(s)
        ' Each byte becomes two hex characters of the Base64 text. For example, 16 cipher bytes
        ' give 24 Base64 characters, which give 48 hex characters.
        Dim encryptedData As String = Convert.ToBase64String(TransformBytes(rijndaelAlg.CreateEncryptor, unencryptedData))
        Return ConvertToHexStr(encryptedData)
    End Function
    Public Function DecryptStr(ByVal sHex As String) As String
        ' Bad hex or Base64 input throws here, and bad padding throws during decryption. These
        ' exceptions are not caught by PopulateWithString.
        Dim encryptedData() As Byte = Convert.FromBase64String(ConvertFromHexStr(sHex))
        Dim unencryptedData() As Byte = TransformBytes(rijndaelAlg.CreateDecryptor, encryptedData)
        Return New String(Enc.GetChars(unencryptedData))
    End Function
    Public Function Decrypt(ByVal s As String) As EBApplicationSecurity
        Dim appSec As New EBApplicationSecurity
        appSec.PopulateWithString(DecryptStr(s))
        Return appSec
    End Function
    Public Function ValidateKeyEx(ByVal strEncrypted As String, ByVal lngOrgSys As Long) As EBApplicationSecurity
        Dim o As EBApplicationSecurity = Decrypt(strEncrypted)
        ' Forcing AccountActive to True discards the date-based value from PopulateWithString.
        ' Expiry then rests only on the InitialDate check in ValidateKey.
        o.AccountActive = True
        o.ValidateKey(lngOrgSys)
        Return o
    End Function
    Public Function ValidateKey(ByVal strEncrypted As String, ByVal lngOrgSys As Long) As Boolean
        Try
            ValidateKeyEx(strEncrypted, lngOrgSys)
            Return True
        Catch ex As ExpiredException
            Return False
        End Try
    End Function
    Public Function Encrypt(ByVal appSec As EBApplicationSecurity) As String
        'the MaxOrgs value should be equal to EBApplicationSecurity.SecretMaxOrgs
        If appSec.MaxOrgs = EBApplicationSecurity.SecretMaxOrgs Then
            Return EncryptStr(appSec.GenerateKeyString)
        Else
            Return Nothing
        End If
    End Function
    Public Function ConvertToHexStr(ByVal str As String) As String
        Dim strData() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
        ' Base64 text is pure ASCII, so converting it from UTF-8 to Enc leaves the bytes
        ' unchanged.
        Dim strHex() As Byte = System.Text.Encoding.Convert(System.Text.Encoding.UTF8, Enc, strData)
        Return ConvertToHex(strHex)
    End Function
    Public Function ConvertFromHexStr(ByVal strInputstring As String) As String
        Dim data() As Byte = ConvertFromHex(strInputstring)
        Return New String(Enc.GetChars(data))
    End Function
    Public Shared Function ConvertFromHex(ByVal strInputstring As String) As Byte()
        Dim tempArrayList As New HelperLibrary.ArrayList(Of Byte)()
        Dim AsciiInputstring As String
        Dim bytetostore As Byte
        Dim count As Integer = 0

        While count < strInputstring.Length
            ' Input must have an even length; with an odd length, Substring throws on the last
            ' single character.
            AsciiInputstring = strInputstring.Substring(count, 2)
            If AsciiInputstring <> String.Empty Then
                bytetostore = Byte.Parse(AsciiInputstring, Globalization.NumberStyles.HexNumber)
                tempArrayList.Add(bytetostore)
            End If
            count += 2
        End While

        count = 0

        ' An empty input gives an upper bound of -1, which is a zero-length array.
        Dim returnbytearray(tempArrayList.Count - 1) As Byte

        For Each bytetostore In tempArrayList
            returnbytearray(count) = bytetostore
            count += 1
        Next

        Return returnbytearray

    End Function
    Public Shared Function ConvertToHex(ByVal bytCfrArray() As Byte) As String
        Dim strReturnString As String = ""
        Dim bytVariable As Byte
        Dim strTemp As String

        For Each bytVariable In bytCfrArray
            ' The "X" format drops the leading zero, for example 10 gives "A", which is padded to
            ' "0A". Every byte therefore takes the two characters that ConvertFromHex reads.
            strTemp = bytVariable.ToString("X")
            strReturnString &= IIf(strTemp.Length < 2, "0" & strTemp, strTemp)
        Next
        Return strReturnString
    End Function
End Class
