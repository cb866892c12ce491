Imports System.IO
Imports System.Security.Cryptography

Public Class clsEncDec
    Public Enum CryptoAction
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

    ''' <summary>
    ''' Encrypted at the head of every .enx file, behind one block of random bytes, so that no two
    ''' files share cipher text though key and IV are the same (files made before that block start
    ''' with the mark): a file whose first two blocks do not decrypt to it was made under another
    ''' passphrase.
    ''' </summary>
    Private Shared ReadOnly FileMark() As Byte = Text.Encoding.ASCII.GetBytes("MelsaNor.enx.v01")

    Public Function CreateKey(ByVal strPassword As String) As Byte()
        Return SHA256.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(strPassword))
    End Function

    Public Function CreateIV(ByVal strText As String) As Byte()
        Return MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(strText))
    End Function

    ''' <summary>
    ''' Writes the target, reporting progress through frmDropZone.Update_Status, and lists the
    ''' outcome in frm_Summary: on success the target under LV_Success and the source wiped; on
    ''' failure the source under LV_Fail, left as it was, and no partial target.
    ''' </summary>
    Public Function EncryptOrDecryptFile(ByVal strInputFile As String, ByVal strOutputFile As String, ByVal bytKey() As Byte, ByVal bytIV() As Byte, ByVal Direction As CryptoAction) As Boolean
        Dim strAction As String = LoadAString(IIf(Direction = CryptoAction.ActionEncrypt, 115, 116))
        Dim strStatus As String = strAction & " " & strInputFile
        Dim bCreated As Boolean = False
        Dim aes As New RijndaelManaged
        Try
            Using fsIn As New FileStream(strInputFile, FileMode.Open, FileAccess.Read)
                If Direction = CryptoAction.ActionEncrypt Then
                    Dim fsOut As New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
                    bCreated = True
                    Using cs As New CryptoStream(fsOut, aes.CreateEncryptor(bytKey, bytIV), CryptoStreamMode.Write)
                        Dim salt(FileMark.Length - 1) As Byte
                        RandomNumberGenerator.Create().GetBytes(salt)
                        cs.Write(salt, 0, salt.Length)
                        cs.Write(FileMark, 0, FileMark.Length)
                        CopyStream(fsIn, cs, fsIn, strStatus)
                    End Using
                Else
                    Using cs As New CryptoStream(fsIn, aes.CreateDecryptor(bytKey, bytIV), CryptoStreamMode.Read)
                        Dim mark(FileMark.Length - 1) As Byte
                        cs.Read(mark, 0, mark.Length)
                        If Convert.ToBase64String(mark) <> Convert.ToBase64String(FileMark) Then cs.Read(mark, 0, mark.Length)
                        If Convert.ToBase64String(mark) <> Convert.ToBase64String(FileMark) Then Throw New CryptographicException
                        Using fsOut As New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
                            bCreated = True
                            CopyStream(cs, fsOut, fsIn, strStatus)
                        End Using
                    End Using
                End If
            End Using
            STWipe(strInputFile)
            frm_Summary.LV_Success.Items.Add(New ListViewItem(New String() {strAction, strOutputFile}))
            Return True
        Catch ex As Exception
            If bCreated AndAlso File.Exists(strOutputFile) Then File.Delete(strOutputFile)
            frm_Summary.LV_Fail.Items.Add(New ListViewItem(New String() {strAction, strInputFile}))
            Return False
        End Try
    End Function

    Private Sub CopyStream(ByVal src As Stream, ByVal dst As Stream, ByVal fsIn As FileStream, ByVal strStatus As String)
        Dim buf(65535) As Byte
        Dim n As Integer = src.Read(buf, 0, buf.Length)
        Do While n > 0
            dst.Write(buf, 0, n)
            frmDropZone.Update_Status(strStatus, CInt(fsIn.Position * 100 \ Math.Max(fsIn.Length, 1)))
            n = src.Read(buf, 0, buf.Length)
        Loop
        frmDropZone.Update_Status(strStatus, 100)
    End Sub
End Class
