' Keeps a list of jobs in an XML file beside the executable, each job being a name, an encrypted
' password and a default flag, and shows that list in a ListView and in a share-password submenu.
' Most methods load the whole file into a new XmlDocument, walk its Job nodes, read or change
' them, and save the document back to the same path, so no document stays open between calls.
' XmlAdd appends under the document element, so the file must already exist with a root, which
' XmlCreate and the two migration methods write. The menuitem array is filled by XmlMenuItem and
' read by the click handler, so the two stay in step only while XmlMenuItem rebuilds the array and
' the submenu together.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Public Class clsXML
    ''' <summary>
    ''' Older share-password file read by TestRetrieveSharePass; once migrated, it is renamed with a
    ''' "qwe" suffix.
    ''' </summary>
    Private ShareFileName As String = Application.StartupPath & "\sharepass.xml"
    ''' <summary>
    ''' Main store: a root "my.Encoder" element holding Job elements, each with an ID attribute and
    ''' JobName, Pass and Default children. Pass is encrypted with myPassForShare &amp; SECRET_KEY.
    ''' </summary>
    Private FileName As String = Application.StartupPath & "\764hdy9!#6.xml"
    ''' <summary>
    ''' Scratch path used by ChangeMainPass, which writes the re-encrypted store here and then
    ''' renames it onto FileName.
    ''' </summary>
    Private TempFileName As String = Application.StartupPath & "\764hdy9!#6.xmltemp"
    ''' <summary>
    ''' Slot 0 is never filled: XmlMenuItem stores items from index 1, and menuitems_click scans
    ''' from 1, so index k holds the k-th item added to mnuSharePass.
    ''' </summary>
    Private menuitem(0) As MenuItem
    ''' <summary>
    ''' Used for the Pass element on both writes and reads; the key passed in decides which
    ''' generation of the file a password belongs to.
    ''' </summary>
    Private EncDec As New clsEncDecString
    ''' <summary>
    ''' Name is the path of the store, not a job name; changing it redirects later loads and saves,
    ''' while the final renames in the migration methods use the FileName and TempFileName fields.
    ''' </summary>
    Public Property Name() As String
        Get
            Return FileName
        End Get
        Set(ByVal value As String)
            FileName = value
        End Set
    End Property

    Public Property ShareFile() As String
        Get
            Return ShareFileName
        End Get
        Set(ByVal value As String)
            ShareFileName = value
        End Set
    End Property

    Public Property TempFile() As String
        Get
            Return TempFileName
        End Get
        Set(ByVal value As String)
            TempFileName = value
        End Set
    End Property

    ''' <summary>
    ''' A path with invalid characters makes the FileInfo constructor throw instead of returning
    ''' False.
    ''' </summary>
    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        Dim fInfo As New FileInfo(FileFullPath)
        Return fInfo.Exists
    End Function

    ''' <summary>
    ''' Carries one job between callers and the file; JobPass holds plain text here and is encrypted
    ''' only when written. JobDefault is written as its decimal text, and the readers treat only the
    ''' text "1" as the default.
    ''' </summary>
    Public Structure XmlInfo
        Public JobID As Integer
        Public JobName As String
        Public JobPass As String
        Public JobDefault As Integer
    End Structure

    ''' <summary>
    ''' Overwrites the name, encrypted password and default of every Job whose ID attribute matches
    ''' data.JobID. IDs are compared as Doubles, so an attribute of "07" matches JobID 7. When
    ''' nothing matches, the file is still saved and True is returned; a Job without an ID
    ''' attribute, or with a non-numeric ID, throws, and the method returns False without saving.
    ''' </summary>
    Public Function XmlEdit(ByVal data As XmlInfo) As Boolean
        Try
            Dim Doc As New Xml.XmlDocument
            Dim Doc_Reader As Xml.XmlNode
            Doc.Load(Name)
            ' //Job matches Job elements at any depth, not only children of the root.
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If CDbl(Doc_Reader.Attributes("ID").Value) = data.JobID Then
                        Doc_Reader.SelectSingleNode("JobName").InnerText = data.JobName
                        Doc_Reader.SelectSingleNode("Pass").InnerText = EncDec.EncryptString128Bit(data.JobPass, myPassForShare & SECRET_KEY)
                        Doc_Reader.SelectSingleNode("Default").InnerText = CStr(data.JobDefault)
                    End If
                End If
            Next
            With Doc
                ' This is set after Load, so whitespace from the file was not kept in the tree;
                ' with it True, Save writes the tree without adding indentation.
                .PreserveWhitespace = True
                .Save(Name)
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every Job whose ID matches, using the same numeric comparison as XmlEdit. The method
    ''' returns True even when nothing matched, so a caller cannot tell a missing ID from a
    ''' deletion.
    ''' </summary>
    Public Function XmlDelete(ByVal data As XmlInfo) As Boolean
        Try
            Dim Doc As New Xml.XmlDocument
            Dim Doc_Reader As Xml.XmlNode
            Doc.Load(Name)
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If CDbl(Doc_Reader.Attributes("ID").Value) = data.JobID Then
                        ' Removes the node from whatever its parent is, because //Job may match
                        ' nested elements.
                        Doc_Reader.ParentNode.RemoveChild(Doc_Reader)
                    End If
                End If
            Next
            With Doc
                .PreserveWhitespace = True
                .Save(Name)
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the share-password submenu from the main file. Jobs whose password decrypts to a
    ''' non-empty string become items in file order, checked when Default is "1". The first default
    ''' found is passed to XmlCheckDefault, which rewrites the file so that only jobs with that name
    ''' keep Default 1, while later defaults stay checked in this build of the menu. Nothing happens
    ''' if the file is missing or fails XmlValidate, and an error part way through leaves the items
    ''' added so far.
    ''' </summary>
    Public Sub XmlMenuItem()
        Try
            If FileExists(Name) AndAlso XmlValidate(Name) Then
                Dim Index As Integer = 1
                ' The total comes from a separate load of the file. With 3 jobs, Total is 4 and
                ' the array gets indexes 0 to 4. A failed count returns -1, which gives ReDim
                ' menuitem(0).
                Dim Total As Integer = XmlTotalNode() + 1
                ReDim menuitem(Total)
                frm_DropZone.mnuSharePass.MenuItems.Clear()
                Dim FirstTime As Boolean = True
                Dim Doc As New Xml.XmlDocument
                Dim Doc_Reader As Xml.XmlNode
                Doc.Load(Name)
                Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
                For Each Doc_Reader In Doc_List
                    If Not Doc_Reader Is Nothing Then
                        ' Jobs whose password decrypts to empty are skipped, so Index counts only
                        ' the items shown and matches their positions in the submenu.
                        If EncDec.DecryptString128Bit(Trim(Doc_Reader.SelectSingleNode("Pass").InnerXml), myPassForShare & SECRET_KEY) <> "" Then
                            menuitem(Index) = New MenuItem
                            menuitem(Index).Text = Trim(Doc_Reader.SelectSingleNode("JobName").InnerText)
                            frm_DropZone.mnuSharePass.MenuItems.Add(menuitem(Index))
                            ' One handler serves every item and finds the clicked one by reference
                            ' in the array.
                            AddHandler menuitem(Index).Click, AddressOf menuitems_click
                            If Doc_Reader.SelectSingleNode("Default").InnerXml = "1" Then
                                menuitem(Index).Checked = True
                                If FirstTime Then
                                    ' FirstTime limits the rewrite of the file to the first
                                    ' default. XmlCheckDefault loads its own copy, so the Doc
                                    ' being iterated here does not change.
                                    XmlCheckDefault(Trim(Doc_Reader.SelectSingleNode("JobName").InnerText))
                                    FirstTime = False
                                End If
                            End If
                            Index += 1
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets Default to 1 on every job whose trimmed name equals JobName and to 0 on all others.
    ''' With no argument, every default is cleared unless a job has a blank name.
    ''' </summary>
    Public Sub XmlCheckDefault(Optional ByVal JobName As String = "")
        ' Loads and saves the file on its own, so a caller that holds a loaded copy, such as
        ' XmlMenuItem, does not see the change in that copy.
        Try
            Dim Doc As New Xml.XmlDocument
            Dim Doc_Reader As Xml.XmlNode
            Doc.Load(Name)
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If Trim(Doc_Reader.SelectSingleNode("JobName").InnerText) = JobName Then
                        Doc_Reader.SelectSingleNode("Default").InnerText = "1"
                    Else
                        Doc_Reader.SelectSingleNode("Default").InnerText = "0"
                    End If
                End If
            Next
            With Doc
                .PreserveWhitespace = True
                .Save(Name)
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loops over as many slots as the submenu has items, starting at 1, because XmlMenuItem placed
    ''' the k-th added item at index k. The clicked item is checked, the login item is unchecked,
    ''' the file's default moves to that job's name, and the form's Start_Operation(False) runs; the
    ''' other items are unchecked. Example: with three items and the second one clicked, indexes 1
    ''' and 3 are unchecked and index 2 is checked and saved as the default.
    ''' </summary>
    Private Sub menuitems_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Index As Integer = 1
        Dim Total As Integer = frm_DropZone.mnuSharePass.MenuItems.Count
        For Index = 1 To Total
            If sender Is menuitem(Index) Then
                frm_DropZone.mnuLogin.Checked = False
                menuitem(Index).Checked = True
                ' The match is by trimmed name, so two jobs with the same name both become
                ' defaults.
                XmlCheckDefault(Trim(menuitem(Index).Text))
                frm_DropZone.Start_Operation(False)
            Else
                menuitem(Index).Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts Job elements at any depth. -1 means the load failed, for example on a missing or
    ''' malformed file.
    ''' </summary>
    Public Function XmlTotalNode() As Integer
        Try
            Dim i As Integer = 0
            Dim Doc As New Xml.XmlDocument
            Dim Doc_Reader As Xml.XmlNode
            Doc.Load(Name)
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    i = i + 1
                End If
            Next
            Return i
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Fills LV with one row per job whose password decrypts to a non-empty string. The columns are
    ''' the name, the plain password, the ID text, and "1" or "0" for default, and default rows are
    ''' shown in green. The list is cleared only after the file loads, so a load failure leaves the
    ''' previous rows in place.
    ''' </summary>
    Public Sub XmlRetrieve(ByVal LV As ListView)
        Try
            Dim Doc As New Xml.XmlDocument
            Dim Doc_Reader As Xml.XmlNode
            Doc.Load(Name)
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            LV.Items.Clear()
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If EncDec.DecryptString128Bit(Trim(Doc_Reader.SelectSingleNode("Pass").InnerXml), myPassForShare & SECRET_KEY) <> "" Then
                        Dim ListViewItem_Share As New ListViewItem(Doc_Reader.SelectSingleNode("JobName").InnerText)
                        ListViewItem_Share.SubItems.Add(EncDec.DecryptString128Bit(Trim(Doc_Reader.SelectSingleNode("Pass").InnerXml), myPassForShare & SECRET_KEY))
                        ListViewItem_Share.SubItems.Add(Doc_Reader.Attributes("ID").Value)
                        If Doc_Reader.SelectSingleNode("Default").InnerXml = "1" Then
                            ListViewItem_Share.SubItems.Add("1")
                            ListViewItem_Share.ForeColor = Color.Green
                        Else
                            ListViewItem_Share.SubItems.Add("0")
                        End If
                        LV.Items.AddRange(New ListViewItem() {ListViewItem_Share})
                    End If
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends a Job under the root element without checking for duplicates; XmlDuplicateID and
    ''' XmlDuplicateName answer that question separately. The name is added as a text node and the
    ''' other values through InnerText, so characters such as &lt; or &amp; are escaped rather than
    ''' parsed.
    ''' </summary>
    Public Function XmlAdd(ByVal data As XmlInfo) As Boolean
        Try
            Dim Doc As New Xml.XmlDocument
            Doc.Load(Name)
            Dim Doc_Parent As Xml.XmlElement = Doc.CreateElement("Job")
            Dim Doc_Attr As Xml.XmlAttribute = Doc.CreateAttribute("ID")
            Doc_Attr.Value = CStr(data.JobID)
            Doc_Parent.Attributes.Append(Doc_Attr)
            Doc_Parent.InnerXml = "<JobName></JobName>" & _
                                  "<Pass></Pass>" & _
                                  "<Default></Default>"
            ' FirstChild is JobName because the InnerXml above lists it first.
            Doc_Parent.FirstChild.AppendChild(Doc.CreateTextNode(data.JobName))
            ' Adds a line break after Default inside the Job. It is written out because this save
            ' runs with PreserveWhitespace True.
            Doc_Parent.AppendChild(Doc.CreateWhitespace(vbCrLf))
            Doc_Parent.Item("Pass").InnerText = EncDec.EncryptString128Bit(data.JobPass, myPassForShare & SECRET_KEY)
            Doc_Parent.Item("Default").InnerText = CStr(data.JobDefault)
            With Doc.DocumentElement
                .AppendChild(Doc_Parent)
            End With
            With Doc
                .PreserveWhitespace = True
                .Save(Name)
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the ID attribute as text against CStr(ID), unlike the numeric compare in XmlEdit,
    ''' so "07" does not match 7 here. A load error returns False, which reads as "no duplicate".
    ''' </summary>
    Public Function XmlDuplicateID(ByVal ID As Integer) As Boolean
        Try : Dim Result As Boolean = False
            Dim Doc As New Xml.XmlDocument
            Doc.Load(Name)
            Dim Doc_Reader As Xml.XmlNode
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If Doc_Reader.Attributes("ID").Value = CStr(ID) Then
                        Result = True
                        Exit For
                    End If
                End If
            Next
            Return Result
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stored names are trimmed before the compare but the argument is not, so an argument such as
    ''' " A" matches no job. A load error returns False.
    ''' </summary>
    Public Function XmlDuplicateName(ByVal JobName As String) As Boolean
        Try : Dim Result As Boolean = False
            Dim Doc As New Xml.XmlDocument
            Doc.Load(Name)
            Dim Doc_Reader As Xml.XmlNode
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If Trim(Doc_Reader.SelectSingleNode("JobName").InnerText) = JobName Then
                        Result = True
                        Exit For
                    End If
                End If
            Next
            Return Result
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the Pass text of the first job whose trimmed name equals JobName, as stored and not
    ''' decrypted. An empty string comes back when no job matches or the file cannot be read.
    ''' </summary>
    Public Function XmlRetrievePass(ByVal JobName As String) As String
        Dim Pass As String = ""
        Try
            Dim Doc As New Xml.XmlDocument
            Doc.Load(Name)
            Dim Doc_Reader As Xml.XmlNode
            Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
            For Each Doc_Reader In Doc_List
                If Not Doc_Reader Is Nothing Then
                    If Trim(Doc_Reader.SelectSingleNode("JobName").InnerText) = JobName Then
                        Pass = Trim(Doc_Reader.SelectSingleNode("Pass").InnerXml)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        Return Pass
    End Function

    ''' <summary>
    ''' Deletes any existing store and writes a fresh one holding two comments and an empty
    ''' my.Encoder root, which later loads need as the document element. Every job stored before is
    ''' lost.
    ''' </summary>
    Public Function XmlCreate() As Boolean
        Try
            If FileExists(Name) Then
                Dim LogFile As New IO.FileInfo(Name)
                LogFile.Delete()
            End If
            ' With Nothing as the encoding, the writer uses UTF-8 and leaves the encoding out of
            ' the declaration.
            Dim xmlTW As New Xml.XmlTextWriter(Name, Nothing)
            With xmlTW
                .Indentation = 4
                .IndentChar = " "
                .Formatting = Xml.Formatting.Indented
                .WriteStartDocument()
                .WriteComment("Please DO NOT modify, alter or delete any information in this file! ")
                .WriteComment("If you do, we are not responsible for the any risk that will happen!! ")
                .WriteStartElement("my.Encoder")
                .WriteEndElement()
                .WriteEndDocument()
                .Flush()
                .Close()
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the stream to the end with XmlValidatingReader in element-fragment mode, so True means
    ''' the content parsed without an XmlException. Only XmlException is caught; other errors, such
    ''' as a locked file, reach the caller.
    ''' </summary>
    Public Function XmlValidate(ByVal FullPathFileName As String) As Boolean
        Dim fs As IO.FileStream
        Dim xr As Xml.XmlValidatingReader
        If FileExists(Name) Then
            Try
                fs = New IO.FileStream(FullPathFileName, IO.FileMode.Open)
                xr = New Xml.XmlValidatingReader(fs, Xml.XmlNodeType.Element, Nothing)
                While xr.Read()
                End While
                xr.Close()
                fs.Close()
                Return True
            Catch XmlExcept As Xml.XmlException
                If Not xr Is Nothing Then xr.Close()
                If Not fs Is Nothing Then fs.Close()
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Moves entries from the share-password file into the main store. Old passwords were encrypted
    ''' with SECRET_KEY alone and are re-encrypted with myPassForShare &amp; SECRET_KEY.
    ''' </summary>
    Public Function TestRetrieveSharePass()
        ' Reads every Job from the share file into parallel arrays, decrypting each password with
        ' SECRET_KEY, then recreates the main file and adds the jobs back one load-and-save cycle
        ' at a time. Writing the main file truncates it, so jobs already there are replaced by the
        ' migrated ones. A Default that is not an integer string throws into the empty Catch,
        ' possibly after the main file has already been rewritten.
        Try
            If FileExists(ShareFile) Then
                Dim XmlInfo As XmlInfo
                Dim Doc As New Xml.XmlDocument
                Dim Doc_Reader As Xml.XmlNode
                Doc.Load(ShareFile)
                Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
                ' Total starts at 0 and each array has one slot, so slot 0 stays empty and job k
                ' lands at index k; two jobs leave the arrays with an upper bound of 2.
                Dim Total As Integer = 0
                Dim JobIDs(Total) As String
                Dim JobNames(Total) As String
                Dim JobPasses(Total) As String
                Dim JobDefaults(Total) As String
                For Each Doc_Reader In Doc_List
                    If Not Doc_Reader Is Nothing Then
                        Total += 1
                        ReDim Preserve JobIDs(Total)
                        ReDim Preserve JobNames(Total)
                        ReDim Preserve JobPasses(Total)
                        ReDim Preserve JobDefaults(Total)
                        JobIDs(Total) = Doc_Reader.Attributes("ID").Value
                        JobNames(Total) = Doc_Reader.SelectSingleNode("JobName").InnerText
                        JobPasses(Total) = EncDec.DecryptString128Bit(Trim(Doc_Reader.SelectSingleNode("Pass").InnerXml), SECRET_KEY)
                        JobDefaults(Total) = Doc_Reader.SelectSingleNode("Default").InnerXml
                    End If
                Next
                'create a new main file
                Dim xmlTW As New Xml.XmlTextWriter(Name, Nothing)
                With xmlTW
                    .Indentation = 4
                    .IndentChar = " "
                    .Formatting = Xml.Formatting.Indented
                    .WriteStartDocument()
                    .WriteComment("Please DO NOT modify, alter or delete any information in this file! ")
                    .WriteComment("If you do, we are not responsible for the any risk that will happen!! ")
                    .WriteStartElement("my.Encoder")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Flush()
                    .Close()
                End With
                'then add every job name and job pass into the new file
                If JobIDs.GetUpperBound(0) > 0 Then
                    For i = 1 To JobIDs.GetUpperBound(0)
                        XmlInfo.JobID = CInt(JobIDs(i))
                        XmlInfo.JobName = JobNames(i)
                        XmlInfo.JobPass = JobPasses(i)
                        XmlInfo.JobDefault = CInt(JobDefaults(i))
                        ' The file is reloaded for each job, so each save builds on the previous
                        ' one; n jobs cost n loads and n saves.
                        Dim Docs As New System.Xml.XmlDocument
                        Docs.Load(Name)
                        Dim Doc_Parent As Xml.XmlElement = Docs.CreateElement("Job")
                        Dim Doc_Attr As Xml.XmlAttribute = Docs.CreateAttribute("ID")
                        Doc_Attr.Value = CStr(XmlInfo.JobID)
                        Doc_Parent.Attributes.Append(Doc_Attr)
                        Doc_Parent.InnerXml = "<JobName></JobName>" & _
                                              "<Pass></Pass>" & _
                                              "<Default></Default>"
                        Doc_Parent.FirstChild.AppendChild(Docs.CreateTextNode(XmlInfo.JobName))
                        Doc_Parent.AppendChild(Docs.CreateWhitespace(vbCrLf))
                        Doc_Parent.Item("Pass").InnerText = EncDec.EncryptString128Bit(XmlInfo.JobPass, myPassForShare & SECRET_KEY)
                        Doc_Parent.Item("Default").InnerText = CStr(XmlInfo.JobDefault)
                        With Docs.DocumentElement
                            .AppendChild(Doc_Parent)
                        End With
                        With Docs
                            .PreserveWhitespace = True
                            .Save(Name)
                        End With
                    Next
                End If

                'then rename the old share file
                FileSystem.Rename(ShareFileName, ShareFileName & "qwe")

                'test if complete, then wipe the old share file
                If FileExists(FileName) And FileExists(ShareFileName & "qwe") Then
                    STWipe(ShareFileName & "qwe")
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds the re-encrypted store in TempFile so the main file is untouched until both renames run.
    ''' Any exception before the renames, such as a non-numeric Default, leaves the main file as it
    ''' was.
    ''' </summary>
    Public Function ChangeMainPass(ByVal strCurrentPass As String, ByVal strNewPass As String)
        ' Decrypts each password with strCurrentPass & SECRET_KEY and encrypts it again with
        ' strNewPass & SECRET_KEY. The other methods read with myPassForShare & SECRET_KEY, so
        ' they can decrypt the new file only when myPassForShare equals strNewPass.
        Try
            If FileExists(Name) Then
                Dim XmlInfo As XmlInfo
                Dim Doc As New Xml.XmlDocument
                Dim Doc_Reader As Xml.XmlNode
                Doc.Load(Name)
                Dim Doc_List As Xml.XmlNodeList = Doc.SelectNodes("//Job")
                Dim Total As Integer = 0
                Dim JobIDs(Total) As String
                Dim JobNames(Total) As String
                Dim JobPasses(Total) As String
                Dim JobDefaults(Total) As String
                For Each Doc_Reader In Doc_List
                    If Not Doc_Reader Is Nothing Then
                        Total += 1
                        ReDim Preserve JobIDs(Total)
                        ReDim Preserve JobNames(Total)
                        ReDim Preserve JobPasses(Total)
                        ReDim Preserve JobDefaults(Total)
                        JobIDs(Total) = Doc_Reader.Attributes("ID").Value
                        JobNames(Total) = Doc_Reader.SelectSingleNode("JobName").InnerText
                        JobPasses(Total) = EncDec.DecryptString128Bit(Trim(Doc_Reader.SelectSingleNode("Pass").InnerXml), strCurrentPass & SECRET_KEY)
                        JobDefaults(Total) = Doc_Reader.SelectSingleNode("Default").InnerXml
                    End If
                Next
                'create a temporary xmltemp file
                Dim xmlTW As New Xml.XmlTextWriter(TempFile, Nothing)
                With xmlTW
                    .Indentation = 4
                    .IndentChar = " "
                    .Formatting = Xml.Formatting.Indented
                    .WriteStartDocument()
                    .WriteComment("Please DO NOT modify, alter or delete any information in this file! ")
                    .WriteComment("If you do, we are not responsible for the any risk that will happen!! ")
                    .WriteStartElement("my.Encoder")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Flush()
                    .Close()
                End With
                'then add every job name and job pass into new created xmltemp file
                If JobIDs.GetUpperBound(0) > 0 Then
                    ' As in the share migration, the temp file is reloaded and saved once per job,
                    ' starting from index 1.
                    For i = 1 To JobIDs.GetUpperBound(0)
                        XmlInfo.JobID = CInt(JobIDs(i))
                        XmlInfo.JobName = JobNames(i)
                        XmlInfo.JobPass = JobPasses(i)
                        XmlInfo.JobDefault = CInt(JobDefaults(i))
                        Dim Docs As New System.Xml.XmlDocument
                        Docs.Load(TempFile)
                        Dim Doc_Parent As Xml.XmlElement = Docs.CreateElement("Job")
                        Dim Doc_Attr As Xml.XmlAttribute = Docs.CreateAttribute("ID")
                        Doc_Attr.Value = CStr(XmlInfo.JobID)
                        Doc_Parent.Attributes.Append(Doc_Attr)
                        Doc_Parent.InnerXml = "<JobName></JobName>" & _
                                              "<Pass></Pass>" & _
                                              "<Default></Default>"
                        Doc_Parent.FirstChild.AppendChild(Docs.CreateTextNode(XmlInfo.JobName))
                        Doc_Parent.AppendChild(Docs.CreateWhitespace(vbCrLf))
                        Doc_Parent.Item("Pass").InnerText = EncDec.EncryptString128Bit(XmlInfo.JobPass, strNewPass & SECRET_KEY)
                        Doc_Parent.Item("Default").InnerText = CStr(XmlInfo.JobDefault)
                        With Docs.DocumentElement
                            .AppendChild(Doc_Parent)
                        End With
                        With Docs
                            .PreserveWhitespace = True
                            .Save(TempFile)
                        End With
                    Next
                End If

                'then rename the old file and give the new file the main file name
                FileSystem.Rename(FileName, FileName & "qwe")
                FileSystem.Rename(TempFileName, FileName)

                'test if complete, then wipe the old xml file
                If FileExists(FileName) And FileExists(FileName & "qwe") Then
                    STWipe(FileName & "qwe")
                End If

            End If
        Catch ex As Exception
        End Try
    End Function

End Class
