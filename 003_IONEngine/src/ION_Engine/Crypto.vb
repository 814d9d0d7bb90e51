Option Explicit On

Imports System.Security.Cryptography
Imports System.Collections.Generic

Namespace ION_Engine

''' <summary>
''' Encrypts and decrypts the payload of every message that RemoteStation sends and receives.
''' The key and the initialisation vector are derived from the password with PBKDF2 (RFC 2898);
''' the level picks the cipher: 64 bit is DES, 128, 192 and 256 bit are AES with a key of that size.
''' Both ends derive the same key from the same password, so a payload encrypted here can only be
''' read with that password and level.
''' </summary>
Public Class Crypto

    Public Enum EncryptionLevels As Integer
        Encrypt64Bit = 1
        Encrypt128Bit = 2
        Encrypt192Bit = 3
        Encrypt256Bit = 4
    End Enum

    Private Shared ReadOnly m_bytSALT As Byte() = {&H49, &H4F, &H4E, &H2D, &H57, &H49, &H52, &H45}
    Private Const m_intITERATIONS As Integer = 1000

    ' Deriving the key is slow on purpose, and every message uses the same password: each password
    ' and level is derived once.
    Private Shared ReadOnly m_colKeys As New Dictionary(Of String, Byte()())

    Friend Function Encrypt(ByVal bytData As Byte(), ByVal strPassword As String, ByVal enmLevel As EncryptionLevels) As Byte()
        Using objCipher As SymmetricAlgorithm = CreateCipher(strPassword, enmLevel)
            Using objTransform As ICryptoTransform = objCipher.CreateEncryptor()
                Return objTransform.TransformFinalBlock(bytData, 0, bytData.Length)
            End Using
        End Using
    End Function

    Friend Function Decrypt(ByVal bytData As Byte(), ByVal strPassword As String, ByVal enmLevel As EncryptionLevels) As Byte()
        Using objCipher As SymmetricAlgorithm = CreateCipher(strPassword, enmLevel)
            Using objTransform As ICryptoTransform = objCipher.CreateDecryptor()
                Return objTransform.TransformFinalBlock(bytData, 0, bytData.Length)
            End Using
        End Using
    End Function

    Private Shared Function CreateCipher(ByVal strPassword As String, ByVal enmLevel As EncryptionLevels) As SymmetricAlgorithm
        Dim objCipher As SymmetricAlgorithm
        Dim intKeyBits As Integer
        Select Case enmLevel
            Case EncryptionLevels.Encrypt64Bit
                objCipher = DES.Create()
                intKeyBits = 64
            Case EncryptionLevels.Encrypt128Bit
                objCipher = Aes.Create()
                intKeyBits = 128
            Case EncryptionLevels.Encrypt192Bit
                objCipher = Aes.Create()
                intKeyBits = 192
            Case EncryptionLevels.Encrypt256Bit
                objCipher = Aes.Create()
                intKeyBits = 256
            Case Else
                Throw New ArgumentException("Unknown encryption level " & CInt(enmLevel).ToString)
        End Select

        Dim bytKeyAndIV As Byte()() = GetKeyAndIV(strPassword, enmLevel, intKeyBits \ 8, objCipher.BlockSize \ 8)
        objCipher.Mode = CipherMode.CBC
        objCipher.Padding = PaddingMode.PKCS7
        objCipher.KeySize = intKeyBits
        objCipher.Key = bytKeyAndIV(0)
        objCipher.IV = bytKeyAndIV(1)
        Return objCipher
    End Function

    Private Shared Function GetKeyAndIV(ByVal strPassword As String, ByVal enmLevel As EncryptionLevels, ByVal intKeyBytes As Integer, ByVal intIVBytes As Integer) As Byte()()
        Dim strCacheKey As String = CInt(enmLevel).ToString & ":" & strPassword
        SyncLock m_colKeys
            Dim bytKeyAndIV As Byte()() = Nothing
            If Not m_colKeys.TryGetValue(strCacheKey, bytKeyAndIV) Then
                Using objDerive As New Rfc2898DeriveBytes(strPassword, m_bytSALT, m_intITERATIONS)
                    bytKeyAndIV = New Byte()() {objDerive.GetBytes(intKeyBytes), objDerive.GetBytes(intIVBytes)}
                End Using
                m_colKeys.Add(strCacheKey, bytKeyAndIV)
            End If
            Return bytKeyAndIV
        End SyncLock
    End Function

End Class

End Namespace
