Imports System.IO
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography

''' <summary>
''' Encrypt and Decrypt rebuild the same key and IV from these values on every call. Changing
''' PassPhrase, SaltValue, InitVector or KeySize therefore makes text encrypted earlier
''' undecryptable. The key is 256 \ 8 = 32 bytes from Rfc2898DeriveBytes, which rejects a salt
''' shorter than 8 bytes. RijndaelManaged keeps its default 128-bit block, so InitVector must
''' convert to exactly 16 ASCII bytes or creating the transform throws.
''' </summary>
Public NotInheritable Class Crypto

    '''-----------------------------------------------------------------------
    ''' <summary>
    '''  This is a class just for storing the common 
    '''  crypto values.
    ''' </summary>
    '''-----------------------------------------------------------------------

    '''-----------------------------------------------------------------------
    ''' <value>This is the private passphrase value, read once from the CryptoPassPhrase setting.</value>
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly PassPhrase As String = System.Configuration.ConfigurationManager.AppSettings("CryptoPassPhrase")

    '''-----------------------------------------------------------------------
    ''' <value>This is the private salt value, read once from the CryptoSaltValue setting.</value>
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly SaltValue As String = System.Configuration.ConfigurationManager.AppSettings("CryptoSaltValue")

    '''-----------------------------------------------------------------------
    ''' <value>This is the private hash algorithm.</value>
    '''-----------------------------------------------------------------------
    Public Const HashAlgorithm As String = "SHA1"

    '''-----------------------------------------------------------------------
    ''' <value>This is the private password iterations value.</value>
    '''-----------------------------------------------------------------------
    Public Const PasswordIterations As Integer = 2

    '''-----------------------------------------------------------------------
    ''' <value>This is the private init vector.</value>
    '''-----------------------------------------------------------------------
    Public Const InitVector As String = "IV_PLACEHOLDER16"

    '''-----------------------------------------------------------------------
    ''' <value>This is the private key size.</value>
    '''-----------------------------------------------------------------------
    Public Const KeySize As Integer = 256

    ''' <summary>
    ''' All members are shared; the private constructor keeps the class from being instantiated.
    ''' </summary>
    Private Sub New()

    End Sub

    '''-----------------------------------------------------------------------
    ''' <summary>
    '''  This method will encrypt a plain text string and return the
    '''  encrypted equivalent as a string.
    ''' </summary>
    ''' <param name="plainText">This is the string to encrypt.</param>
    ''' <returns>The encrypted equivalent of the plain text string.</returns>
    '''-----------------------------------------------------------------------
    Public Shared Function Encrypt(ByVal plainText As String) As String
        '''-------------------------------------------------------------------
        ''' Convert the init vector to bytes.
        '''-------------------------------------------------------------------
        Dim InitVectorBytes As Byte() = Encoding.ASCII.GetBytes(CrashReportReader.Crypto.InitVector)

        '''-------------------------------------------------------------------
        ''' Convert the salt value to bytes.
        '''-------------------------------------------------------------------
        Dim SaltValueBytes As Byte() = Encoding.ASCII.GetBytes(CrashReportReader.Crypto.SaltValue)

        '''-------------------------------------------------------------------
        ''' Convert the plain text to bytes.
        '''-------------------------------------------------------------------
        Dim PlainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

        '''-------------------------------------------------------------------
        ''' Create new Rfc2898DeriveBytes.
        '''-------------------------------------------------------------------
        Dim Password As New Rfc2898DeriveBytes(CrashReportReader.Crypto.PassPhrase, SaltValueBytes)

        '''-------------------------------------------------------------------
        ''' Get password key.
        '''-------------------------------------------------------------------
        Dim KeyBytes As Byte() = Password.GetBytes(CrashReportReader.Crypto.KeySize \ 8)

        '''-------------------------------------------------------------------
        ''' Create new RijndaelManaged.
        '''-------------------------------------------------------------------
        Dim Symmetric As New RijndaelManaged

        '''-------------------------------------------------------------------
        ''' Set CipherMode.
        '''-------------------------------------------------------------------
        Symmetric.Mode = CipherMode.CBC

        '''-------------------------------------------------------------------
        ''' Get the CryptoTransform.
        '''-------------------------------------------------------------------
        Dim Encryptor As ICryptoTransform = Symmetric.CreateEncryptor(KeyBytes, InitVectorBytes)

        '''-------------------------------------------------------------------
        ''' Create MemoryStream.
        '''-------------------------------------------------------------------
        Dim MemoryStream As New MemoryStream

        '''-------------------------------------------------------------------
        ''' Create CryptoStream.
        '''-------------------------------------------------------------------
        Dim CryptoStream As New CryptoStream(MemoryStream, Encryptor, CryptoStreamMode.Write)

        '''-------------------------------------------------------------------
        ''' Write the bytes.
        '''-------------------------------------------------------------------
        CryptoStream.Write(PlainTextBytes, 0, PlainTextBytes.Length)

        '''-------------------------------------------------------------------
        ''' Flush last data.
        '''-------------------------------------------------------------------
        CryptoStream.FlushFinalBlock()

        '''-------------------------------------------------------------------
        ''' Get encrypted byte array.
        '''-------------------------------------------------------------------
        Dim CipherTextBytes As Byte() = MemoryStream.ToArray

        '''-------------------------------------------------------------------
        ''' Close streams.
        '''-------------------------------------------------------------------
        MemoryStream.Close()
        ' FlushFinalBlock has already written the padded last block and ToArray has already copied
        ' the bytes, so closing the streams here cannot change the returned cipher text.
        CryptoStream.Close()

        '''-------------------------------------------------------------------
        ''' Convert the encrypted token to string and return.
        '''-------------------------------------------------------------------
        Dim retCipherText As String = Convert.ToBase64String(CipherTextBytes)
        ' The result is Base64 of the CBC cipher text with the default PKCS7 padding, which always
        ' adds 1 to 16 bytes. For example, 5 UTF-8 bytes give 16 cipher bytes and 24 characters,
        ' and 16 bytes give 32 cipher bytes and 44 characters. An empty string still gives 24
        ' characters. A Nothing input throws ArgumentNullException from GetBytes before any stream
        ' is created.
        Return (retCipherText)

    End Function

    '''-----------------------------------------------------------------------
    ''' <summary>
    '''  This method will return the plain text equivalent of an
    '''  encrypted string.
    ''' </summary>
    ''' <param name="cipherText">This is the encrypted string to decrypt.</param>
    ''' <returns>The decrypted equivalent of the encrypted string.</returns>
    '''-----------------------------------------------------------------------
    Public Shared Function Decrypt(ByVal cipherText As String) As String
        '''-------------------------------------------------------------------
        ''' Convert the init vector to bytes.
        '''-------------------------------------------------------------------
        Dim InitVectorBytes As Byte() = Encoding.ASCII.GetBytes(CrashReportReader.Crypto.InitVector)

        '''-------------------------------------------------------------------
        ''' Convert the salt value to bytes.
        '''-------------------------------------------------------------------
        Dim SaltValueBytes As Byte() = Encoding.ASCII.GetBytes(CrashReportReader.Crypto.SaltValue)

        '''-------------------------------------------------------------------
        ''' Convert the encrypted token to bytes.
        '''-------------------------------------------------------------------
        Dim CipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

        '''-------------------------------------------------------------------
        ''' Create new Rfc2898DeriveBytes.
        '''-------------------------------------------------------------------
        Dim Password As New Rfc2898DeriveBytes(CrashReportReader.Crypto.PassPhrase, SaltValueBytes)

        '''-------------------------------------------------------------------
        ''' Get key bytes.
        '''-------------------------------------------------------------------
        Dim KeyBytes As Byte() = Password.GetBytes(CrashReportReader.Crypto.KeySize \ 8)

        '''-------------------------------------------------------------------
        ''' Create new RijndaelManaged.
        '''-------------------------------------------------------------------
        Dim Symmetric As New RijndaelManaged

        '''-------------------------------------------------------------------
        ''' Set CipherMode.
        '''-------------------------------------------------------------------
        Symmetric.Mode = CipherMode.CBC

        '''-------------------------------------------------------------------
        ''' Get the CryptoTransform.
        '''-------------------------------------------------------------------
        Dim Decryptor As ICryptoTransform = Symmetric.CreateDecryptor(KeyBytes, InitVectorBytes)

        '''-------------------------------------------------------------------
        ''' Create MemorySream.
        '''-------------------------------------------------------------------
        Dim MemoryStream As New MemoryStream(CipherTextBytes)

        '''-------------------------------------------------------------------
        ''' Create CryptoStream.
        '''-------------------------------------------------------------------
        Dim CryptoStream As New CryptoStream(MemoryStream, Decryptor, CryptoStreamMode.Read)

        '''-------------------------------------------------------------------
        ''' Create the array for the plain text
        '''-------------------------------------------------------------------
        Dim PlainTextBytes(CipherTextBytes.Length) As Byte

        '''-------------------------------------------------------------------
        ''' Get number of decrypted bytes.
        '''-------------------------------------------------------------------
        Dim RealLength As Integer = CryptoStream.Read(PlainTextBytes, _
                                                      0, PlainTextBytes.Length)

        '''-------------------------------------------------------------------
        ''' Close streams.
        '''-------------------------------------------------------------------
        MemoryStream.Close()
        ' Nothing in this method catches failures. Input that is not Base64 throws
        ' FormatException. A wrong key or damaged text normally throws CryptographicException from
        ' the padding check in Read. Both happen before this point and reach the caller.
        CryptoStream.Close()

        '''-------------------------------------------------------------------
        ''' Convert the encrypted token to string and return.
        '''-------------------------------------------------------------------
        Dim retPlainText As String = Encoding.UTF8.GetString(PlainTextBytes, 0, _
                                                              RealLength)
        ' A VB array bound is the upper index, so the buffer holds CipherTextBytes.Length + 1
        ' bytes. Padding removal always makes the plain text shorter than the cipher text, so the
        ' buffer is large enough. Only the first RealLength bytes are decoded and the zero tail is
        ' dropped.
        Return (retPlainText)

    End Function
End Class
