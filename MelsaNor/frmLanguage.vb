' Shows a dialog that lists the language resource files found next to the program, preselects the
' entry for the stored language and saves a new choice on OK. Load sets the captions and fonts
' first, then fills the combo box. Entries are matched and saved by their first four characters,
' which serve as the language code. Enter and Escape in the form or the combo box run the OK and
' Cancel handlers.
Option Strict Off
Option Explicit On 
Imports System.Xml
Imports System.IO
Public Class frmLanguage

    Private Sub frmLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCaption()
        LoadLanguage()
    End Sub
    'Laden aller vorhandenen LanguageResFiles
    Private Sub LoadResFile()
        ' If reading or adding one file's entry fails, that entry is skipped and the loop goes on
        ' to the next file.
        On Error Resume Next
        Dim szFile As String

        ' Only the startup folder is searched, and only for names matching lang*.resx; if none
        ' match, the list stays empty.
        Dim Files As String() = Directory.GetFiles(Application.StartupPath, "lang*.resx")

        For Each szFile In Files
            cblcid.Items.Add(ModLoadResLicense.Load999String(szFile))
        Next
    End Sub

    'Laden des Languages aus XML-Datei
    Private Sub LoadLanguage()

        ' The list must be filled before FindIndex searches it, and an index of -1 leaves nothing
        ' selected.
        LoadResFile()

        'Auslesen aktuell geladenes Language

        cblcid.SelectedIndex = FindIndex(ModIniFile.GetLanguage)


    End Sub

    'Setzen Language Index
    Private Function FindIndex(ByVal slcid As String) As Integer
        On Error GoTo L0
        Dim I As Integer
        ' -1 means no match; it is also returned for an empty list or on any error.
        FindIndex = -1
        If cblcid.Items.Count <= 0 Then Exit Function

        ' The loop does not stop at a match, so with duplicate codes the last one wins; for
        ' example, code "0407" against items "0409…" and "0407…" gives 1.
        For I = 0 To cblcid.Items.Count - 1
            If slcid = Strings.Left(cblcid.Items.Item(I), 4) Then
                FindIndex = I
            End If
        Next
L0:
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim slcid As String
        ' With no selection, a warning is shown and the dialog stays open.
        If cblcid.SelectedIndex = -1 Then
            MsgBox(ModLoadResLicense.LoadLicString(585), MsgBoxStyle.Exclamation, ModLoadResLicense.LoadLicString(300))
            Exit Sub
        End If
        slcid = Strings.Left(cblcid.Items.Item(cblcid.SelectedIndex), 4)

        'Check if  new language exist

        If FileExists(Application.StartupPath & "\" & "langfile" & slcid & ".resx") = True Then
            ' Only when the matching langfile exists are the global code and the stored setting
            ' updated; otherwise the message is still shown and the dialog closes without saving.
            szLangid = slcid
            ModIniFile.SetLanguage(slcid)
        End If

        MsgBox(ModLoadResLicense.LoadLicString(586), MsgBoxStyle.Information, ModLoadResLicense.LoadLicString(583))
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    'Laden Captions
    Private Sub LoadCaption()
        ' Each caption replaces the designer text only when its resource string is not blank.
        If Trim(ModLoadResLicense.LoadLicString(584)) <> "" Then
            Me.Text = ModLoadResLicense.LoadLicString(584)
        End If


        If Trim(ModLoadResLicense.LoadLicString(583)) <> "" Then
            lblLanguage.Text = ModLoadResLicense.LoadLicString(583)
        End If

        If Trim(ModLoadResLicense.LoadLicString(100)) <> "" Then
            cmdOK.Text = ModLoadResLicense.LoadLicString(100)
        End If


        If Trim(ModLoadResLicense.LoadLicString(101)) <> "" Then
            cmdCancel.Text = ModLoadResLicense.LoadLicString(101)
        End If


        'Nach Sprache Fonttyp und Fontsize ändern
        'Bei chinesisch

        Select Case ModGeneral.szLangid
            ' These two codes get the size 9 font and all other codes get size 8; the choice
            ' follows the current language, not the selected entry.
            Case "0804", "0404"
                lblLanguage.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, ModGeneral.DEFAULT_FONTSIZE_9)
                cmdCancel.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, ModGeneral.DEFAULT_FONTSIZE_9)
                cmdOK.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, ModGeneral.DEFAULT_FONTSIZE_9)
            Case Else
                lblLanguage.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, ModGeneral.DEFAULT_FONTSIZE_8)
                cmdCancel.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, ModGeneral.DEFAULT_FONTSIZE_8)
                cmdOK.Font = New System.Drawing.Font(ModGeneral.DEFAULT_FONT, ModGeneral.DEFAULT_FONTSIZE_8)
        End Select


    End Sub


    Private Sub cblcid_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cblcid.SelectedIndexChanged

    End Sub

    Private Sub cblcid_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cblcid.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Neither handler uses its arguments, so Nothing is passed.
            cmdOK_Click(Nothing, Nothing)
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            cmdCancel_Click(Nothing, Nothing)
        End If
    End Sub

 
    Private Sub frmLanguage_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            cmdOK_Click(Nothing, Nothing)
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            cmdCancel_Click(Nothing, Nothing)
        End If
    End Sub
End Class
