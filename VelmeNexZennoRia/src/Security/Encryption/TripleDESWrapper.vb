Imports System.Security.Cryptography
Imports System.Text

Namespace Security.Encryption

    ''' <summary>
    ''' Triple DES encryption of short texts such as stored passwords, with the framework's own
    ''' key. Encrypt returns Base64 text, which Decrypt turns back into the plain text.
    ''' </summary>
    Public Class TripleDESWrapper

        ''' <summary>
        ''' A three-key Triple DES key (24 bytes); Encrypt and Decrypt share it and _IV, so changing
        ''' either stops stored cipher text from decrypting.
        ''' </summary>
        Private Shared ReadOnly _Key As Byte() = New Byte() {158, 109, 243, 182, 93, 12, 5, 175, 206, 163, 47, 48, 87, 166, 149, 158, 114, 84, 171, 154, 233, 231, 12, 48}
        ''' <summary>
        ''' One 8-byte block; because it is fixed, equal plain texts give equal Base64 texts.
        ''' </summary>
        Private Shared ReadOnly _IV As Byte() = New Byte() {109, 225, 82, 98, 47, 116, 223, 185}

        Public Sub New()
        End Sub

        Public Function Encrypt(ByVal PlainText As String) As String
            ' Default CBC mode with PKCS7 padding rounds up to whole 8-byte blocks: 5-byte "hello"
            ' becomes 8 bytes, which is 12 Base64 characters.
            Dim data As Byte() = Encoding.UTF8.GetBytes(PlainText)
            Using provider As New TripleDESCryptoServiceProvider()
                Using transform As ICryptoTransform = provider.CreateEncryptor(_Key, _IV)
                    Return Convert.ToBase64String(transform.TransformFinalBlock(data, 0, data.Length))
                End Using
            End Using
        End Function

        Public Function Decrypt(ByVal CipherText As String) As String
            ' Non-Base64 input throws FormatException here; bad padding or a length that is not a
            ' multiple of 8 throws CryptographicException below.
            Dim data As Byte() = Convert.FromBase64String(CipherText)
            Using provider As New TripleDESCryptoServiceProvider()
                Using transform As ICryptoTransform = provider.CreateDecryptor(_Key, _IV)
                    Return Encoding.UTF8.GetString(transform.TransformFinalBlock(data, 0, data.Length))
                End Using
            End Using
        End Function

    End Class

End Namespace
