Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module ModGeneral
    ''' <summary>
    ''' The program's fixed key text, put before every passphrase that is digested or used as a key.
    ''' </summary>
    Public Const SECRET_KEY As String = "MelsaNor#my.encoder@2"
    Public Const DEFAULT_FONT As String = "Tahoma"
    Public Const DEFAULT_FONTSIZE_8 As Single = 8.25!
    Public Const DEFAULT_FONTSIZE_9 As Single = 9.0!

    Public szUserName As String
    Public szLangid As String
    ''' <summary>
    ''' Full paths of every file in the drop list, whatever the filter shows.
    ''' </summary>
    Public ListViewFile As ArrayList
    Public frm_DropZone As frmDropZone
    Public frm_Summary As frmSummary
    Public myLicense As clsLicense
    Public boolTrial As Boolean
    Public boolIn As Boolean
    ''' <summary>
    ''' SECRET_KEY and the login passphrase, the key of every file operation.
    ''' </summary>
    Public mypass As String
    ''' <summary>
    ''' The login passphrase alone; the share store is encrypted with it and SECRET_KEY.
    ''' </summary>
    Public myPassForShare As String
    ''' <summary>
    ''' The share passphrase chosen for the running operation, or "" for the login passphrase.
    ''' </summary>
    Public sharepass As String = ""

    Public Enum INTERNET_DEF
        INTERNET_DEFAULT_HTTP_PORT = 80
    End Enum

    Public Sub Main()
        szUserName = Environment.UserName
        szLangid = ModIniFile.GetLanguage
        Dim frmLoad As New frmProgress
        frmLoad.Show()
        Application.DoEvents()

        ListViewFile = New ArrayList
        myLicense = New clsLicense
        boolTrial = Not myLicense.Activated
        frm_DropZone = New frmDropZone
        frm_Summary = New frmSummary

        frmLoad.Close()
        Application.Run(New frmLogin)
    End Sub

    ''' <summary>
    ''' Gives every control of the form, inside containers too, the default font at that size,
    ''' except the controls named.
    ''' </summary>
    Public Sub SetFont(ByVal frm As Control, ByVal size As Single, ByVal names() As String)
        Dim ctl As Control
        For Each ctl In frm.Controls
            If Array.IndexOf(names, ctl.Name) < 0 Then ctl.Font = New Font(DEFAULT_FONT, size)
            SetFont(ctl, size, names)
        Next
    End Sub

    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        Return File.Exists(FileFullPath)
    End Function

    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        Return Directory.Exists(FolderPath)
    End Function

    ''' <summary>
    ''' Opens the file or address with the system's opener. Errors are swallowed.
    ''' </summary>
    Public Sub FileExecute(ByVal FileName As String, ByVal Arguments As String)
        Try
            Process.Start(New ProcessStartInfo(FileName, Arguments))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ShowPropertiesDialog(ByVal FileName As String)
        Dim fi As New FileInfo(FileName)
        MsgBox("Name: " & fi.Name & vbCrLf & _
               "Folder: " & fi.DirectoryName & vbCrLf & _
               "Type: " & frm_DropZone.GetFileType(fi.FullName) & vbCrLf & _
               "Size: " & Format(fi.Length, "#,##0") & " bytes" & vbCrLf & _
               "Created: " & Format(fi.CreationTime, "yyyy-MM-dd HH:mm:ss") & vbCrLf & _
               "Modified: " & Format(fi.LastWriteTime, "yyyy-MM-dd HH:mm:ss") & vbCrLf & _
               "Accessed: " & Format(fi.LastAccessTime, "yyyy-MM-dd HH:mm:ss") & vbCrLf & _
               "Attributes: " & fi.Attributes.ToString, MsgBoxStyle.Information, "Properties")
    End Sub

    ''' <summary>
    ''' SHA-256 digest of the text, as lower-case hex.
    ''' </summary>
    Public Function DigestStrToHexStr(ByVal Text As String) As String
        Dim hex As New StringBuilder
        For Each b As Byte In SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(Text))
            hex.Append(b.ToString("x2"))
        Next
        Return hex.ToString
    End Function

    Public Function STWipe(ByVal FileName As String) As Boolean
        Return CSWipe1.FileWiper.Wipe(FileName)
    End Function

    ''' <summary>
    ''' Posts sData (and sPostData, when given, joined with "&amp;") as a form to the address, on
    ''' nPort when the address names no port. Returns the body of the answer, and puts the HTTP
    ''' status code in sStatus; both stay "" when the server cannot be reached.
    ''' </summary>
    Public Function UrlPost(ByVal sUrl As String, ByVal sData As String, ByRef sStatus As String, ByVal sPostData As String, ByVal nPort As INTERNET_DEF, ByVal sUser As String, ByVal sPassword As String) As String
        sStatus = ""
        Try
            Dim ub As New UriBuilder(sUrl)
            If New Uri(sUrl).IsDefaultPort Then ub.Port = nPort
            Dim req As Net.HttpWebRequest = Net.WebRequest.Create(ub.Uri)
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            If sUser <> "" Then req.Credentials = New Net.NetworkCredential(sUser, sPassword)
            If sPostData <> "" Then sData = sData & "&" & sPostData
            Dim body() As Byte = Encoding.UTF8.GetBytes(sData)
            Using s As Stream = req.GetRequestStream()
                s.Write(body, 0, body.Length)
            End Using
            Dim resp As Net.HttpWebResponse
            Try
                resp = req.GetResponse()
            Catch ex As Net.WebException When ex.Response IsNot Nothing
                resp = ex.Response
            End Try
            sStatus = CStr(CInt(resp.StatusCode))
            Using r As New StreamReader(resp.GetResponseStream())
                Return r.ReadToEnd()
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
