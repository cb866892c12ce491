Imports System.Xml

Module ModLoadResLicense
    ''' <summary>
    ''' Both string tables of a language live in langfile&lt;id&gt;.resx beside the program: entry
    ''' "A&lt;n&gt;" is LoadAString(n), "L&lt;n&gt;" is LoadLicString(n), and "999" names the language.
    ''' Each table is read once and kept until KillLibraryA or KillLicense.
    ''' </summary>
    Private StrTable As Hashtable
    Private LicTable As Hashtable
    Private ProgramStrings As New Resources.ResourceManager("MelsaNor.Resources", GetType(ModLoadResLicense).Assembly)

    ''' <summary>
    ''' The entries of the file whose names start with Prefix, by the rest of their names. A
    ''' missing or broken file gives an empty table.
    ''' </summary>
    Private Function LoadTable(ByVal FileName As String, ByVal Prefix As String) As Hashtable
        Dim tbl As New Hashtable
        Try
            Dim Doc As New XmlDocument
            Doc.Load(FileName)
            For Each node As XmlNode In Doc.SelectNodes("/root/data")
                Dim name As String = node.Attributes("name").Value
                If name.StartsWith(Prefix) Then tbl(name.Substring(Prefix.Length)) = node.SelectSingleNode("value").InnerText
            Next
        Catch ex As Exception
        End Try
        Return tbl
    End Function

    Private Function LangFile() As String
        Return Application.StartupPath & "\langfile" & szLangid & ".resx"
    End Function

    Public Function LoadAString(ByVal id As Integer) As String
        If StrTable Is Nothing Then StrTable = LoadTable(LangFile(), "A")
        Return StrTable(CStr(id)) & ""
    End Function

    Public Function LoadLicString(ByVal id As Integer) As String
        If LicTable Is Nothing Then LicTable = LoadTable(LangFile(), "L")
        Return LicTable(CStr(id)) & ""
    End Function

    ''' <summary>
    ''' The language's name in that file, its id first ("0409 English").
    ''' </summary>
    Public Function Load999String(ByVal FileName As String) As String
        Return LoadTable(FileName, "")("999") & ""
    End Function

    ''' <summary>
    ''' The program's own strings, the same in every language: 998 the product name, 1000-1005
    ''' its web addresses.
    ''' </summary>
    Public Function LoadResString(ByVal id As Integer) As String
        Return ProgramStrings.GetString(CStr(id)) & ""
    End Function

    Public Sub KillLibraryA()
        StrTable = Nothing
    End Sub

    Public Sub KillLicense()
        myLicense = Nothing
        LicTable = Nothing
    End Sub
End Module
