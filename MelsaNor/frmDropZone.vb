Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Data.SqlClient
Imports corporate.cstring
Imports System.Runtime.InteropServices

Public Class frmDropZone
    Private Show_Err As String

    Private Delegate Sub DelAddItem()
    Private Delegate Sub CompleteEventHandler()
    ''' <summary>
    ''' Slot 0 holds the encrypt/decrypt worker thread and slot 1 the add-folder or drag-drop
    ''' worker. Load adds both as Nothing, and the drag, key, click and mouse handlers of the list
    ''' do nothing while either slot is set.
    ''' </summary>
    Public m_ThreadList As ArrayList = New ArrayList

    Private Delegate Sub DragDropCompleteEventHandler()
    Private Delegate Sub AddFolderCompleteEventHandler()
    Private Delegate Sub ThreadErrEventHandler(ByVal Show_Err As String)

    ''' <summary>
    ''' Kept for Start_DragDrop, since a thread started on a method takes no arguments; the worker
    ''' reads the dropped paths from here.
    ''' </summary>
    Private DragDropE As DragEventArgs
    ''' <summary>
    ''' Raised on the worker threads when a job ends. The matching End_ handler is attached with
    ''' AddHandler each time a job is started.
    ''' </summary>
    Private Event DragDropComplete As DragDropCompleteEventHandler
    Private Event ThreadErr As ThreadErrEventHandler
    Private Event Complete As CompleteEventHandler
    Private Event AddFolderComplete As AddFolderCompleteEventHandler
    Private WithEvents DropZone As frmDropZone
    ''' <summary>
    ''' The folder RecurseDir lists. Each recursion overwrites it with the subfolder it enters, so
    ''' after a walk it names the last folder visited, not the start.
    ''' </summary>
    Private AddFolder_Path As String = ""

    Private Get_Path As String
    ''' <summary>
    ''' Last folder picked in Open_Folders: the dialog opens there next time, and Start_AddFolder
    ''' walks from it.
    ''' </summary>
    Private Temp_Path As String = ""
    ''' <summary>
    ''' Last file added. Open_Files opens its dialog in this file's folder, and Start_Filter also
    ''' sets it while re-adding.
    ''' </summary>
    Private Temp_File As String = ""
    ''' <summary>
    ''' Rebuilt on each mouse-up in the list by lvwEncDec_MouseUp through AddContextMenu.
    ''' </summary>
    Private WithEvents cmEncDec As ContextMenu = New ContextMenu

    ''' <summary>
    ''' Fixed captions that also serve as command keys. CMenuClick picks the action by comparing the
    ''' clicked item's text to these, so a caption change must keep both in step.
    ''' </summary>
    Private Const LVW_OPEN_MENU = "Open File"
    Private Const LVW_DELETE = "Remove File"
    Private Const LVW_INV_SELECT = "Invert Selection"
    Private Const LVW_SELECT_ALL = "Select All"
    Private Const LVW_PROPERTIES = "Properties"
    Private Const SEPARATOR = "-"
    ''' <summary>
    ''' Flags for SHGetFileInfo. In this class only SH_TYPENAME and the pair SHGFI_ICON Or
    ''' SHGFI_SMALLICON are passed.
    ''' </summary>
    Private Const FILE_ATTRIBUTE_NORMAL As Int32 = &H80
    Private Const SH_USEFILEATTRIBUTES As Long = &H10
    Private Const SH_TYPENAME As Long = &H400
    Private Const SH_SHELLICONSIZE As Int32 = &H4
    Private Const SH_SYSICONINDEX As Int32 = &H4000
    Private Const SH_DISPLAYNAME As Int32 = &H200
    Private Const SH_EXETYPE As Int32 = &H2000
    Private Const BASIC_SH_FLAGS As Long = SH_SHELLICONSIZE Or SH_SYSICONINDEX Or SH_DISPLAYNAME Or SH_TYPENAME Or SH_EXETYPE

    Private Const SH_LARGEICON As Int32 = &H0
    Private Const SH_SMALLICON As Int32 = &H1
    Private Const SHGFI_ICON As Int32 = &H100
    Private Const SHGFI_SMALLICON As Int32 = &H1
    Private Const SHGFI_LARGEICON As Int32 = &H0

    ''' <summary>
    ''' Installed as the list's ListViewItemSorter in CreateDisplayControl. Its column and order
    ''' persist between sorts and drive the toggling in lvwEncDec_ColumnClick.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter

    ''' <summary>
    ''' Rows finished in the current run. Update_Status adds 100 per finished row to the current
    ''' file's percent, so one bar spans all files.
    ''' </summary>
    Private Shared lv_progress_row As Integer

    ''' <summary>
    ''' Shared so that the Shared Update_Status, which clsEncDec.CopyStream calls without a form
    ''' reference, can reach them. CreateDisplayControl places both on the form.
    ''' </summary>
    Private Shared pbProgress As New ProgressBar
    Private Shared lblProgress As New Label


    ''' <summary>
    ''' Writes the size as text into the space-filled szBuf and ends it with a null character;
    ''' FormatBytes cuts the result there.
    ''' </summary>
    Private Declare Function StrFormatByteSize Lib "shlwapi.dll" _
    Alias "StrFormatByteSize64A" (ByVal dw As Long, _
                                ByVal szBuf As String, _
                                ByVal uiBufSize As Integer) As Integer
    ''' <summary>
    ''' Fills psfi with the parts asked for in uFlags: the type name for GetFileType, or a small
    ''' icon handle for lvwEncDec_Insert.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, _
    ByVal dwFileAttributes As Int32, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, _
    ByVal uFlags As Integer) As IntPtr

    ''' <summary>
    ''' The field order and the fixed 260- and 80-character buffers give the layout SHGetFileInfo
    ''' writes into. Marshal.SizeOf of this structure is passed as its size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer

        Public dwAttributes As Int32
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=80)> Public szTypeName As String
    End Structure

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Splits the list width over the first four columns: for width 600 the name gets 275, size and
    ''' type 90 each, and date 120. Columns from 4 on keep their width. The Count check skips all of
    ''' this before any column exists.
    ''' </summary>
    Private Sub frmDropZone_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If (lvwEncDec.Columns.Count > 0) Then
            lvwEncDec.Columns.Item(0).Width = CInt(lvwEncDec.Width / 2 - 25)
            lvwEncDec.Columns.Item(1).Width = CInt(lvwEncDec.Width / 10 * 1.5)
            lvwEncDec.Columns.Item(2).Width = CInt(lvwEncDec.Width / 10 * 1.5)
            lvwEncDec.Columns.Item(3).Width = CInt(lvwEncDec.Width / 5)
        End If
    End Sub

    ''' <summary>
    ''' Builds the share-passphrase menu through clsXML, calling TestRetrieveSharePass first when
    ''' sharepass.xml exists. Then it sets up the progress controls and the language captions.
    ''' </summary>
    Private Sub frmDropZone_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myXML As clsXML = New clsXML
        If FileExists(Application.StartupPath & "\sharepass.xml") Then
            myXML.TestRetrieveSharePass()
            myXML.XmlMenuItem()
        Else
            myXML.XmlMenuItem()
        End If

        CreateDisplayControl() 'create progress in status bar
        LoadCaption()

        ' The handlers read Item(0) and Item(1) directly, so both slots must exist before the user
        ' can act; an empty list would throw on the first such read.
        m_ThreadList.Add(Nothing) 'thread operation
        m_ThreadList.Add(Nothing) 'thread add dir
    End Sub

    ''' <summary>
    ''' The sorter set here is the one lvwEncDec.Sort uses. The bar sits left of btnOperation on its
    ''' row, with its width taken from a fixed 600 rather than the form. The label goes just below
    ''' the button, and both stretch with the form through their anchors.
    ''' </summary>
    Private Sub CreateDisplayControl()
        lvwEncDec.SmallImageList = ImageList1
        lvwEncDec.ContextMenu = cmEncDec
        lvwEncDec.ListViewItemSorter = lvwColumnSorter

        pbProgress.Size = New Size(600 - btnOperation.Width - 20, 23)
        pbProgress.Location = New Point(lvwEncDec.Left, btnOperation.Top)
        pbProgress.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        pbProgress.Visible = False 'Not operational
        pbProgress.Name = "pbProgress"
        Me.Controls.Add(pbProgress)

        lblProgress.Size = New Size(600, 53)
        lblProgress.Location = New Point(lvwEncDec.Left, btnOperation.Bottom + 4)
        lblProgress.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        lblProgress.Visible = True
        lblProgress.Name = "lblProgress"
        Me.Controls.Add(lblProgress)
    End Sub

    ''' <summary>
    ''' Refuses a drive root, a Program Files path or a Windows path with a message; otherwise it
    ''' adds every file of the folder, then walks each subfolder. strDirs is read before the loop,
    ''' so overwriting AddFolder_Path in the recursion does not disturb the parent's loop. Nothing
    ''' here catches, so an exception, such as from a folder that cannot be listed, leaves through
    ''' the caller's Catch and stops the whole walk.
    ''' </summary>
    Private Sub RecurseDir()
        If ((IsDriveLetter(AddFolder_Path)) _
            Or (IsProgramFolder(AddFolder_Path)) _
            Or (IsWindowFolder(AddFolder_Path)) _
            Or (IsProgramFolder(AddFolder_Path)) _
            Or (IsDriveLetter(AddFolder_Path))) Then
            MsgBox(LoadAString(549), MsgBoxStyle.Exclamation, LoadAString(300))
        Else
            Dim strDirs() As String
            Dim dirInfo As DirectoryInfo
            Dim fileInfo As FileInfo
            Dim strDir As String

            Dim files() As FileInfo

            dirInfo = New DirectoryInfo(AddFolder_Path)

            files = dirInfo.GetFiles("*.*")
            For Each fileInfo In files
                ' A refused file has already shown its message inside lvwEncDec_Insert; the walk
                ' simply goes on.
                If lvwEncDec_Insert(fileInfo.FullName) = False Then Continue For
            Next

            ' Replace anchor directory with path to
            ' subdirectory in next recursion.
            strDirs = Directory.GetDirectories(AddFolder_Path)

            For Each strDir In strDirs
                AddFolder_Path = strDir

                ' recurse directories
                RecurseDir()
            Next

        End If
    End Sub

    ''' <summary>
    ''' Each file picked in the dialog goes through lvwEncDec_Insert, which applies every check and
    ''' the current filter. The dialog opens at the root of the program's drive the first time, and
    ''' later in the folder of the last file added.
    ''' </summary>
    Private Sub Open_Files()
        Dim myDialog As OpenFileDialog = New OpenFileDialog()
        Dim tmpFile As String

        With myDialog
            If Temp_File = "" Then
                .InitialDirectory = Directory.GetDirectoryRoot(System.AppDomain.CurrentDomain.BaseDirectory)
            Else
                .InitialDirectory = Directory.GetParent(Temp_File).FullName
            End If

            .Multiselect = True
            .Filter = "All files (*.*)|*.*"
            .FilterIndex = 2
            .RestoreDirectory = True


            If .ShowDialog() = DialogResult.OK Then
                For Each tmpFile In .FileNames
                    Temp_File = tmpFile
                    lvwEncDec_Insert(tmpFile)
                Next

            End If
        End With
        myDialog = Nothing
        ' The sorting state resets to the name column ascending, so the next click on the name
        ' header turns it to descending.
        lvwColumnSorter.SortColumn = 0
        lvwColumnSorter.Order = SortOrder.Ascending
    End Sub

    Private Sub DelegateWork()

        Dim ix As Integer
        For ix = 0 To 100 Step 1

        Next

    End Sub

    ''' <summary>
    ''' Trial users cannot add folders. When no add job is alive, the UI is locked and
    ''' Start_AddFolder runs from Temp_Path on a background thread; End_DragDrop frees slot 1 when
    ''' it completes.
    ''' </summary>
    Private Sub Open_Folders()
        If boolTrial Then
            MsgBox(LoadAString(565), MsgBoxStyle.Information, LoadAString(316))
            Exit Sub
        End If
        Dim myDialog As FolderBrowserDialog = New FolderBrowserDialog()

        With myDialog

            .RootFolder = System.Environment.SpecialFolder.Desktop

            If Temp_Path = "" Then
                .SelectedPath = Directory.GetDirectoryRoot(System.AppDomain.CurrentDomain.BaseDirectory)
            Else
                .SelectedPath = Temp_Path
            End If

            .Description = LoadAString(543)
            .ShowNewFolderButton = False

            If .ShowDialog() = DialogResult.OK Then
                Temp_Path = .SelectedPath

                Dim bStart As Boolean
                Try

                    bStart = False
                    ' A slot holding a finished thread counts as free, so a new job may start even
                    ' if End_DragDrop has not cleared it.
                    If Not m_ThreadList.Item(1) Is Nothing Then
                        If Not CType(m_ThreadList.Item(1), Thread).IsAlive Then
                            bStart = True
                        Else
                            bStart = False
                        End If
                    Else
                        bStart = True
                    End If

                    If bStart Then

                        MenuItem1.Enabled = False
                        MenuItem2.Enabled = False
                        MenuItem3.Enabled = False
                        MenuItem4.Enabled = False

                        btnAddFile.Visible = False
                        btnAddFolder.Visible = False
                        btnRemove.Visible = False
                        btnShare.Visible = False

                        lblFile.Visible = False
                        cboFile.Visible = False

                        ' btnOperation's caption is its mode: btnAddFile_Click dispatches on the
                        ' caption, and string 101 makes the next click cancel this add job.
                        btnOperation.Text = LoadAString(101)
                        Dim th As New Thread(AddressOf Start_AddFolder)
                        AddHandler AddFolderComplete, AddressOf End_DragDrop
                        th.IsBackground = True
                        th.Start()
                        m_ThreadList.Item(1) = th
                    End If

                Catch exp As Exception
                    ' A failed start leaves the slot empty, so a later add is allowed.
                    m_ThreadList.Item(1) = Nothing
                End Try
            End If
        End With
        myDialog = Nothing
        lvwColumnSorter.SortColumn = 0
        lvwColumnSorter.Order = SortOrder.Ascending
    End Sub


    Private Sub ErrEventHandle(ByVal Show_Err As String) Handles DropZone.ThreadErr
        MsgBox(Show_Err, MsgBoxStyle.Exclamation, LoadAString(316))
    End Sub

    ''' <summary>
    ''' With MainPass the worker keys files from mypass. Otherwise the checked item of mnuSharePass
    ''' names a stored share passphrase, which is decrypted with the login passphrase followed by
    ''' SECRET_KEY. An empty result, from a wrong key or no entry, ends the call silently. With no
    ''' item checked, reading sharePassKey.Text throws, and the outer Catch ends the call with
    ''' nothing started.
    ''' </summary>
    Public Sub Start_Operation(Optional ByVal MainPass As Boolean = False)
        Try
            Dim bStart As Boolean
            bStart = False

            If lvwEncDec.Items.Count > 0 Then
                If MainPass Then
                    sharepass = ""
                Else
                    ' user inputing share passphase
                    Dim myDecString As New clsEncDecString
                    Dim myXML As New clsXML
                    Dim sharePassKey As MenuItem

                    Dim mi_enumerator As Menu.MenuItemCollection
                    mi_enumerator = frm_DropZone.mnuSharePass.MenuItems
                    Dim mi As MenuItem

                    For Each mi In mi_enumerator
                        If Not mi Is Nothing Then
                            If mi.Checked Then
                                sharePassKey = mi
                                Exit For
                            End If
                        End If
                    Next

                    sharepass = myDecString.DecryptString128Bit(myXML.XmlRetrievePass(sharePassKey.Text), myPassForShare & SECRET_KEY)
                    If sharepass = "" Then Exit Sub
                End If

                ' Only one encrypt/decrypt job runs at a time: a new one starts when slot 0 is
                ' empty or its thread has ended.
                If Not m_ThreadList.Item(0) Is Nothing Then
                    If Not CType(m_ThreadList.Item(0), Thread).IsAlive Then
                        bStart = True
                    End If
                Else
                    bStart = True
                End If

                If bStart Then


                    MenuItem1.Enabled = False
                    MenuItem2.Enabled = False
                    MenuItem3.Enabled = False
                    MenuItem4.Enabled = False

                    btnAddFile.Visible = False
                    btnAddFolder.Visible = False
                    btnRemove.Visible = False
                    btnShare.Visible = False

                    lblFile.Visible = False
                    cboFile.Visible = False

                    ' Caption 112 makes the next click of btnOperation stop this job.
                    btnOperation.Text = LoadAString(112)

                    With pbProgress
                        .Minimum = 0
                        ' Each file owns 100 units of the bar, so with 3 files the maximum is 300.
                        .Maximum = lvwEncDec.Items.Count * 100
                        .Visible = True
                    End With

                    With frm_Summary
                        ' Cleared before the run because EncryptOrDecryptFile adds one row per
                        ' file to these lists, which Show_Result then displays.
                        .LV_Success.Clear()
                        .LV_Fail.Clear()
                    End With

                    Dim th As New Thread(AddressOf Start_EncryptOrDecrypt)
                    AddHandler Complete, AddressOf End_EncryptOrDecrypt
                    th.IsBackground = True
                    th.Start()
                    m_ThreadList.Item(0) = th
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles four buttons and dispatches on the clicked button's caption, not on which button it
    ''' is, so btnOperation acts as start, cancel-add or stop depending on its current text.
    ''' Ampersands are stripped on both sides for those compares, so a mnemonic in the caption does
    ''' not prevent a match. The first matching branch wins.
    ''' </summary>
    Private Sub btnAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFile.Click, btnAddFolder.Click, btnOperation.Click, btnRemove.Click
        Me.Cursor = Cursors.WaitCursor

        Try

            Dim b As Button
            b = CType(sender, Button)

            If b.Text = LoadAString(105) Then ' Add Files
                Call Open_Files()
            ElseIf b.Text = LoadAString(106) Then ' Add Folders
                Call Open_Folders()
            ElseIf Replace(b.Text, "&", "") = Replace(LoadAString(108), "&", "") Then
                ' The start button always keys files with the login passphrase.
                Start_Operation(True)
            ElseIf b.Text = LoadAString(107) Then ' Remove
                If lvwEncDec.Items.Count > 0 Then
                    If lvwEncDec.SelectedItems.Count > 0 Then
                        Me.Cursor = Cursors.WaitCursor
                        Dim item As ListViewItem

                        For Each item In lvwEncDec.SelectedItems()
                            item.Remove()
                            ' The full path in sub-item 4 is removed from ListViewFile too, so a
                            ' later filter change does not bring the file back.
                            ListViewFile.Remove(item.SubItems.Item(4).Text)
                        Next

                    End If
                End If

            ElseIf Replace(b.Text, "&", "") = Replace(LoadAString(101), "&", "") Then
                If Not m_ThreadList.Item(1) Is Nothing Then
                    If CType(m_ThreadList.Item(1), Thread).IsAlive Then
                        ' The abort can land inside lvwEncDec_Insert, whose ThreadAbortException
                        ' branch removes the half-added row.
                        CType(m_ThreadList.Item(1), Thread).Abort()
                        m_ThreadList.Item(1) = Nothing
                    End If

                End If

                MenuItem1.Enabled = True
                MenuItem2.Enabled = True
                MenuItem3.Enabled = True
                MenuItem4.Enabled = True

                btnAddFile.Visible = True
                btnAddFolder.Visible = True
                btnRemove.Visible = True
                btnShare.Visible = True

                lblFile.Visible = True
                cboFile.Visible = True
                btnOperation.Text = LoadAString(108)
            ElseIf Replace(b.Text, "&", "") = Replace(LoadAString(112), "&", "") Then
                If Not m_ThreadList.Item(0) Is Nothing Then
                    If CType(m_ThreadList.Item(0), Thread).IsAlive Then
                        ' Files already handled stay done. Show_Result shows the summary so far
                        ' and clears the list, so the unprocessed rest must be added again.
                        CType(m_ThreadList.Item(0), Thread).Abort()
                        m_ThreadList.Item(0) = Nothing
                        Show_Result()
                    End If

                End If
                ' Called with no text, Update_Status blanks the label and leaves the bar value
                ' alone; the next lines reset the bar.
                Update_Status()

                With pbProgress
                    .Value = 0
                    .Visible = False
                End With

                MenuItem1.Enabled = True
                MenuItem2.Enabled = True
                MenuItem3.Enabled = True
                MenuItem4.Enabled = True

                btnAddFile.Visible = True
                btnAddFolder.Visible = True
                btnRemove.Visible = True
                btnShare.Visible = True

                lblFile.Visible = True
                cboFile.Visible = True

                btnOperation.Text = LoadAString(108)
            End If

        Catch ex As Exception
            ' The message box title carries Err.Number for the caught exception.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Code " & Err.Number)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' With text, shows it and sets the bar to 100 times the finished rows plus this file's
    ''' percent: the second of three files at 40 percent gives 140 of 300. With no text, only the
    ''' label is blanked. Called from clsEncDec.CopyStream on the worker thread.
    ''' </summary>
    Public Shared Sub Update_Status(Optional ByVal str As String = "", Optional ByVal percent As Integer = 0)
        If str <> "" Then

            lblProgress.Text = str
            pbProgress.Value = 100 * lv_progress_row + percent

        Else
            lblProgress.Text = ""

        End If
        lblProgress.Refresh()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The form stays hidden while the summary is open modally. Afterwards
    ''' both the visible list and ListViewFile are emptied, failed files included.
    ''' </summary>
    Private Sub Show_Result()
        Me.Hide()
        With frm_Summary
            .Refresh()
            .ShowDialog()
        End With
        lvwEncDec.Items.Clear()

        ListViewFile = New ArrayList

        Me.Show() 'load form when finish delegate
        Me.Activate()
    End Sub


    ''' <summary>
    ''' The event is raised on the worker just before its method returns, while the thread is still
    ''' alive, so the slot is cleared and the handlers that wait on slot 1 work again.
    ''' </summary>
    Private Sub End_DragDrop() Handles DropZone.AddFolderComplete, DropZone.DragDropComplete
        Try
            If Not m_ThreadList.Item(1) Is Nothing Then
                If CType(m_ThreadList.Item(1), Thread).IsAlive Then
                    m_ThreadList.Item(1) = Nothing
                End If
            End If
        Catch ex As Exception
            m_ThreadList.Item(1) = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The check sees the worker alive because the event is raised from inside it.
    ''' </summary>
    Private Sub End_EncryptOrDecrypt() Handles DropZone.Complete
        If Not m_ThreadList.Item(0) Is Nothing Then
            If CType(m_ThreadList.Item(0), Thread).IsAlive Then
                m_ThreadList.Item(0) = Nothing
                ' Raised on the worker thread: the form is hidden and shown on its own thread.
                Me.Invoke(New MethodInvoker(AddressOf Show_Result))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a background thread. index never moves from 0: each pass takes the first row and
    ''' then removes it, so the loop ends when the list is empty. The key is rebuilt each pass from
    ''' sharepass when it is set, else from mypass. The IV is made from one fixed text, so every
    ''' file gets the same IV.
    ''' </summary>
    Private Sub Start_EncryptOrDecrypt()
        Me.Cursor = Cursors.WaitCursor
        Dim MyEncDec As clsEncDec = New clsEncDec()
        Dim Enc As Boolean = True
        Dim index As Integer = 0
        Dim myKey As Byte()
        Dim myIV As Byte()
        Dim filename As String

        ' Starts the bar at zero for this run's first file.
        lv_progress_row = 0

        Do While index <> lvwEncDec.Items.Count

            Update_Status()
            If sharepass = "" Then
                myKey = MyEncDec.CreateKey(mypass)
            Else
                myKey = MyEncDec.CreateKey(sharepass)
            End If

            myIV = MyEncDec.CreateIV("~!$)9%^2#al+03KS")
            filename = lvwEncDec.Items.Item(index).SubItems(4).Text

            ' The extension compare is case-sensitive here: "a.txt.enx" decrypts to "a.txt", while
            ' "a.ENX" is treated as plain and becomes "a.ENX.enx". A failed file still counts: its
            ' row is removed, and EncryptOrDecryptFile has listed it under LV_Fail.
            If ".enx" = Path.GetExtension(filename) Then
                MyEncDec.EncryptOrDecryptFile(filename, _
                                        Microsoft.VisualBasic.Left(filename, Microsoft.VisualBasic.Len(filename) - 4), _
                                        myKey, myIV, clsEncDec.CryptoAction.ActionDecrypt)
            Else
                MyEncDec.EncryptOrDecryptFile(filename, _
                                        filename & ".enx", _
                                        myKey, myIV, clsEncDec.CryptoAction.ActionEncrypt)
            End If

            ' Incremented before the row is removed, so the next file's Update_Status calls start
            ' from 100 times the rows done.
            lv_progress_row += 1

            ' The removal is marshalled to the UI thread; it is also what advances the loop.
            Me.Invoke(New MethodInvoker(AddressOf lvwEncDec.Items.Item(index).Remove))

        Loop

        With pbProgress
            .Visible = False
            .Value = 0
        End With

        MenuItem1.Enabled = True
        MenuItem2.Enabled = True
        MenuItem3.Enabled = True
        MenuItem4.Enabled = True

        btnAddFile.Visible = True
        btnAddFolder.Visible = True
        btnRemove.Visible = True
        btnShare.Visible = True

        lblFile.Visible = True
        cboFile.Visible = True

        btnOperation.Text = LoadAString(108)


        Me.Cursor = Cursors.Default
        ' Handled by End_EncryptOrDecrypt, which frees slot 0 and shows the summary.
        RaiseEvent Complete()
    End Sub

    Private Function ThreeNonZeroDigits(ByVal value As Double) As String
        If (value >= 100) Then
            ' No digits after the decimal.
            Return Format(CInt(value))
        ElseIf value >= 10 Then
            ' One digit after the decimal.
            Return Format(value, "0.0")
        Else
            ' Two digits after the decimal.
            Return Format(value, "0.00")
        End If
    End Function

    ''' <summary>
    ''' The 256-space buffer receives null-terminated text, and the result is everything before the
    ''' first null.
    ''' </summary>
    Private Function FormatBytes(ByVal num_bytes As Int64) As String
        Dim num_strBytes As String = Space(256)
        Dim strResult As String

        StrFormatByteSize(num_bytes, num_strBytes, Len(num_strBytes))
        strResult = num_strBytes.Substring(0, _
            num_strBytes.IndexOf(vbNullChar))
        Return strResult
    End Function


    ''' <summary>
    ''' Asks the shell for the file's type description, as shown in the type column and the
    ''' properties box; the fixed buffer is cut at its first null.
    ''' </summary>
    Public Function GetFileType(ByVal FileName As String) As String
        Dim tFileInfo As SHFILEINFO = New SHFILEINFO()
        SHGetFileInfo(FileName, 0, tFileInfo, Marshal.SizeOf(tFileInfo), _
         SH_TYPENAME)
        Return TrimNull(tFileInfo.szTypeName)
    End Function

    ''' <summary>
    ''' InStr is 1-based, so for "ab" followed by nulls pos is 3 and the first two characters come
    ''' back. Text with no null is returned whole.
    ''' </summary>
    Private Function TrimNull(ByVal startstr As String) As String
        On Error Resume Next
        Dim pos As Integer
        pos = InStr(startstr, vbNullChar)
        If pos Then
            TrimNull = Microsoft.VisualBasic.Left(startstr, pos - 1)
            Exit Function
        End If
        TrimNull = startstr
    End Function

    ''' <summary>
    ''' The extension compare ignores case, so "X.CAB" matches.
    ''' </summary>
    Private Function IsCabFileType(ByVal FileName As String) As Boolean
        Dim ext As String = Path.GetExtension(FileName)

        If LCase(ext) = ".cab" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' ".enc" is refused as input; the program's own encrypted files end in ".enx", and those are
    ''' accepted.
    ''' </summary>
    Private Function IsEncFileType(ByVal FileName As String) As Boolean
        Dim ext As String = Path.GetExtension(FileName)

        If LCase(ext) = ".enc" Then Return True
        Return False
    End Function

    'Check If File/Folder is Windows Folder
    Private Function IsWindowFolder(ByVal FileName As String) As Boolean
        Dim len_arry As Integer = Len(UCase(Environment.GetEnvironmentVariable("WINDIR")))
        If len_arry = 0 Then Return False ' no such folder (Mono), which Left(FileName, 0) would match
        If Not UCase(Environment.GetEnvironmentVariable("WINDIR")) = Microsoft.VisualBasic.Left(UCase(FileName), len_arry) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The same prefix test against the Program Files folder; an empty folder path counts as no
    ''' match.
    ''' </summary>
    Private Function IsProgramFolder(ByVal FileName As String) As Boolean
        Dim len_arry As Integer = Len(UCase(Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)))
        If len_arry = 0 Then Return False
        If Not UCase(Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)) = Microsoft.VisualBasic.Left(UCase(FileName), len_arry) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only an exact drive root as GetLogicalDrives lists it matches, such as "C:\" against "c:\";
    ''' "C:" without the backslash does not.
    ''' </summary>
    Private Function IsDriveLetter(ByVal FileName As String) As Boolean
        Dim str As String
        Dim driveArray As String()
        driveArray = System.Environment.GetLogicalDrives()

        For Each str In driveArray
            If UCase(str) = UCase(FileName) Then Return True
        Next

        Return False
    End Function


    ''' <summary>
    ''' Compares case-insensitively against the full path in sub-item 4 of the rows now in the list,
    ''' so a file hidden by the current filter is not found. If the loop throws, the function
    ''' returns False.
    ''' </summary>
    Private Function IsDuplicate(ByVal szItem As String) As Boolean
        Dim i As Integer
        Try
            Dim bExist As Boolean
            bExist = False
            For i = 0 To lvwEncDec.Items.Count - 1
                If lvwEncDec.Items.Count > 0 Then
                    If LCase(lvwEncDec.Items.Item(i).SubItems(4).Text) = LCase(szItem) Then
                        bExist = True
                        Exit For
                    End If
                End If
            Next

            Return bExist

        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns False when a check fails, with a message for every refusal except a duplicate.
    ''' Returns True once past all checks, even when the filter keeps the row out of view. cbo False
    ''' is for Start_Filter, which re-adds paths already in ListViewFile.
    ''' </summary>
    Private Function lvwEncDec_Insert(ByVal File_Name As String, Optional ByVal cbo As Boolean = True) As Boolean
        Dim myFileInfo As FileInfo = New FileInfo(File_Name)
        Dim icn As System.Drawing.Icon

        ' File Information
        Dim tFileInfo As SHFILEINFO = New SHFILEINFO()

        ' Initialize
        tFileInfo.szDisplayName = New String(Chr(0), 260)
        tFileInfo.szTypeName = New String(Chr(0), 80)

        Dim FileItem As ListViewItem
        Dim lvi(0) As ListViewItem

        Try
            If boolTrial Then
                ' In trial mode a file over 102400 bytes (100 × 1024) is refused, and so is any
                ' file once the list already holds 5 rows.
                If myFileInfo.Length > 102400 Then
                    MsgBox(LoadAString(556), MsgBoxStyle.Exclamation, LoadAString(316))
                    Exit Function
                ElseIf lvwEncDec.Items.Count > 4 Then
                    MsgBox(LoadAString(564), MsgBoxStyle.Exclamation, LoadAString(316))
                    Exit Function
                End If
            End If


            If IsDuplicate(File_Name) Then
                Exit Function
            End If

            ' Paths longer than 253 characters are refused.
            If Len(File_Name) > 253 Then
                MsgBox(LoadAString(568), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            If IsCabFileType(File_Name) Then
                MsgBox(LoadAString(560), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            If IsEncFileType(File_Name) Then
                MsgBox(LoadAString(567), MsgBoxStyle.Exclamation, LoadAString(300))

                Exit Function
            End If

            If IsDriveLetter(File_Name) Then
                MsgBox(LoadAString(549), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            If IsProgramFolder(File_Name) Then
                MsgBox(LoadAString(549), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            If IsWindowFolder(File_Name) Then
                MsgBox(LoadAString(549), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            ' A path containing "?" that File.Exists does not find is refused.
            If (InStr(1, File_Name, "?", CompareMethod.Text) <> 0) And (FileExists(File_Name) = False) Then
                MsgBox(LoadAString(548), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            ' Skip Launchpad com track
            If ((Directory.GetDirectoryRoot(Application.StartupPath) & "MelsaNor Launchpad.exe").ToUpper = File_Name.ToUpper) Or _
                ((Directory.GetDirectoryRoot(Application.StartupPath) & "MelsaNorProgram").ToUpper = Microsoft.VisualBasic.Left(File_Name, Len(Directory.GetDirectoryRoot(Application.StartupPath) & "MelsaNorProgram")).ToUpper) Or _
                ((Directory.GetDirectoryRoot(Application.StartupPath) & "Launchpad.exe").ToUpper = File_Name.ToUpper) Or _
                ((Directory.GetDirectoryRoot(Application.StartupPath) & "Program").ToUpper = Microsoft.VisualBasic.Left(File_Name, Len(Directory.GetDirectoryRoot(Application.StartupPath) & "Program")).ToUpper) Then
                ' Reached for a path equal to either launcher executable at the root of the
                ' program's drive, or one starting with either program folder name there; the
                ' compares ignore case.
                MsgBox(LoadAString(549), MsgBoxStyle.Exclamation, LoadAString(300))
                Exit Function
            End If

            ' Fills tFileInfo.hIcon with the file's small icon; it is added to ImageList1, and the
            ' new row points at the last image.
            SHGetFileInfo(myFileInfo.FullName, 0, tFileInfo, Marshal.SizeOf(tFileInfo), SHGFI_ICON Or SHGFI_SMALLICON)
            icn = System.Drawing.Icon.FromHandle(tFileInfo.hIcon)
            ImageList1.Images.Add(icn)

            FileItem = New ListViewItem(myFileInfo.Name, ImageList1.Images.Count - 1)
            FileItem.SubItems.Add(FormatBytes(myFileInfo.Length))

            If LCase(myFileInfo.Extension) = ".enx" Then
                FileItem.SubItems.Add(LoadAString(118))
                FileItem.ForeColor = Color.Blue
            Else
                FileItem.SubItems.Add(GetFileType(myFileInfo.FullName))

                FileItem.ForeColor = Color.Black
            End If

            FileItem.SubItems.Add(Format(myFileInfo.LastWriteTime, "yyyy-MM-dd HH:mm:ss"))
            ' Sub-item 4 keeps the path as given; removal, open, properties and IsDuplicate all
            ' read it.
            FileItem.SubItems.Add(File_Name)
            ' Sort key for the size column: 21 digits with leading zeros, so text order equals
            ' numeric order. For example, 1500 bytes becomes 17 zeros followed by 1500.
            FileItem.SubItems.Add(Format(myFileInfo.Length, "000000000000000000000"))


            ' Filter index 0 shows every file, 1 only files not ending in ".enx", and 2 only
            ' ".enx" files, ignoring case. The path goes into ListViewFile only together with the
            ' row, so a file filtered out now is not kept for a later filter.
            If cboFile.SelectedIndex = 0 Then
                lvi(0) = FileItem
                ' Invoke marshals the add to the UI thread, as this method also runs on the
                ' add-folder, drag-drop and filter workers.
                Me.Invoke(New MethodInvoker(Sub() lvwEncDec.Items.AddRange(lvi)))
                If cbo Then ListViewFile.Add(myFileInfo.FullName)

            ElseIf cboFile.SelectedIndex = 1 Then
                If LCase(myFileInfo.Extension) <> ".enx" Then
                    lvi(0) = FileItem
                    Me.Invoke(New MethodInvoker(Sub() lvwEncDec.Items.AddRange(lvi)))
                    If cbo Then ListViewFile.Add(myFileInfo.FullName)
                End If
            ElseIf cboFile.SelectedIndex = 2 Then
                If LCase(myFileInfo.Extension) = ".enx" Then
                    lvi(0) = FileItem
                    Me.Invoke(New MethodInvoker(Sub() lvwEncDec.Items.AddRange(lvi)))
                    If cbo Then ListViewFile.Add(myFileInfo.FullName)
                End If
            End If

            Return True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' An abort from btnAddFile_Click lands here; the half-built row is removed and no
            ' message is shown.
            If ex.GetType.FullName = "System.Threading.ThreadAbortException" Then
                lvwEncDec.Items.Remove(FileItem)
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Code " & Err.Number)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Swallows every exception of the walk, then restores the UI hidden by Open_Folders and raises
    ''' AddFolderComplete.
    ''' </summary>
    Private Sub Start_AddFolder()
        Me.Cursor = Cursors.WaitCursor

        Try

            AddFolder_Path = Temp_Path
            Call RecurseDir()

        Catch ex As Exception
        End Try

        MenuItem1.Enabled = True
        MenuItem2.Enabled = True
        MenuItem3.Enabled = True
        MenuItem4.Enabled = True

        btnAddFile.Visible = True
        btnAddFolder.Visible = True
        btnRemove.Visible = True
        btnShare.Visible = True

        lblFile.Visible = True
        cboFile.Visible = True

        btnOperation.Text = LoadAString(108)

        Me.Cursor = Cursors.Default
        RaiseEvent AddFolderComplete()
    End Sub


    ''' <summary>
    ''' Each dropped path is treated as a folder or a file: folders are walked with RecurseDir, and
    ''' files go to lvwEncDec_Insert. A dropped drive root or system folder shows the message and
    ''' skips every path after it.
    ''' </summary>
    Private Sub Start_DragDrop()
        Me.Cursor = Cursors.WaitCursor

        Try

            Dim strDirs() As String
            Dim myLoop As Integer
            Dim theData As IDataObject
            If DragDropE.Data.GetDataPresent(DataFormats.FileDrop) Then
                theData = DragDropE.Data
                strDirs = DirectCast(theData.GetData(DataFormats.FileDrop), String())
                For myLoop = 0 To strDirs.Length - 1
                    If FolderExists(strDirs(myLoop)) = True Then
                        'Takecare for drag drop
                        If (Not (IsDriveLetter(strDirs(myLoop))) _
                         And Not (IsProgramFolder(strDirs(myLoop))) _
                         And Not (IsWindowFolder(strDirs(myLoop)))) Then
                            AddFolder_Path = strDirs(myLoop)
                            RecurseDir()
                        Else
                            MsgBox(LoadAString(549), MsgBoxStyle.Exclamation, LoadAString(300))

                            Exit For
                        End If
                    Else
                        If Not (lvwEncDec_Insert(strDirs(myLoop))) Then Continue For
                    End If
                Next
                lvwColumnSorter.SortColumn = 0
                lvwColumnSorter.Order = SortOrder.Ascending
            End If

        Catch ex As Exception
        End Try

        MenuItem1.Enabled = True
        MenuItem2.Enabled = True
        MenuItem3.Enabled = True
        MenuItem4.Enabled = True

        btnAddFile.Visible = True
        btnAddFolder.Visible = True
        btnRemove.Visible = True
        btnShare.Visible = True
        btnOperation.Text = LoadAString(108)
        Me.Cursor = Cursors.Default

        RaiseEvent DragDropComplete()
    End Sub

    Private Sub lvwEncDec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwEncDec.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Drops are refused while either job runs and in trial mode. The event args are stored for the
    ''' worker; on failure the slot and the args are cleared.
    ''' </summary>
    Private Sub lvwEncDec_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvwEncDec.DragDrop
        If Not m_ThreadList.Item(0) Is Nothing Then Exit Sub
        If Not m_ThreadList.Item(1) Is Nothing Then Exit Sub
        If boolTrial Then Exit Sub

        Try
            DragDropE = e

            Dim bStart As Boolean
            bStart = False
            If Not m_ThreadList.Item(1) Is Nothing Then
                If Not CType(m_ThreadList.Item(1), Thread).IsAlive Then
                    bStart = True
                End If
            Else
                bStart = True
            End If

            If bStart Then

                MenuItem1.Enabled = False
                MenuItem2.Enabled = False
                MenuItem3.Enabled = False
                MenuItem4.Enabled = False

                btnAddFile.Visible = False
                btnAddFolder.Visible = False
                btnRemove.Visible = False
                btnShare.Visible = False

                btnOperation.Text = LoadAString(101)
                Dim th As New Thread(AddressOf Start_DragDrop)
                AddHandler DragDropComplete, AddressOf End_DragDrop
                th.IsBackground = True
                th.Start()
                m_ThreadList.Item(1) = th
            End If

        Catch exp As Exception
            m_ThreadList.Item(1) = Nothing
            DragDropE = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect; anything else keeps the default, which refuses the
    ''' drop. The same busy and trial guards apply as for the drop.
    ''' </summary>
    Private Sub lvwEncDec_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvwEncDec.DragEnter
        If Not m_ThreadList.Item(0) Is Nothing Then Exit Sub
        If Not m_ThreadList.Item(1) Is Nothing Then Exit Sub
        If boolTrial Then Exit Sub

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the selected rows and their paths in ListViewFile; Ctrl+A selects every row.
    ''' </summary>
    Private Sub lvwEncDec_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwEncDec.KeyUp
        If Not m_ThreadList.Item(0) Is Nothing Then Exit Sub
        If Not m_ThreadList.Item(1) Is Nothing Then Exit Sub

        Dim item As ListViewItem
        If e.KeyCode = Keys.Delete Then

            With lvwEncDec
                For Each item In .SelectedItems()
                    .Items.Remove(item)
                    ListViewFile.Remove((item.SubItems.Item(4).Text))
                Next
            End With

        ElseIf e.KeyCode = Keys.A And e.Control Then
            Dim ix As Integer
            For ix = 0 To lvwEncDec.Items.Count - 1
                If lvwEncDec.Items.Count > 0 Then
                    lvwEncDec.Items.Item(ix).Selected = True
                    lvwEncDec.Select()
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' A double-click on a single selected row opens that file through FileExecute.
    ''' </summary>
    Private Sub lvwEncDec_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwEncDec.DoubleClick
        If Not m_ThreadList.Item(0) Is Nothing Then Exit Sub
        If Not m_ThreadList.Item(1) Is Nothing Then Exit Sub
        If boolTrial Then Exit Sub

        If lvwEncDec.SelectedItems.Count > 0 And lvwEncDec.SelectedItems.Count < 2 Then
            FileExecute(lvwEncDec.Items.Item(lvwEncDec.SelectedIndices(0)).SubItems(4).Text, "")
        End If
    End Sub

    ''' <summary>
    ''' Column 1 shows formatted sizes whose text does not sort by value, so it sorts on the
    ''' zero-padded byte count in sub-item 5 instead. Clicking the sorted column again flips the
    ''' order, and another column starts ascending. The date text, yyyy-MM-dd HH:mm:ss, sorts by
    ''' time as text.
    ''' </summary>
    Private Sub lvwEncDec_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwEncDec.ColumnClick
        If Not m_ThreadList.Item(0) Is Nothing Then Exit Sub
        If Not m_ThreadList.Item(1) Is Nothing Then Exit Sub

        Dim lvwColumn As Integer

        Select Case e.Column
            Case 1
                lvwColumn = 5
            Case Else
                lvwColumn = e.Column
        End Select


        If lvwColumn = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = lvwColumn
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lvwEncDec.Sort()
    End Sub

    ''' <summary>
    ''' The menu is cleared on every mouse-up and filled only for a right-click with rows selected.
    ''' Items passed FocusedItem Is Nothing are enabled only when the list has no focused item: Open
    ''' and Properties when several rows are selected, and Select All when all rows are.
    ''' </summary>
    Private Sub lvwEncDec_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwEncDec.MouseUp
        Try
            If Not m_ThreadList.Item(0) Is Nothing Then Exit Sub
            If Not m_ThreadList.Item(1) Is Nothing Then Exit Sub
            If boolTrial Then Exit Sub

            cmEncDec.MenuItems.Clear()

            If lvwEncDec.SelectedItems.Count > 0 And e.Button = Windows.Forms.MouseButtons.Right Then

                If (lvwEncDec.SelectedItems.Count) < 2 Then
                    AddContextMenu(LVW_OPEN_MENU)
                Else
                    AddContextMenu(LVW_OPEN_MENU, lvwEncDec.FocusedItem Is Nothing)
                End If
                AddContextMenu(LVW_DELETE)
                AddContextMenu(SEPARATOR)

                If (lvwEncDec.SelectedItems.Count) = (lvwEncDec.Items.Count) Then
                    AddContextMenu(LVW_SELECT_ALL, lvwEncDec.FocusedItem Is Nothing)
                Else
                    AddContextMenu(LVW_SELECT_ALL)
                End If

                AddContextMenu(LVW_INV_SELECT)
                AddContextMenu(SEPARATOR)
                If (lvwEncDec.SelectedItems.Count) < 2 Then
                    AddContextMenu(LVW_PROPERTIES)
                Else
                    AddContextMenu(LVW_PROPERTIES, lvwEncDec.FocusedItem Is Nothing)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the clicked item's caption; Open and Properties use the first selected row.
    ''' </summary>
    Private Sub CMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As MenuItem
        mnu = CType(sender, MenuItem)

        With lvwEncDec
            Select Case mnu.Text
                Case LVW_OPEN_MENU
                    FileExecute(.Items.Item(.SelectedIndices(0)).SubItems(4).Text, "")
                Case LVW_DELETE
                    Dim item As ListViewItem

                    For Each item In .SelectedItems()
                        .Items.Remove(item)
                        ListViewFile.Remove(item.SubItems.Item(4).Text)
                    Next
                Case LVW_SELECT_ALL
                    Dim ix As Integer
                    For ix = 0 To .Items.Count - 1
                        If .Items.Count > 0 Then
                            .Items.Item(ix).Selected = True
                            .Select()
                        End If
                    Next
                Case LVW_INV_SELECT
                    Dim ix As Integer
                    For ix = 0 To .Items.Count - 1
                        If .Items.Count > 0 Then
                            If .Items.Item(ix).Selected Then
                                .Items.Item(ix).Selected = False
                            Else
                                .Items.Item(ix).Selected = True
                            End If
                            .Select()
                        End If
                    Next
                Case LVW_PROPERTIES
                    ShowPropertiesDialog(.Items.Item(.SelectedIndices(0)).SubItems(4).Text)
            End Select
        End With

        mnu = Nothing
    End Sub

    Protected Sub ContextHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        cmEncDec.MenuItems.Clear()

        If UCase(sender.GetType.Name) = "LISTVIEW" Then
            AddContextMenu(LVW_OPEN_MENU)
            AddContextMenu(LVW_DELETE, lvwEncDec.FocusedItem Is Nothing)
            AddContextMenu(SEPARATOR)
            AddContextMenu(LVW_SELECT_ALL, lvwEncDec.FocusedItem Is Nothing)
            AddContextMenu(LVW_INV_SELECT, lvwEncDec.FocusedItem Is Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Each call makes a new item and hooks CMenuClick to it.
    ''' </summary>
    Private Sub AddContextMenu(ByVal Caption As String, Optional ByVal IsEnabled As Boolean = True)
        Dim mnu As MenuItem

        mnu = New MenuItem
        mnu.Text = Caption
        mnu.Enabled = IsEnabled
        cmEncDec.MenuItems.Add(mnu)
        AddHandler mnu.Click, AddressOf CMenuClick
    End Sub

    ''' <summary>
    ''' Closing this form ends the program; the workers are background threads and do not keep it
    ''' running.
    ''' </summary>
    Private Sub frmDropZone_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        m_ThreadList.Clear()
        Application.Exit()
    End Sub

    Private Sub mnuAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFile.Click
        Call Open_Files()
    End Sub

    Private Sub mnuAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFolder.Click
        Call Open_Folders()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        m_ThreadList.Clear()
        Application.Exit()
    End Sub


    Private Sub mnuChangePass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePass.Click
        Dim frmchgpass As frmChangePass = New frmChangePass
        frmchgpass.ShowDialog()
    End Sub

    Private Sub mnuHelpLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpLanguage.Click
        Dim frmLang As frmLanguage = New frmLanguage
        frmLang.Show()
    End Sub

    ''' <summary>
    ''' Each caption is replaced only when the language table has non-blank text for it, so the
    ''' designer text stays otherwise. On Error Resume Next skips any line that fails. In trial mode
    ''' string 317 is added to the title.
    ''' </summary>
    Private Sub LoadCaption()
        On Error Resume Next

        If boolTrial Then
            If Trim(LoadAString(302)) <> "" Then Me.Text = LoadAString(302) & " " & LoadAString(317)

        Else
            If Trim(LoadAString(302)) <> "" Then Me.Text = LoadAString(302)

        End If

        If Trim(LoadAString(517)) <> "" Then lblDesc.Text = LoadAString(517)

        lblProgress.Text = ""

        If Trim(LoadAString(105)) <> "" Then btnAddFile.Text = LoadAString(105)
        If Trim(LoadAString(106)) <> "" Then btnAddFolder.Text = LoadAString(106)
        If Trim(LoadAString(107)) <> "" Then btnRemove.Text = LoadAString(107)
        If Trim(LoadAString(108)) <> "" Then btnOperation.Text = LoadAString(108)
        If Trim(LoadAString(110)) <> "" Then MenuItem1.Text = LoadAString(110)
        If Trim(LoadAString(111)) <> "" Then MenuItem2.Text = LoadAString(111)
        If Trim(LoadLicString(103)) <> "" Then MenuItem3.Text = LoadLicString(103)
        If Trim(LoadLicString(108)) <> "" Then MenuItem4.Text = LoadLicString(108)
        If Trim(LoadAString(105)) <> "" Then mnuAddFile.Text = LoadAString(105)
        If Trim(LoadAString(106)) <> "" Then mnuAddFolder.Text = LoadAString(106)
        If Trim(LVW_PROPERTIES) <> "" Then mnuPro.Text = LVW_PROPERTIES
        If Trim(LoadAString(107)) <> "" Then mnuRemove.Text = LoadAString(107)
        If Trim(LoadAString(104)) <> "" Then mnuExit.Text = LoadAString(104)
        If Trim(LoadAString(123)) <> "" Then mnuSharePassMgr.Text = LoadAString(123)
        If Trim(LoadAString(122)) <> "" Then mnuLogin.Text = LoadAString(122)
        If Trim(LoadAString(111)) <> "" Then mnuChangePass.Text = LoadAString(304)

        If Trim(LoadLicString(104)) <> "" Then mnuHelpWhat.Text = Replace(LoadLicString(104), "%s", LoadResString(998))

        If Trim(LoadLicString(105)) <> "" Then mnuHelpOnline.Text = LoadLicString(105)

        If Trim(LoadLicString(106)) <> "" Then mnuHelpCheck.Text = LoadLicString(106)

        If Trim(LoadLicString(122)) <> "" Then mnuHelpFeature.Text = LoadLicString(122)


        If Trim(LoadLicString(583)) <> "" Then mnuHelpLanguage.Text = LoadLicString(583)

        If Trim(LoadLicString(590)) <> "" Then mnuHelpSkin.Text = LoadLicString(590)

        If Trim(LoadLicString(107)) <> "" Then mnuHelpAbout.Text = LoadLicString(107)

        'menuitem4
        If Trim(LoadLicString(109)) <> "" Then mnuLicenseBuy.Text = LoadLicString(109)

        If Trim(LoadLicString(110)) <> "" Then mnuLicenseEnter.Text = LoadLicString(110)

        If Trim(LoadLicString(111)) <> "" Then mnuLicenseLost.Text = LoadLicString(111)

        If Trim(LoadAString(129)) <> "" Then lblFile.Text = LoadAString(129)

        If Trim(LoadAString(319)) <> "" Then cboFile.Items.Item(0) = LoadAString(319)
        If Trim(LoadAString(320)) <> "" Then cboFile.Items.Item(1) = LoadAString(320)
        If Trim(LoadAString(321)) <> "" Then cboFile.Items.Item(2) = LoadAString(321)

        ' Setting the filter raises cboFile_SelectedIndexChanged, which starts a filter job only
        ' if ListViewFile already holds paths.
        cboFile.SelectedIndex = 0

        Dim ctlName(1) As String

        ctlName(0) = "lblDesc"
        ctlName(1) = "lblFile"

        ' Language ids 0804 and 0404 get the 9-point font and all others 8.25 point; lblDesc and
        ' lblFile keep their own.
        Select Case szLangid

            Case "0804", "0404"
                SetFont(Me, DEFAULT_FONTSIZE_9, ctlName)
            Case Else
                SetFont(Me, DEFAULT_FONTSIZE_8, ctlName)
        End Select

    End Sub

    Private Sub mnuHelpWhat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpWhat.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor

        ' Looks for the PDF of the current language, then the 0409 one, and shows a message if
        ' neither exists.
        Dim lpath As String = Application.StartupPath & "\what_" & szLangid & ".pdf"
        If Not FileExists(lpath) Then

            lpath = Application.StartupPath & "\what_0409.pdf"

            If Not FileExists(lpath) Then
                Me.Cursor = Cursors.Default

                MsgBox(LoadLicString(527), MsgBoxStyle.Information, LoadLicString(301))
                Exit Sub
            End If
        End If


        FileExecute(lpath, "")

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuHelpOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpOnline.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor

        Dim lPath As String
        lPath = LoadResString(1000)

        If Trim(lPath) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox(LoadLicString(515), MsgBoxStyle.Information, LoadLicString(301))
            Exit Sub
        End If

        FileExecute(lPath, "")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Posts the first three version parts to address 1001 and reads the reply. UrlPost returns the
    ''' body, received here as RespStatus, and puts the HTTP code in sRtn. A reply counts as usable
    ''' when the body's status tag is non-blank or the code starts with "2". Tag "1" then shows
    ''' string 513, and any other an update form with address 1005; for example, body
    ''' "&lt;status&gt;1&lt;/status&gt;" with code 200 shows string 513.
    ''' </summary>
    Private Sub mnuHelpCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpCheck.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor


        Dim url As String
        Dim ProductVersion As String = _
            FileVersionInfo.GetVersionInfo( _
            System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        Dim vArray() As String = ProductVersion.Split("."c)
        If vArray.GetUpperBound(0) < 3 Then
            MsgBox("File version number error!!.", MsgBoxStyle.Critical, _
            "MelsaNor")
            Exit Sub
        Else

            url = "appid=ME&" + _
                  "version=" + vArray(0) + "." + vArray(1) + "." + vArray(2)
        End If

        Dim sUrl As String = LoadResString(1001)
        Dim lessUrl As String = LoadResString(1005)
        Application.DoEvents()

        Dim RespStatus As String
        Dim sRtn As String
        Dim sPostData As String = ""
        Dim port As INTERNET_DEF = INTERNET_DEF.INTERNET_DEFAULT_HTTP_PORT

        RespStatus = UrlPost(sUrl, url, sRtn, sPostData, port, Nothing, Nothing)
        Application.DoEvents()

        Dim sTmp As String = ""
        ParseData(RespStatus, sTmp)
        Dim errflag As Boolean = False

        If Trim(sTmp) <> "" Then errflag = True

        If sRtn.Length > 0 Then
            If sRtn.Substring(0, 1) = "2" Then errflag = True
        End If

        If Trim(RespStatus) <> "" And errflag Then
            If sTmp = "1" Then
                MsgBox(Replace(LoadLicString(513), "%s", LoadResString(998)), MsgBoxStyle.Information, "MelsaNor")
            Else
                Dim frmUpdate As frmcheckupdate = New frmcheckupdate
                frmUpdate.lbdesc.Text = Replace(LoadLicString(514), "%s", LoadResString(998))
                frmUpdate.lburl.Text = lessUrl
                frmUpdate.Show()
            End If
        Else
            MsgBox("Failure connecting to internet or webserver. HTTP response code: " + sRtn, MsgBoxStyle.Exclamation, "Error")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuHelpFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpFeature.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor

        Dim lpath As String = Application.StartupPath & "\feature_" & szLangid & ".pdf"
        If Not FileExists(lpath) Then
            lpath = Application.StartupPath & "\feature_0409.pdf"
            If Not FileExists(lpath) Then
                Me.Cursor = Cursors.Default

                MsgBox(LoadLicString(527), MsgBoxStyle.Information, LoadLicString(301))
                Exit Sub
            End If
        End If


        FileExecute(lpath, "")

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuLicenseBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseBuy.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor

        Dim lPath As String
        lPath = LoadResString(1002)

        If Trim(lPath) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox(LoadLicString(515), MsgBoxStyle.Information, LoadLicString(301))
            Exit Sub
        End If


        FileExecute(lPath, "")

        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' boolIn is set True before either form opens. Without an active licence the sign-in form is
    ''' shown after CheckUSBDevice; otherwise the licence form is shown.
    ''' </summary>
    Private Sub mnuLicenseEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseEnter.Click
        On Error Resume Next
        boolIn = True
        If myLicense.Activated = False Then
            Dim frmInPass As frmSignIn = New frmSignIn

            frmInPass.CheckUSBDevice()
            frmInPass.ShowDialog()

        Else
            Dim licenseForm As frmlicense = New frmlicense
            licenseForm.ShowDialog()

        End If
    End Sub

    Private Sub mnuLicenseLost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseLost.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor

        Dim lPath As String
        lPath = LoadResString(1003)

        If Trim(lPath) = "" Then
            Me.Cursor = Cursors.Default
            MsgBox(LoadLicString(515), MsgBoxStyle.Information, LoadLicString(301))
            Exit Sub
        End If

        FileExecute(lPath, "")

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Takes the text between the first "&lt;status&gt;" and the first "&lt;/status&gt;", 8 being
    ''' the length of the opening tag. In "&lt;r&gt;&lt;status&gt;0&lt;/status&gt;&lt;/r&gt;" s is 4
    ''' and e is 13, so Mid starts at 12 and takes 1 character, "0". strResult keeps its old value
    ''' when the tags are missing or out of order.
    ''' </summary>
    Private Sub ParseData(ByVal StrIn As String, ByRef strResult As String)
        On Error GoTo L0
        Dim s As Integer, e As Integer

        If Trim(StrIn) = "" Then Exit Sub

        s = InStr(StrIn, "<status>")
        e = InStr(StrIn, "</status>")

        If (s > 0) And (e > s) Then
            strResult = Mid(StrIn, s + 8, e - s - 8)
        End If

L0:

    End Sub


    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim aboutForm As frmAbout = New frmAbout
        aboutForm.ShowDialog()
    End Sub

#End Region

    Private Sub mnuHelpSkin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSkin.Click
        Dim skinForm As frmSkin = New frmSkin()
        skinForm.ShowDialog()
    End Sub

    Private Sub mnuBackSharePass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackSharePass.Click

    End Sub


    Private Sub mnuSharePassMgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSharePassMgr.Click
        Dim sharePassForm As frmSharePass = New frmSharePass
        sharePassForm.ShowDialog()
    End Sub

    Private Sub mnuLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogin.Click


    End Sub

    ''' <summary>
    ''' Pops up the share-passphrase menu under the button; with no passphrases stored it shows a
    ''' message instead.
    ''' </summary>
    Private Sub btnShare_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnShare.MouseDown
        If mnuSharePass.MenuItems.Count = 0 Then
            MsgBox(LoadAString(587), MsgBoxStyle.Exclamation, LoadAString(300))
            Exit Sub
        End If
        mnuSharePass.Show(btnShare, New Point(0, btnShare.Height))

    End Sub

    ''' <summary>
    ''' Exactly one selected row shows its properties; with several, all are deselected and a
    ''' message asks for one.
    ''' </summary>
    Private Sub mnuPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPro.Click
        If lvwEncDec.SelectedItems.Count < 1 Then
            MsgBox(LoadAString(588), MsgBoxStyle.Exclamation, LoadAString(300))
        ElseIf lvwEncDec.SelectedItems.Count > 1 Then
            Dim item As ListViewItem

            If (lvwEncDec.SelectedItems.Count > 0) Then
                ' clear selected item and show detail 1 by 1
                For Each item In lvwEncDec.SelectedItems()
                    lvwEncDec.Items.Item(item.Index).Selected = False
                Next
            End If

            MsgBox(LoadAString(589), MsgBoxStyle.Exclamation, LoadAString(300))
        Else
            ShowPropertiesDialog(lvwEncDec.Items.Item(lvwEncDec.SelectedIndices(0)).SubItems(4).Text)
        End If
    End Sub

    ''' <summary>
    ''' The same removal as the Remove button, keeping ListViewFile in step; errors are swallowed.
    ''' </summary>
    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        Me.Cursor = Cursors.WaitCursor
        Dim item As ListViewItem
        Try
            If lvwEncDec.Items.Count > 0 Then

                If lvwEncDec.SelectedItems.Count > 0 Then

                    For Each item In lvwEncDec.SelectedItems()
                        item.Remove()
                        ListViewFile.Remove(item.SubItems.Item(4).Text)
                    Next

                End If
            End If

        Catch ex As Exception
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the list on a background thread when there are paths to filter; the form stays
    ''' disabled until Start_Filter ends.
    ''' </summary>
    Private Sub cboFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFile.SelectedIndexChanged

        If ListViewFile.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            Dim th As New Thread(AddressOf Start_Filter)

            th.IsBackground = True
            th.Start()
        End If
    End Sub

    Private Sub Start_Filter()

        Try

            ' Clears the rows, then re-adds every path of ListViewFile through lvwEncDec_Insert
            ' with cbo False, so the master list is not added to again and the new filter decides
            ' which rows show.
            Me.Invoke(New MethodInvoker(AddressOf lvwEncDec.Items.Clear))

            Dim mypath As String
            For Each mypath In ListViewFile
                Temp_File = mypath
                lvwEncDec_Insert(mypath, False)
            Next

        Catch ex As Exception
        End Try

        Me.Enabled = True
        Me.Cursor = Cursors.Default

    End Sub
End Class
