Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of short texts such as passwords: the same text always gives the same
''' Base64 result, which holds no quote and so can stand inside a SQL literal.
''' </summary>
Public Class clsCryptography
    Private Const strPassPhrase As String = "ITH_1_0 Acquisition"

    Private Shared Function CreateAlgorithm() As TripleDES
        Dim objAlgorithm As TripleDES = TripleDES.Create()
        Dim bytHash() As Byte = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(strPassPhrase))
        objAlgorithm.Key = bytHash
        objAlgorithm.IV = bytHash.Take(8).ToArray
        objAlgorithm.Mode = CipherMode.CBC
        objAlgorithm.Padding = PaddingMode.PKCS7
        Return objAlgorithm
    End Function

    Public Shared Function Encrypt(ByVal strText As String) As String
        Using objAlgorithm As TripleDES = CreateAlgorithm()
            Dim bytText() As Byte = Encoding.UTF8.GetBytes(strText & "")
            Return Convert.ToBase64String(objAlgorithm.CreateEncryptor.TransformFinalBlock(bytText, 0, bytText.Length))
        End Using
    End Function

    Public Shared Function Decrypt(ByVal strCipher As String) As String
        Using objAlgorithm As TripleDES = CreateAlgorithm()
            Dim bytCipher() As Byte = Convert.FromBase64String(strCipher & "")
            Return Encoding.UTF8.GetString(objAlgorithm.CreateDecryptor.TransformFinalBlock(bytCipher, 0, bytCipher.Length))
        End Using
    End Function
End Class
