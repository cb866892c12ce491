Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' AES with a 128-bit key made from the MD5 of the key text. The plain text travels behind its own
''' MD5, so that a wrong key is told from the right one.
''' </summary>
Public Class clsEncDecString

    Private Function NewAes(ByVal Key As String) As RijndaelManaged
        Dim aes As New RijndaelManaged
        aes.Key = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(Key))
        Return aes
    End Function

    ''' <summary>
    ''' Base64 of a fresh IV and the encrypted digest and text.
    ''' </summary>
    Public Function EncryptString128Bit(ByVal Text As String, ByVal Key As String) As String
        Dim aes As RijndaelManaged = NewAes(Key)
        Dim plain() As Byte = Encoding.UTF8.GetBytes(Text)
        Dim data(15 + plain.Length) As Byte
        MD5.Create().ComputeHash(plain).CopyTo(data, 0)
        plain.CopyTo(data, 16)
        Dim cipher() As Byte = aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
        Dim result(15 + cipher.Length) As Byte
        aes.IV.CopyTo(result, 0)
        cipher.CopyTo(result, 16)
        Return Convert.ToBase64String(result)
    End Function

    ''' <summary>
    ''' The text again, or "" when the key is not the one it was made with or the input is not
    ''' such text.
    ''' </summary>
    Public Function DecryptString128Bit(ByVal Text As String, ByVal Key As String) As String
        Try
            Dim raw() As Byte = Convert.FromBase64String(Text)
            Dim aes As RijndaelManaged = NewAes(Key)
            Dim iv(15) As Byte
            Array.Copy(raw, iv, 16)
            aes.IV = iv
            Dim data() As Byte = aes.CreateDecryptor().TransformFinalBlock(raw, 16, raw.Length - 16)
            Dim digest() As Byte = MD5.Create().ComputeHash(data, 16, data.Length - 16)
            For i As Integer = 0 To 15
                If digest(i) <> data(i) Then Return ""
            Next
            Return Encoding.UTF8.GetString(data, 16, data.Length - 16)
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
