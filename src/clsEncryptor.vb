Imports System.Security.Cryptography
''' <summary>
''' Rijndael encryption with the class's own key, for the stored passwords and the password field
''' of the command line. The encrypted text is Base64.
''' </summary>
Public Class clsEncryptor
    Private Shared ReadOnly bKey() As Byte
    Private Shared ReadOnly bIV() As Byte

    Shared Sub New()
        Dim oDerive As New Rfc2898DeriveBytes("WindowsApplicatio1.clsEncryptor", System.Text.Encoding.UTF8.GetBytes("CH FIler Details"))
        bKey = oDerive.GetBytes(32)
        bIV = oDerive.GetBytes(16)
    End Sub

    Public Shared Sub EncryptRijndael(ByVal sPlain As String, ByRef sEncrypted As String)
        Using oRijndael As New RijndaelManaged()
            Dim bPlain() As Byte = System.Text.Encoding.UTF8.GetBytes(sPlain)
            sEncrypted = Convert.ToBase64String(oRijndael.CreateEncryptor(bKey, bIV).TransformFinalBlock(bPlain, 0, bPlain.Length))
        End Using
    End Sub

    Public Shared Function DecryptRijndael(ByVal sEncrypted As String) As String
        Using oRijndael As New RijndaelManaged()
            Dim bEncrypted() As Byte = Convert.FromBase64String(sEncrypted)
            Return System.Text.Encoding.UTF8.GetString(oRijndael.CreateDecryptor(bKey, bIV).TransformFinalBlock(bEncrypted, 0, bEncrypted.Length))
        End Using
    End Function
End Class
