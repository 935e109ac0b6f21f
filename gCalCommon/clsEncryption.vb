Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' 出力ファイル用のTriple DES暗号化
''' </summary>
Public Class clsEncryption

    ''' <summary>
    ''' The ASCII text gives 24 bytes, a three-key Triple DES key, and the IV below gives the 8
    ''' bytes of one DES block. Because both are fixed, the same text always encrypts to the same
    ''' Base64 output.
    ''' </summary>
    Private Shared ReadOnly Key As Byte() = Encoding.ASCII.GetBytes("gCalCommon-TripleDES-Key")
    Private Shared ReadOnly IV As Byte() = Encoding.ASCII.GetBytes("gCalIV08")

    ''' <summary>文字列を暗号化してBase64で返す</summary>
    Public Shared Function TripleEncryptString(ByVal strText As String) As String
        Using des As New TripleDESCryptoServiceProvider()
            ' Nothing is treated as an empty string. With the provider's default CBC mode and
            ' PKCS7 padding, n input bytes give (n \ 8 + 1) * 8 output bytes, so an empty string
            ' gives one 8-byte block, which is 12 Base64 characters.
            Dim bytIn As Byte() = Encoding.UTF8.GetBytes(If(strText, String.Empty))
            Using enc As ICryptoTransform = des.CreateEncryptor(Key, IV)
                Return Convert.ToBase64String(enc.TransformFinalBlock(bytIn, 0, bytIn.Length))
            End Using
        End Using
    End Function

    ''' <summary>Base64の暗号文を復号する</summary>
    Public Shared Function TripleDecryptString(ByVal strText As String) As String
        Using des As New TripleDESCryptoServiceProvider()
            ' There is no Nothing guard here, unlike in encryption. Nothing, or text that is not
            ' Base64, throws at this line, and bytes made with another key or IV normally fail the
            ' padding check with a CryptographicException.
            Dim bytIn As Byte() = Convert.FromBase64String(strText)
            Using dec As ICryptoTransform = des.CreateDecryptor(Key, IV)
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(bytIn, 0, bytIn.Length))
            End Using
        End Using
    End Function

End Class
