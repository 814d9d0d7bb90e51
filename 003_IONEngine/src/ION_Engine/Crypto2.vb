Option Explicit On

Imports System.Security.Cryptography
Imports System.Text

Namespace ION_Engine

''' <summary>
''' Encrypts the passwords that jobs and backup records store. The caller sets Key, the algorithm
''' and the encoding, puts the text in Content (or passes it to EncryptString), and reads the
''' result back from Content. The key and the initialisation vector are derived from Key with
''' PBKDF2 (RFC 2898). The settings are kept per thread, so two threads that encrypt at once do
''' not mix up each other's key or content.
''' </summary>
Public Class Crypto2

    Friend Enum Algorithm
        RC2 = 1
    End Enum

    Friend Enum EncodingType
        HEX = 1
    End Enum

    Private Shared ReadOnly m_bytSALT As Byte() = {&H49, &H4F, &H4E, &H2D, &H50, &H57, &H44, &H53}
    Private Const m_intITERATIONS As Integer = 1000

    <ThreadStatic()> Private Shared m_strKey As String
    <ThreadStatic()> Private Shared m_enmAlgorithm As Algorithm
    <ThreadStatic()> Private Shared m_enmEncoding As EncodingType
    <ThreadStatic()> Private Shared m_strContent As String
    <ThreadStatic()> Private Shared m_excCryptoException As Exception

    Friend Shared Property Key() As String
        Get
            Return m_strKey
        End Get
        Set(ByVal Value As String)
            m_strKey = Value
        End Set
    End Property

    Friend Shared Property EncryptionAlgorithm() As Algorithm
        Get
            Return m_enmAlgorithm
        End Get
        Set(ByVal Value As Algorithm)
            m_enmAlgorithm = Value
        End Set
    End Property

    Friend Shared Property Encoding() As EncodingType
        Get
            Return m_enmEncoding
        End Get
        Set(ByVal Value As EncodingType)
            m_enmEncoding = Value
        End Set
    End Property

    ''' <summary>
    ''' The text to decrypt, and after EncryptString or DecryptString the result.
    ''' </summary>
    Friend Shared Property Content() As String
        Get
            Return m_strContent
        End Get
        Set(ByVal Value As String)
            m_strContent = Value
        End Set
    End Property

    ''' <summary>
    ''' Why the last EncryptString or DecryptString returned False.
    ''' </summary>
    Friend Shared ReadOnly Property CryptoException() As Exception
        Get
            Return m_excCryptoException
        End Get
    End Property

    ''' <summary>
    ''' Encrypts strValue into Content. Returns False, and sets CryptoException, on failure.
    ''' </summary>
    Friend Shared Function EncryptString(ByVal strValue As String) As Boolean
        Try
            Dim bytPlain As Byte() = System.Text.Encoding.UTF8.GetBytes(If(strValue, ""))
            Using objCipher As SymmetricAlgorithm = CreateCipher()
                Using objTransform As ICryptoTransform = objCipher.CreateEncryptor()
                    m_strContent = ToHex(objTransform.TransformFinalBlock(bytPlain, 0, bytPlain.Length))
                End Using
            End Using
            m_excCryptoException = Nothing
            Return True
        Catch ex As Exception
            m_excCryptoException = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Decrypts Content in place. Returns False, and leaves Content as it was, when Content was not
    ''' written by EncryptString with the same key.
    ''' </summary>
    Friend Shared Function DecryptString() As Boolean
        Try
            Dim bytCipher As Byte() = FromHex(m_strContent)
            Using objCipher As SymmetricAlgorithm = CreateCipher()
                Using objTransform As ICryptoTransform = objCipher.CreateDecryptor()
                    m_strContent = System.Text.Encoding.UTF8.GetString(objTransform.TransformFinalBlock(bytCipher, 0, bytCipher.Length))
                End Using
            End Using
            m_excCryptoException = Nothing
            Return True
        Catch ex As Exception
            m_excCryptoException = ex
            Return False
        End Try
    End Function

    Private Shared Function CreateCipher() As SymmetricAlgorithm
        If m_enmAlgorithm <> Algorithm.RC2 Then Throw New CryptographicException("Unknown encryption algorithm " & CInt(m_enmAlgorithm).ToString)
        If m_enmEncoding <> EncodingType.HEX Then Throw New CryptographicException("Unknown encoding " & CInt(m_enmEncoding).ToString)
        If m_strKey Is Nothing OrElse m_strKey = "" Then Throw New CryptographicException("No key has been set")

        Dim objCipher As SymmetricAlgorithm = RC2.Create()
        objCipher.Mode = CipherMode.CBC
        objCipher.Padding = PaddingMode.PKCS7
        objCipher.KeySize = 128
        Using objDerive As New Rfc2898DeriveBytes(m_strKey, m_bytSALT, m_intITERATIONS)
            objCipher.Key = objDerive.GetBytes(16)
            objCipher.IV = objDerive.GetBytes(8)
        End Using
        Return objCipher
    End Function

    Private Shared Function ToHex(ByVal bytData As Byte()) As String
        Dim sbHex As New StringBuilder(bytData.Length * 2)
        For Each bytValue As Byte In bytData
            sbHex.Append(bytValue.ToString("X2"))
        Next
        Return sbHex.ToString
    End Function

    Private Shared Function FromHex(ByVal strHex As String) As Byte()
        If strHex Is Nothing OrElse strHex.Length Mod 2 <> 0 Then Throw New FormatException("The text is not hexadecimal")
        Dim bytData(strHex.Length \ 2 - 1) As Byte
        For intPos As Integer = 0 To bytData.Length - 1
            bytData(intPos) = Convert.ToByte(strHex.Substring(intPos * 2, 2), 16)
        Next
        Return bytData
    End Function

End Class

End Namespace
