Imports System.IO

Module ModIniFile
    ''' <summary>
    ''' The settings file beside the program, holding one "Language=id" line.
    ''' </summary>
    Private ReadOnly Property IniFile() As String
        Get
            Return Application.StartupPath & "\MelsaNor.ini"
        End Get
    End Property

    ''' <summary>
    ''' The chosen language id, or 0409 when none is set.
    ''' </summary>
    Public Function GetLanguage() As String
        If FileExists(IniFile) Then
            For Each line As String In File.ReadAllLines(IniFile)
                Dim slcid As String = Trim(Mid(line, 10))
                If line.StartsWith("Language=") AndAlso slcid <> "" Then Return slcid
            Next
        End If
        Return "0409"
    End Function

    Public Sub SetLanguage(ByVal slcid As String)
        File.WriteAllText(IniFile, "Language=" & slcid & vbCrLf)
    End Sub
End Module
