' Maintains a list of named password entries through a clsXML object and shows them in ListView1.
' Selecting a row copies its fields into the text boxes and into the shared XmlInfo record. Add,
' Update and Delete first check the inputs with IsValid, ask for confirmation where needed and
' call the store, then clear the form, call XmlMenuItem and reload the list. XmlInfo is set when a
' row is selected and reset by cmdClear_Click, so Update and Delete act on the row that was last
' selected. Closing the form offers to save edits made to the selected row.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.DialogResult

Public Class frmSharePass
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every call in this form to the store goes through this one instance.
    ''' </summary>
    Private Xml As New clsXML
    ''' <summary>
    ''' Working record shared by all handlers. Its JobID comes only from a row selection or from
    ''' GenID, and a fresh record replaces it on every clear.
    ''' </summary>
    Private XmlInfo As clsXML.XmlInfo

    ''' <summary>
    ''' Captions are set first and then the list is filled. The final clear makes the form open with
    ''' empty fields and no row selected.
    ''' </summary>
    Private Sub frmSharePass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCaption()
        Xml.XmlRetrieve(ListView1)
        cmdClear_Click(Nothing, Nothing)
    End Sub

    Private Sub LoadCaption()
        ' If a string lookup or the SetFont call fails, execution moves on to the next line, so
        ' the form still loads and keeps its designer text.
        On Error Resume Next
        ' A caption is replaced only when its localized string is not blank. Here any "<CRLF>"
        ' marker in the string becomes a line break, matched without regard to case.
        If Trim$(LoadAString(582)) <> "" Then lblShareDesc.Text = Replace(LoadAString(582), "<CRLF>", vbCrLf, 1, -1, CompareMethod.Text)
        If Trim$(LoadAString(583)) <> "" Then lblQues.Text = LoadAString(583)

        If Trim$(LoadAString(123)) <> "" Then Me.Text = LoadAString(123)
        If Trim$(LoadAString(124)) <> "" Then lbdesc.Text = LoadAString(124)
        If Trim$(LoadAString(121)) <> "" Then lbpass.Text = LoadAString(121)
        If Trim$(LoadAString(124)) <> "" Then ListView1.Columns(0).Text = LoadAString(124)
        If Trim$(LoadAString(121)) <> "" Then ListView1.Columns(1).Text = LoadAString(121)

        If Trim$(LoadAString(125)) <> "" Then cmdAdd.Text = LoadAString(125)
        If Trim$(LoadAString(126)) <> "" Then cmdUpdate.Text = LoadAString(126)
        If Trim$(LoadAString(127)) <> "" Then cmdDelete.Text = LoadAString(127)
        If Trim$(LoadAString(128)) <> "" Then cmdClear.Text = LoadAString(128)

        If Trim$(LoadAString(113)) <> "" Then cmdClose.Text = LoadAString(113)

        ' Holds the control names passed to SetFont together with the form; here the array has
        ' only "lblQues".
        Dim szLBLtype(0) As String
        szLBLtype(0) = "lblQues"
        ' The language IDs "0804" and "0404" get the 9-point default constant, and every other ID
        ' gets the 8-point one.
        Select Case szLangid
            Case "0804", "0404"
                SetFont(Me, DEFAULT_FONTSIZE_9, szLBLtype)
            Case Else
                SetFont(Me, DEFAULT_FONTSIZE_8, szLBLtype)
        End Select
        Threading.Thread.Sleep(200)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Rnd returns a value in [0,1), so Int(32766*Rnd+1) gives a value from 1 to 32766. The loop
    ''' draws a new value while XmlDuplicateID reports the current one as taken, and stops after
    ''' 32765 redraws at most. When it stops on the count, it returns the last value it drew. Any
    ''' exception makes it return 0.
    ''' </summary>
    Private Function GenID() As Integer
        Dim ret As Boolean
        Dim TempID As Integer
        Dim i As Integer
        Try
            TempID = Int(32766 * Rnd() + 1)
            i = 1
            ret = True
            Do Until i >= 32766 Or ret = False
                If Xml.XmlDuplicateID(TempID) = False Then
                    ret = False
                Else
                    TempID = Int(32766 * Rnd() + 1)
                    i = i + 1
                End If
            Loop
            GenID = TempID
        Catch ex As Exception
            GenID = 0
        End Try
    End Function

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Function IsValid(Optional ByVal Type As String = "") As Boolean
        Try
            ' Update and Delete need an ID in txtid, which only a row selection fills.
            If (Type = "UPDATE" Or Type = "DELETE") And Trim(txtid.Text) = "" Then
                MsgBox(Replace(LoadAString(579), "%username", szUserName, 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                Return False
            End If

            If Trim(txtdesc.Text) = "" Then
                MsgBox(Replace(LoadAString(569), "%username", szUserName, 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                txtdesc.Focus()
                Return False
            ElseIf Trim(txtdesc.Text).Length < 1 Then
                MsgBox(LoadAString(580), vbCritical, LoadAString(301))
                txtdesc.Focus()
                Return False
            End If

            If Trim(txtpass.Text) = "" Then
                MsgBox(Replace(LoadAString(570), "%username", szUserName, 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                txtpass.Focus()
                Return False
            ElseIf Trim(txtpass.Text).Length < 8 Then
                MsgBox(LoadAString(581), vbCritical, LoadAString(301))
                txtpass.Focus()
                Return False
            End If

            ' The duplicate-name check runs only for ADD. When the name is a duplicate, the form
            ' is cleared, so the typed entry is lost.
            If Type = "ADD" AndAlso Xml.XmlDuplicateName(Trim(txtdesc.Text)) Then
                MsgBox(Replace(LoadAString(571), "%username", szUserName, 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                cmdClear_Click(Nothing, Nothing)
                txtdesc.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
        End Try
    End Function

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            If IsValid("ADD") Then
                ' If the store fails XmlValidate under Xml.Name, it is created first. A failed
                ' create ends the add with a message.
                If Xml.XmlValidate(Xml.Name) = False Then
                    If Xml.XmlCreate() = False Then
                        MsgBox(LoadAString(572), vbCritical, LoadAString(301))
                        Exit Try
                    End If
                End If

                Dim ID As Integer
                Do While True
                    ' The loop repeats until the ID is free. Padding does not change the number:
                    ' 123 becomes "00000123", then "00123", then 123.
                    ID = CInt(Microsoft.VisualBasic.Right("00000" & GenID(), 5))
                    If Xml.XmlDuplicateID(ID) Then
                    Else
                        Exit Do
                    End If
                Loop

                XmlInfo.JobID = ID
                XmlInfo.JobName = Trim(txtdesc.Text)
                XmlInfo.JobPass = Trim(txtpass.Text)
                ' New entries always start with JobDefault set to 0.
                XmlInfo.JobDefault = 0

                If Xml.XmlAdd(XmlInfo) Then
                    MsgBox(Replace(Replace(LoadAString(578), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), "%username", szUserName, 1, -1, CompareMethod.Text), vbInformation, LoadAString(318))
                Else
                    MsgBox(Replace(LoadAString(573), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                End If
                cmdClear_Click(Nothing, Nothing)
                Xml.XmlMenuItem()
            End If
        Catch ex As Exception
        End Try
        ' This reload runs after the Try block, so the list is reloaded even when validation fails
        ' or an exception is swallowed.
        Xml.XmlRetrieve(ListView1)
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Try
            ' And does not short-circuit, so IsValid runs even when no row is selected.
            If ListView1.SelectedItems.Count > 0 And IsValid("UPDATE") Then
                Dim GMsg As String = Replace(LoadAString(585), "%username", szUserName, 1, -1, CompareMethod.Text)
                If MsgBox(GMsg, vbYesNo + vbQuestion, LoadAString(302)) = vbYes Then
                    ' JobID is not set here. It keeps the value from the selection, which ties the
                    ' edit to the selected row.
                    XmlInfo.JobName = Trim(txtdesc.Text)
                    XmlInfo.JobPass = Trim(txtpass.Text)
                    ' An empty or non-numeric txtdefault makes CInt throw. The Catch below
                    ' swallows the exception, so no edit is made and no message is shown.
                    XmlInfo.JobDefault = CInt(Trim(txtdefault.Text))

                    If Xml.XmlEdit(XmlInfo) Then
                        MsgBox(Replace(Replace(LoadAString(577), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), "%username", szUserName, 1, -1, CompareMethod.Text), vbInformation, LoadAString(318))
                    Else
                        MsgBox(Replace(LoadAString(574), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                    End If

                    cmdClear_Click(Nothing, Nothing)
                    Xml.XmlMenuItem()
                End If
            End If
        Catch ex As Exception
        End Try
        Xml.XmlRetrieve(ListView1)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            If ListView1.SelectedItems.Count > 0 And IsValid("DELETE") Then
                Dim GMsg As String = Replace(LoadAString(584), "%desc", Trim(ListView1.SelectedItems(0).Text), 1, -1, CompareMethod.Text)
                If MsgBox(GMsg, vbYesNo + vbQuestion, LoadAString(302)) = vbYes Then
                    ' XmlInfo here still holds the fields copied from the selected row.
                    If Xml.XmlDelete(XmlInfo) Then
                        MsgBox(Replace(Replace(LoadAString(576), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), "%username", szUserName, 1, -1, CompareMethod.Text), vbInformation, LoadAString(318))
                    Else
                        MsgBox(Replace(LoadAString(575), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                    End If
                    cmdClear_Click(Nothing, Nothing)
                    Xml.XmlMenuItem()
                End If
            End If
        Catch ex As Exception
        End Try
        Xml.XmlRetrieve(ListView1)
    End Sub

    ''' <summary>
    ''' Clearing the selection raises SelectedIndexChanged. With no row selected, that handler calls
    ''' back into this method, which finds no selection and stops.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        XmlInfo = New clsXML.XmlInfo
        txtid.Text = ""
        txtdesc.Text = ""
        txtpass.Text = ""
        txtdefault.Text = ""
        txtdesc.Focus()
        If ListView1.SelectedItems.Count > 0 Then ListView1.Items(ListView1.SelectedIndices(0)).Selected = False
    End Sub

    ''' <summary>
    ''' Each row carries four subitems in this order: name, password, ID and default. A non-numeric
    ''' ID or default makes CInt throw here.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count > 0 Then
            XmlInfo.JobName = Trim(ListView1.SelectedItems(0).SubItems(0).Text)
            XmlInfo.JobPass = Trim(ListView1.SelectedItems(0).SubItems(1).Text)
            XmlInfo.JobID = CInt(Trim(ListView1.SelectedItems(0).SubItems(2).Text))
            XmlInfo.JobDefault = CInt(Trim(ListView1.SelectedItems(0).SubItems(3).Text))
            txtid.Text = CStr(XmlInfo.JobID)
            txtdesc.Text = XmlInfo.JobName
            txtpass.Text = XmlInfo.JobPass
            txtdefault.Text = CStr(XmlInfo.JobDefault)
        Else
            cmdClear_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try
            If ListView1.SelectedItems.Count > 0 Then
                ' If the selected row's name and password match the text boxes, the form closes
                ' with no prompt.
                If Trim(ListView1.SelectedItems(0).SubItems(0).Text) = Trim(txtdesc.Text) And Trim(ListView1.SelectedItems(0).SubItems(1).Text) = Trim(txtpass.Text) Then
                Else
                    If MsgBox(LoadAString(586), vbYesNo + vbQuestion, LoadAString(302)) = vbYes Then
                        ' This repeats the Update path but skips IsValid. Any exception is
                        ' swallowed, and the form closes in every case.
                        XmlInfo.JobName = Trim(txtdesc.Text)
                        XmlInfo.JobPass = Trim(txtpass.Text)
                        XmlInfo.JobDefault = CInt(Trim(txtdefault.Text))

                        If Xml.XmlEdit(XmlInfo) Then
                            MsgBox(Replace(Replace(LoadAString(577), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), "%username", szUserName, 1, -1, CompareMethod.Text), vbInformation, LoadAString(318))
                        Else
                            MsgBox(Replace(LoadAString(574), "%desc", Trim(txtdesc.Text), 1, -1, CompareMethod.Text), vbCritical, LoadAString(301))
                        End If
                        Xml.XmlMenuItem()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
