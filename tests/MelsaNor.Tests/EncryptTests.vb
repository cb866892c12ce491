''' <summary>
''' Runs the drop zone's encrypt and decrypt batch end to end. Files are queued with Add, and Start
''' runs the batch and returns one summary line, such as "ok Encrypt a.txt.enx". Each test then
''' checks the disk, the form and the messages. The tests cover a round trip with the login
''' passphrase, refusal under other passphrases, encryption with a chosen share entry, and the
''' results window. Share entries are written through clsXML, and which of them appear in
''' mnuSharePass depends on the myPassForShare value in force when each entry was added.
''' </summary>
Public Class EncryptTests
    Inherits DropZoneTest

    <Fact>
    Public Sub StartEncryptsAndDecryptsWithTheLoginPassphrase()
        Dim plain As String = MakeFile("a.txt", "secret text")
        Add(plain)
        Assert.Equal("ok Encrypt a.txt.enx", Start())
        ' Encryption replaces the source file: the plain file is gone, and the .enx file must not
        ' contain the text in clear.
        Assert.False(File.Exists(plain))
        Assert.DoesNotContain("secret text", File.ReadAllText(plain & ".enx"))
        ' After a run the queue is emptied. The progress label keeps the last operation with the
        ' full path, and the bar's range is 0 to 100.
        Assert.Equal(0, frm_DropZone.lvwEncDec.Items.Count)
        Assert.Equal("Encrypt " & plain, frm_DropZone.Controls("lblProgress").Text)
        Assert.Equal(100, CType(frm_DropZone.Controls("pbProgress"), ProgressBar).Maximum)

        Add(plain & ".enx")
        Assert.Equal("ok Decrypt a.txt", Start())
        Assert.Equal("secret text", File.ReadAllText(plain))
        Assert.False(File.Exists(plain & ".enx"))

        ' Two files with identical content, encrypted in one run, must give different bytes.
        Dim twin As String = MakeFile("b.txt", "secret text")
        Add(plain)
        Add(twin)
        Start()
        Assert.NotEqual(File.ReadAllBytes(plain & ".enx"), File.ReadAllBytes(twin & ".enx"))

        ' A file made before the random block, with the mark first, still decrypts.
        Dim enc As New clsEncDec
        File.Delete(twin & ".enx")
        ' Writes an old-format file by hand. It uses Rijndael with the key derived from mypass and
        ' the fixed IV string, and the plaintext is the mark followed directly by the content.
        Using cs As New Security.Cryptography.CryptoStream(File.Create(twin & ".enx"), New Security.Cryptography.RijndaelManaged().CreateEncryptor(enc.CreateKey(mypass), enc.CreateIV("~!$)9%^2#al+03KS")), Security.Cryptography.CryptoStreamMode.Write)
            Dim old() As Byte = Text.Encoding.ASCII.GetBytes("MelsaNor.enx.v01old text")
            cs.Write(old, 0, old.Length)
        End Using
        Add(twin & ".enx")
        Assert.Equal("ok Decrypt b.txt", Start())
        ' Decryption removes the mark and keeps only the text that follows it.
        Assert.Equal("old text", File.ReadAllText(twin))
    End Sub

    <Fact>
    Public Sub AFileOfAnotherPassphraseFailsAndStays()
        Dim plain As String = MakeFile("a.txt", "secret text")
        Add(plain)
        Start()
        Dim sealed() As Byte = File.ReadAllBytes(plain & ".enx")
        ' Each of four wrong passphrases must report failure, create no plain file and leave the
        ' sealed bytes unchanged.
        For Each other As String In {"otherpass1", "otherpass2", "otherpass3", "otherpass4"}
            ' mypass always holds SECRET_KEY followed by the typed passphrase, the same form that
            ' login sets.
            mypass = SECRET_KEY & other
            Add(plain & ".enx")
            Assert.Equal("failed Decrypt a.txt.enx", Start())
            Assert.False(File.Exists(plain))
            Assert.Equal(sealed, File.ReadAllBytes(plain & ".enx"))
        Next
    End Sub

    <Fact>
    Public Sub ShareMenuEncryptsWithTheChosenEntry()
        ' With the store still empty, the share button only raises message 587.
        Run(Sub() CallPrivate(frm_DropZone, "btnShare_MouseDown", frm_DropZone.btnShare, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Assert.Equal({LoadAString(587)}, Messages)

        Dim store As New clsXML
        store.XmlCreate()
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 1, .JobName = "team", .JobPass = "teampass1"})
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 2, .JobName = "home", .JobPass = "homepass1"})
        ' XmlMenuItem rebuilds mnuSharePass from the store, and the first entry added, team, is
        ' item 0.
        store.XmlMenuItem()
        Dim team As MenuItem = frm_DropZone.mnuSharePass.MenuItems(0)
        Dim plain As String = MakeFile("a.txt", "secret text")
        Add(plain)
        ' Clicking an entry encrypts the queue with that entry's passphrase and opens the results
        ' window, which the callback closes.
        Operate(Sub() team.PerformClick(), Sub(summary) summary.Close())
        ' The chosen entry becomes the checked default and mnuLogin is unchecked. The store
        ' records the choice in column 3, as 1 for team and 0 for home.
        Assert.True(team.Checked)
        Assert.False(frm_DropZone.mnuLogin.Checked)
        Dim stored As New ListView
        store.XmlRetrieve(stored)
        Assert.Equal({"team 1", "home 0"}, stored.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(3).Text))

        ' The login passphrase cannot open a file sealed by the entry, but clicking the entry
        ' again decrypts it.
        Add(plain & ".enx")
        Assert.Equal("failed Decrypt a.txt.enx", Start())
        Add(plain & ".enx")
        Operate(Sub() team.PerformClick(), Sub(summary) summary.Close())
        Assert.Equal("secret text", File.ReadAllText(plain))
    End Sub

    <Fact>
    Public Sub AnEntryOfAnotherLoginPassphraseStaysHiddenAndTheChosenOneRuns()
        Dim login As String = myPassForShare
        Dim store As New clsXML
        store.XmlCreate()
        ' The entry added while myPassForShare held another value is filtered out, so only the
        ' team item is listed.
        myPassForShare = "otherlogin1"
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 1, .JobName = "old", .JobPass = "oldpass1"})
        myPassForShare = login
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 2, .JobName = "team", .JobPass = "teampass1"})
        store.XmlMenuItem()
        Assert.Equal(1, frm_DropZone.mnuSharePass.MenuItems.Count)
        Dim plain As String = MakeFile("a.txt", "secret text")
        Add(plain)
        Dim seen As String = ""
        Operate(Sub() frm_DropZone.mnuSharePass.MenuItems(0).PerformClick(), Sub(summary)
                                                                                  seen = ResultRows(summary)
                                                                                  summary.Close()
                                                                              End Sub)
        Assert.Equal("ok Encrypt a.txt.enx", seen)
        ' The file opens with the entry's bare passphrase as mypass, with no SECRET_KEY prefix,
        ' which is the key the share entry sealed it with.
        mypass = "teampass1"
        Add(plain & ".enx")
        Assert.Equal("ok Decrypt a.txt", Start())
    End Sub

    <Fact>
    Public Sub ResultsWindowOpensOnFailuresAndClosesBackToAnEmptyList()
        Dim plain As String = MakeFile("a.txt", "plain")
        Add(plain)
        ' This file has the .enx suffix but holds plain text, so decrypting it fails, and the
        ' failure makes the summary open on tab 1.
        Add(MakeFile("b.txt.enx", "not encrypted at all"))
        Dim seen As String = ""
        Operate(Sub() frm_DropZone.btnOperation.PerformClick(), Sub(summary)
                                                                    WaitFor(Function() summary.TabControl1.SelectedIndex = 1)
                                                                    seen = ResultRows(summary) & " columns " & summary.LV_Fail.Columns.Count
                                                                    ' Escape closes the results window and returns to a
                                                                    ' visible main form, with both lvwEncDec and
                                                                    ' ListViewFile emptied.
                                                                    CallPrivate(summary, "frmSummary_KeyDown", summary, New KeyEventArgs(Keys.Escape))
                                                                End Sub)
        Assert.Equal("ok Encrypt a.txt.enx,failed Decrypt b.txt.enx columns 2", seen)
        Assert.True(frm_DropZone.Visible)
        Assert.Equal(0, frm_DropZone.lvwEncDec.Items.Count)
        Assert.Equal(0, ListViewFile.Count)

        Add(plain & ".enx")
        Operate(Sub() frm_DropZone.btnOperation.PerformClick(), Sub(summary)
                                                                    ' With no failure the window opens on tab 0, and the
                                                                    ' success list also has two columns.
                                                                    seen = ResultRows(summary) & " columns " & summary.LV_Success.Columns.Count & " tab " & summary.TabControl1.SelectedIndex
                                                                    summary.cmdExit1.PerformClick()
                                                                End Sub)
        Assert.Equal("ok Decrypt a.txt columns 2 tab 0", seen)
    End Sub
End Class
