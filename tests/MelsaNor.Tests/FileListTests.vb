''' <summary>
''' Tests how files enter and leave the drop zone's list: the add dialogs, refusals and their
''' messages, trial limits, removal, filtering, sorting, select-all and the properties box. Rows in
''' lvwEncDec are checked against ListViewFile, and the filter test shows the list view can show
''' fewer rows than ListViewFile holds. Private handlers are invoked through CallPrivate with
''' hand-built event args, standing in for clicks and keystrokes.
''' </summary>
Public Class FileListTests
    Inherits DropZoneTest

    ''' <summary>
    ''' Drives a file dialog by walking its whole control tree. The first plain ComboBox with an
    ''' editable drop-down gets the file name, and the button whose text reads Open once the
    ''' accelerator mark is removed is clicked.
    ''' </summary>
    Private Sub ChooseInDialog(ByVal dialog As Form, ByVal fileName As String)
        Dim all As New List(Of Control)
        Dim add As Action(Of Control) = Sub(c)
                                            all.Add(c)
                                            For Each child As Control In c.Controls
                                                add(child)
                                            Next
                                        End Sub
        add(dialog)
        ' The exact type test skips ComboBox subclasses, which would otherwise match first.
        all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
        all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
    End Sub

    <Fact>
    Public Sub AddFileShowsRowsAndRefusesWhatItMust()
        Dim plain As String = MakeFile("a.txt", "hello world")
        Dim sealed As String = MakeFile("b.doc.enx", "x")
        ' The callback fires for every form shown, and only the one whose type is named DialogForm
        ' is filled in.
        Run(Sub() frm_DropZone.btnAddFile.PerformClick(), , Sub(f) If f.GetType.Name = "DialogForm" Then ChooseInDialog(f, plain))
        Run(Sub() frm_DropZone.mnuAddFile.PerformClick(), , Sub(f) If f.GetType.Name = "DialogForm" Then ChooseInDialog(f, sealed))
        Dim row As ListViewItem = frm_DropZone.lvwEncDec.Items(0)
        ' Columns are name, size, type and last-write time, so "hello world" reads as 11 bytes.
        Assert.Equal({"a.txt", "11 bytes", "TXT File"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(3).Select(Function(s) s.Text))
        Assert.Equal(Format(File.GetLastWriteTime(plain), "yyyy-MM-dd HH:mm:ss"), row.SubItems(3).Text)
        Assert.Equal(Color.Black, row.ForeColor)
        ' Encrypted files get the type text Encrypted File and are drawn blue, while plain files
        ' are black.
        Assert.Equal({"Encrypted File", Color.Blue.ToString}, {frm_DropZone.lvwEncDec.Items(1).SubItems(2).Text, frm_DropZone.lvwEncDec.Items(1).ForeColor.ToString})

        Run(Sub()
                Add(plain)
                Add(MakeFile("c.cab", "x"))
                Add(MakeFile("d.enc", "x"))
            End Sub)
        ' Three refused adds raise messages 560 and 567, and ListViewFile still holds only the two
        ' accepted paths.
        Assert.Equal({LoadAString(560), LoadAString(567)}, Messages)
        Assert.Equal({plain, sealed}, ListViewFile.Cast(Of String))
    End Sub

    <Fact>
    Public Sub TrialMarkAndLimits()
        ' With no licence the caption carries the trial mark.
        Assert.Equal("MelsaNor my.encoder (Trial Version)", frm_DropZone.Text)
        Run(Sub()
                ' In trial mode a 102401-byte file is refused. Of six one-byte files only five are
                ' listed, and the folder button is refused, giving messages 556, 564 and 565 in
                ' that order.
                Add(MakeFile("big.txt", New String("x"c, 102401)))
                For i As Integer = 1 To 6
                    Add(MakeFile(i & ".txt", "x"))
                Next
                frm_DropZone.btnAddFolder.PerformClick()
            End Sub)
        Assert.Equal({LoadAString(556), LoadAString(564), LoadAString(565)}, Messages)
        Assert.Equal(5, frm_DropZone.lvwEncDec.Items.Count)

        ' Dropping a folder is also blocked: DragEnter leaves the effect at None, and DragDrop
        ' adds no row.
        Dim drag As New DragEventArgs(New DataObject(DataFormats.FileDrop, {Work}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        CallPrivate(frm_DropZone, "lvwEncDec_DragEnter", frm_DropZone.lvwEncDec, drag)
        CallPrivate(frm_DropZone, "lvwEncDec_DragDrop", frm_DropZone.lvwEncDec, drag)
        Assert.Equal(DragDropEffects.None, drag.Effect)
        Assert.Equal(5, frm_DropZone.lvwEncDec.Items.Count)

        frm_DropZone.lvwEncDec.Items(0).Selected = True
        CallPrivate(frm_DropZone, "lvwEncDec_MouseUp", frm_DropZone.lvwEncDec, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        ' The right-click menu stays empty in trial mode even with a row selected.
        Assert.Empty(frm_DropZone.lvwEncDec.ContextMenu.MenuItems)
    End Sub

    <Fact>
    Public Sub RemoveByButtonMenuAndDeleteKey()
        For Each name As String In {"a.txt", "b.txt", "c.txt", "d.txt"}
            Add(MakeFile(name, name))
        Next
        ' The button, the menu item and the Delete key each remove the selected top row, so three
        ' removals leave only d.txt.
        frm_DropZone.lvwEncDec.Items(0).Selected = True
        frm_DropZone.btnRemove.PerformClick()
        frm_DropZone.lvwEncDec.Items(0).Selected = True
        frm_DropZone.mnuRemove.PerformClick()
        frm_DropZone.lvwEncDec.Items(0).Selected = True
        CallPrivate(frm_DropZone, "lvwEncDec_KeyUp", frm_DropZone.lvwEncDec, New KeyEventArgs(Keys.Delete))
        Assert.Equal("d.txt", Rows())
        Assert.Equal({Path.Combine(Work, "d.txt")}, ListViewFile.Cast(Of String))
    End Sub

    <Fact>
    Public Sub FilterShowsAllPlainOrEncryptedFiles()
        Add(MakeFile("a.txt", "a"))
        Add(MakeFile("b.txt.enx", "b"))
        Dim shown As New List(Of String)
        ' Index 1 shows only plain files, 2 only encrypted ones and 0 all of them. The form is
        ' disabled while it refills, so each read waits until it is enabled again.
        For Each index As Integer In {1, 2, 0}
            frm_DropZone.cboFile.SelectedIndex = index
            WaitFor(Function() frm_DropZone.Enabled)
            shown.Add(Rows())
        Next
        Assert.Equal({"a.txt", "b.txt.enx", "a.txt,b.txt.enx"}, shown)
        Assert.Equal(2, ListViewFile.Count)
    End Sub

    <Fact>
    Public Sub ColumnHeadersSortAndSizeSortsBySize()
        Add(MakeFile("a.txt", New String("x"c, 1000)))
        Add(MakeFile("b.txt", New String("x"c, 20)))
        Add(MakeFile("c.txt", New String("x"c, 300)))
        Dim orders As New List(Of String)
        ' Clicking column 0 twice sorts names ascending, then descending. Column 1 orders by byte
        ' count (20, 300, 1000), whereas text order would have put "1000 bytes" first.
        For Each column As Integer In {0, 0, 1}
            CallPrivate(frm_DropZone.lvwEncDec, "OnColumnClick", New ColumnClickEventArgs(column))
            orders.Add(Rows())
        Next
        Assert.Equal({"a.txt,b.txt,c.txt", "c.txt,b.txt,a.txt", "b.txt,c.txt,a.txt"}, orders)
    End Sub

    <Fact>
    Public Sub CtrlASelectsAll()
        Add(MakeFile("a.txt", "a"))
        Add(MakeFile("b.txt", "b"))
        ' Ctrl+A arrives as Keys.A combined with the Control modifier.
        CallPrivate(frm_DropZone, "lvwEncDec_KeyUp", frm_DropZone.lvwEncDec, New KeyEventArgs(Keys.A Or Keys.Control))
        Assert.Equal(2, frm_DropZone.lvwEncDec.SelectedItems.Count)
    End Sub

    <Fact>
    Public Sub PropertiesOfTheOneSelectedFile()
        Add(MakeFile("a.txt", "hello world"))
        Add(MakeFile("b.txt", "b"))
        ' With nothing selected the properties item raises 588, and with two rows selected 589.
        ' The third click reports a.txt's name, type and size.
        Run(Sub() frm_DropZone.mnuPro.PerformClick())
        frm_DropZone.lvwEncDec.Items(0).Selected = True
        frm_DropZone.lvwEncDec.Items(1).Selected = True
        Run(Sub() frm_DropZone.mnuPro.PerformClick())
        frm_DropZone.lvwEncDec.Items(0).Selected = True
        Run(Sub() frm_DropZone.mnuPro.PerformClick())
        Assert.Equal({LoadAString(588), LoadAString(589)}, Messages.Take(2))
        Assert.Contains("Name: a.txt", Messages(2))
        Assert.Contains("Type: TXT File", Messages(2))
        Assert.Contains("Size: 11 bytes", Messages(2))
    End Sub
End Class
