''' <summary>
''' Covers the login passphrase, the share-passphrase store and migration of an old share file.
''' bp.dat holds only DigestStrToHexStr of SECRET_KEY followed by the passphrase. A correct login
''' sets mypass to that prefixed text and myPassForShare to the bare text. Share entries are kept
''' per login value and must stay readable after the login passphrase changes. The tests read the
''' raised messages, in order, from Messages.
''' </summary>
Public Class PassphraseTests
    Inherits ProgramTest

    Private ReadOnly Property StoredDigest() As String
        Get
            ' The text is trimmed because the login test writes the digest followed by a line
            ' break.
            Return File.ReadAllText(Path.Combine(Dir, "bp.dat")).Trim()
        End Get
    End Property

    <Fact>
    Public Sub FirstRunMakesThePassphraseAfterItsChecks()
        Dim login As New frmLogin
        Run(Sub() login.Show())
        Assert.True(login.tabControl1.Visible)
        ' Empty, short and mismatched pairs are refused before the matching pair is accepted,
        ' giving five messages that end with the save confirmation.
        For Each entry As String() In {New String() {"", ""}, New String() {"short", "short"}, New String() {"longenough", "different1"}, New String() {"longenough", "longenough"}}
            login.txtpass0.Text = entry(0)
            login.txtpass1.Text = entry(1)
            Run(Sub() login.cmdApply.PerformClick())
        Next
        Assert.Equal({LoadAString(513), LoadAString(506), LoadAString(506), LoadAString(508), "tester, your passphrase has been saved."}, Messages)
        ' bp.dat receives the digest of the prefixed passphrase, and the panel then switches to
        ' the login view.
        Assert.Equal(DigestStrToHexStr(SECRET_KEY & "longenough"), StoredDigest)
        Assert.True(login.Panel1.Visible)
    End Sub

    <Fact>
    Public Sub LoginOpensTheMainWindowOnlyForTheRightPassphrase()
        File.WriteAllText(Path.Combine(Dir, "bp.dat"), DigestStrToHexStr(SECRET_KEY & "rightpass1") & vbCrLf)
        Dim login As New frmLogin
        login.Show()
        ' A wrong passphrase raises 514 and leaves the main window hidden.
        login.txtpass.Text = "wrongpass1"
        Run(Sub() login.cmdOK.PerformClick())
        Assert.Equal({LoadAString(514)}, Messages)
        Assert.False(frm_DropZone.Visible)
        login.txtpass.Text = "rightpass1"
        Run(Sub() login.cmdOK.PerformClick())
        Assert.True(frm_DropZone.Visible)
        Assert.False(login.Visible)
        Assert.Equal({SECRET_KEY & "rightpass1", "rightpass1"}, {mypass, myPassForShare})
    End Sub

    <Fact>
    Public Sub ManagePassphraseResetsItOnlyAfterTheConfirmation()
        File.WriteAllText(Path.Combine(Dir, "bp.dat"), DigestStrToHexStr(SECRET_KEY & "rightpass1"))
        Dim login As New frmLogin
        login.Show()
        ' Command1 opens the manage view, and the reset asks for confirmation. Answering Cancel
        ' must leave bp.dat unchanged, while the default answer replaces the digest.
        login.Command1.PerformClick()
        login.txtpass0.Text = "newpass123"
        login.txtpass1.Text = "newpass123"
        Run(Sub() login.cmdApply.PerformClick(), DialogResult.Cancel)
        Assert.Equal(DigestStrToHexStr(SECRET_KEY & "rightpass1"), StoredDigest)
        Run(Sub() login.cmdApply.PerformClick())
        Assert.Equal(DigestStrToHexStr(SECRET_KEY & "newpass123"), StoredDigest)
        Assert.StartsWith("tester, files encrypted", Messages(0))
        Assert.True(login.Panel1.Visible)
    End Sub

    <Fact>
    Public Sub CancelEscapeAndFileExitEndTheProgram()
        File.WriteAllText(Path.Combine(Dir, "bp.dat"), DigestStrToHexStr(SECRET_KEY & "rightpass1"))
        ' Main ends in three ways with no message raised: Cancel on the login form, Escape in the
        ' passphrase box, and File Exit after a correct login.
        Run(AddressOf ModGeneral.Main, , Sub(f) If TypeOf f Is frmLogin Then CType(f, frmLogin).cmdCancel.PerformClick())
        Run(AddressOf ModGeneral.Main, , Sub(f) If TypeOf f Is frmLogin Then CallPrivate(f, "txtpass_KeyDown", f, New KeyEventArgs(Keys.Escape)))
        Run(AddressOf ModGeneral.Main, , Sub(f)
                                           If TypeOf f Is frmLogin Then
                                               CType(f, frmLogin).txtpass.Text = "rightpass1"
                                               CType(f, frmLogin).cmdOK.PerformClick()
                                           ElseIf TypeOf f Is frmDropZone Then
                                               CType(f, frmDropZone).mnuExit.PerformClick()
                                           End If
                                       End Sub)
        Assert.Empty(Messages)
    End Sub
End Class

Public Class ShareStoreTests
    Inherits DropZoneTest

    <Fact>
    Public Sub ManagerAddsUpdatesAndDeletesEntries()
        Dim mgr As New frmSharePass
        mgr.Show()
        ' In order: Add with empty fields asks for a description, a short passphrase raises 581,
        ' and Update with no selection asks for one. A valid entry is then added, and a second
        ' entry with the same description is refused.
        Run(Sub() mgr.cmdAdd.PerformClick())
        mgr.txtdesc.Text = "R&D team"
        mgr.txtpass.Text = "short"
        Run(Sub() mgr.cmdAdd.PerformClick())
        Run(Sub() mgr.cmdUpdate.PerformClick())
        mgr.txtdesc.Text = "R&D team"
        mgr.txtpass.Text = "teampass1"
        Run(Sub() mgr.cmdAdd.PerformClick())
        mgr.txtdesc.Text = "R&D team"
        mgr.txtpass.Text = "otherpass1"
        Run(Sub() mgr.cmdAdd.PerformClick())
        Assert.Equal({"tester, please enter a description.", LoadAString(581), "tester, please select a share passphrase from the list first.", _
                      "tester, the share passphrase R&D team has been added.", "tester, a share passphrase with this description already exists."}, Messages)
        Assert.Equal("R&D team teampass1", mgr.ListView1.Items(0).Text & " " & mgr.ListView1.Items(0).SubItems(1).Text)
        Assert.Equal("R&D team", frm_DropZone.mnuSharePass.MenuItems(0).Text)
        ' The store file must not contain the passphrase in clear.
        Assert.DoesNotContain("teampass1", File.ReadAllText(Path.Combine(Dir, "764hdy9!#6.xml")))

        Messages.Clear()
        mgr.ListView1.Items(0).Selected = True
        mgr.txtdesc.Text = "crew"
        mgr.txtpass.Text = "crewpass1"
        ' Update and Delete each ask for confirmation first. Answering Yes applies the change to
        ' the list and rebuilds the menu, which ends up empty after the delete.
        Run(Sub() mgr.cmdUpdate.PerformClick(), DialogResult.Yes)
        Assert.Equal("crew crewpass1", mgr.ListView1.Items(0).Text & " " & mgr.ListView1.Items(0).SubItems(1).Text)
        Assert.Equal("crew", frm_DropZone.mnuSharePass.MenuItems(0).Text)
        mgr.ListView1.Items(0).Selected = True
        Run(Sub() mgr.cmdDelete.PerformClick(), DialogResult.Yes)
        Assert.Equal({"tester, save the changes to the selected share passphrase?", "tester, the share passphrase crew has been updated.", _
                      "Delete the share passphrase crew?", "tester, the share passphrase crew has been deleted."}, Messages)
        Assert.Equal(0, mgr.ListView1.Items.Count)
        Assert.Equal(0, frm_DropZone.mnuSharePass.MenuItems.Count)
    End Sub

    <Fact>
    Public Sub EntriesOfAnotherLoginPassphraseStayHidden()
        Dim store As New clsXML
        store.XmlCreate()
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 1, .JobName = "mine", .JobPass = "minepass1"})
        ' Entries are filtered by the login value in force when they were added, so after the
        ' switch only the second entry is listed.
        myPassForShare = "otherlogin1"
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 2, .JobName = "theirs", .JobPass = "theirpass1"})
        Dim mgr As New frmSharePass
        mgr.Show()
        Assert.Equal("theirs", String.Join(",", mgr.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
    End Sub

    <Fact>
    Public Sub ChangePassphraseReEncryptsTheStore()
        Dim store As New clsXML
        store.XmlCreate()
        store.XmlAdd(New clsXML.XmlInfo With {.JobID = 1, .JobName = "R&D team", .JobPass = "teampass1"})
        Dim change As New frmChangePass
        change.Show()
        change.txtcurrent.Text = "wrongpass1"
        change.txtpass0.Text = "newpass123"
        change.txtpass1.Text = "newpass123"
        ' A wrong current passphrase raises 514 and a mismatched new pair 508, and then the
        ' matching pair is saved. The store is re-encrypted, so the entry still reads back
        ' teampass1 and stays in the menu.
        Run(Sub() change.cmdOK.PerformClick())
        change.txtcurrent.Text = "loginpass1"
        change.txtpass1.Text = "newpass124"
        Run(Sub() change.cmdOK.PerformClick())
        change.txtpass1.Text = "newpass123"
        Run(Sub() change.cmdOK.PerformClick())
        Assert.Equal({LoadAString(514), LoadAString(508), "tester, your passphrase has been saved."}, Messages)
        Assert.Equal(DigestStrToHexStr(SECRET_KEY & "newpass123"), File.ReadAllText(Path.Combine(Dir, "bp.dat")).Trim())
        Assert.Equal({SECRET_KEY & "newpass123", "newpass123"}, {mypass, myPassForShare})
        Dim stored As New ListView
        store.XmlRetrieve(stored)
        Assert.Equal("R&D team teampass1", stored.Items(0).Text & " " & stored.Items(0).SubItems(1).Text)
        Assert.Equal("R&D team", frm_DropZone.mnuSharePass.MenuItems(0).Text)
    End Sub

    <Fact>
    Public Sub StringCipherAnswersBlankForAnotherKeyOrForeignText()
        Dim cipher As New clsEncDecString
        Dim sealed As String = cipher.EncryptString128Bit("teampass1", "key")
        Assert.Equal("teampass1", cipher.DecryptString128Bit(sealed, "key"))
        ' Each of three hundred wrong keys must give a blank answer, and so must foreign text and
        ' an empty string.
        For i As Integer = 1 To 300
            Assert.Equal("", cipher.DecryptString128Bit(sealed, "key" & i))
        Next
        Assert.Equal("", cipher.DecryptString128Bit("not a cipher text", "key"))
        Assert.Equal("", cipher.DecryptString128Bit("", "key"))
    End Sub
End Class

Public Class MigrationTests
    Inherits ProgramTest

    <Fact>
    Public Sub AnOldShareFileMovesIntoTheStoreAndIsWiped()
        Dim old As String = Path.Combine(Dir, "sharepass.xml")
        ' The old file holds one job whose passphrase was encrypted with SECRET_KEY. Logging in
        ' must move the job into the store, delete the file and leave no copy with the qwe suffix.
        File.WriteAllText(old, "<my.Encoder><Job ID=""7""><JobName>R&amp;D old</JobName><Pass>" & New clsEncDecString().EncryptString128Bit("oldpass12", SECRET_KEY) & "</Pass><Default>1</Default></Job></my.Encoder>")
        LogIn("loginpass1")
        Assert.False(File.Exists(old))
        Assert.False(File.Exists(old & "qwe"))
        Dim stored As New ListView
        Dim store As New clsXML
        store.XmlRetrieve(stored)
        ' Sub-items are name, passphrase, ID and default flag. ID 7 and default 1 carry over, so
        ' the migrated entry's menu item is checked.
        Assert.Equal("R&D old oldpass12 7 1", String.Join(" ", stored.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)))
        Assert.True(frm_DropZone.mnuSharePass.MenuItems(0).Checked)
    End Sub
End Class
