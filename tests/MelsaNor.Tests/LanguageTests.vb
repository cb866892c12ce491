''' <summary>
''' Checks the string loaders and the saved language choice. A langfile resx supplies translated
''' entries under ids prefixed with A. The choice is stored through ModIniFile, but LoadAString
''' keeps serving the loaded table until KillLibraryA discards it.
''' </summary>
Public Class LanguageTests
    Inherits ProgramTest

    <Fact>
    Public Sub ChosenLanguageIsSavedAndReadAtTheNextStart()
        File.WriteAllText(Path.Combine(Dir, "langfile0407.resx"), "<root><data name=""999""><value>0407 Deutsch</value></data><data name=""A105""><value>Datei hinzufügen</value></data></root>")
        Assert.Equal("Add File", LoadAString(105))
        Dim lang As New frmLanguage
        lang.Show()
        Assert.Equal({"0407 Deutsch", "0409 English"}, lang.cblcid.Items.Cast(Of String).OrderBy(Function(s) s))
        Assert.Equal("0409 English", lang.cblcid.Text)
        ' Confirming with nothing selected raises 585, and a real choice raises 586.
        lang.cblcid.SelectedIndex = -1
        Run(Sub() lang.cmdOK.PerformClick())
        lang.cblcid.SelectedIndex = lang.cblcid.FindStringExact("0407 Deutsch")
        Run(Sub() lang.cmdOK.PerformClick())
        Assert.Equal({LoadLicString(585), LoadLicString(586)}, Messages)
        Assert.Equal("Add File", LoadAString(105))
        Assert.Equal("0407", ModIniFile.GetLanguage)

        KillLibraryA()
        Assert.Equal("Datei hinzufügen", LoadAString(105))
        ' An id missing from the translated file answers blank rather than falling back to
        ' English.
        Assert.Equal("", LoadAString(106))
    End Sub

    <Fact>
    Public Sub LoaderKeepsTheTablesApartAndAnswersBlankForWhatItLacks()
        Assert.Equal({"Add File", "&Online Support Website", ""}, {LoadAString(105), LoadLicString(105), LoadAString(9999)})
        ' The six ids must give six distinct non-blank texts.
        Assert.Equal(6, {101, 105, 106, 107, 108, 112}.Select(Function(id) LoadAString(id)).Where(Function(s) s <> "").Distinct().Count())
        KillLibraryA()
        KillLicense()
        ' With both tables unloaded and an unknown language, both loaders answer blank, but
        ' LoadResString still returns its entry.
        szLangid = "0000"
        Assert.Equal({"", ""}, {LoadAString(105), LoadLicString(105)})
        Assert.Equal("MelsaNor my.encoder", LoadResString(998))
    End Sub
End Class
