''' <summary>
''' Gates entry to the application behind a password whose digest is kept as one hex line in bp.dat,
''' in the application's base directory. Whether that file exists decides the view: without it the
''' tab for choosing a password (txtpass0 and txtpass1) is shown; with it, the panel with the single
''' login box txtpass. Setting a password puts SECRET_KEY in front of the trimmed text, digests it
''' with DigestStrToHexStr and overwrites bp.dat. Logging in rebuilds the same digest and compares
''' it with the file's trimmed contents; a match fills mypass and myPassForShare, hides this form
''' and shows frm_DropZone. Cancelling, closing or pressing Escape in the login view calls
''' KillLicense and KillLibraryA, then exits the application.
''' </summary>
Public Class frmLogin
    ''' <summary>
    ''' Set by Load to 1 when the password-creation tab is shown and to 0 when the login panel is
    ''' shown.
    ''' </summary>
    Dim nOpt As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCaption()
        ' Only the presence of bp.dat is tested here; its contents are not read until cmdOK_Click.
        If FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "\bp.dat") = False Then
            MsgBox(LoadAString(513), MsgBoxStyle.Information, LoadAString(309))
            tabControl1.Visible = True
            Panel1.Visible = False
            nOpt = 1
        Else
            tabControl1.Visible = False
            Panel1.Visible = True
            nOpt = 0
        End If
    End Sub
    Private Sub LoadCaption()
        Try
            ' Each caption is replaced only when its localized string is non-blank after trimming,
            ' so the designer text stays as the fallback for a missing entry.
            If Trim(LoadAString(302)) <> "" Then
                Me.Text = LoadAString(302)
            End If
            If Trim(LoadAString(304)) <> "" Then
                ' Controls(0) is the first tab page of tabControl1, the page holding the
                ' password-creation fields.
                tabControl1.Controls(0).Text = LoadAString(304)
            End If
            If Trim(LoadAString(501)) <> "" Then
                lbpass.Text = LoadAString(501)
            End If
            If Trim(LoadAString(502)) <> "" Then
                Command1.Text = LoadAString(502)
            End If
            If Trim(LoadAString(503)) <> "" Then
                lbpass0.Text = LoadAString(503)
            End If
            If Trim(LoadAString(504)) <> "" Then
                lbpass1.Text = LoadAString(504)
            End If
            If Trim(LoadAString(100)) <> "" Then
                cmdOK.Text = LoadAString(100)
            End If
            If Trim(LoadAString(102)) <> "" Then
                cmdApply.Text = LoadAString(102)
            End If
            If Trim(LoadAString(101)) <> "" Then
                cmdCancel.Text = LoadAString(101)
            End If
            If Trim(LoadAString(101)) <> "" Then
                ' cmdCancel1 takes the same string, 101, as cmdCancel.
                cmdCancel1.Text = LoadAString(101)
            End If
            ' Declaring the bound as -1 gives an empty array, so SetFont is given no names to
            ' skip.
            Dim exceptFonts(-1) As String
            ' Language ids "0804" and "0404" get the size-9 default font; every other id gets the
            ' size-8 one.
            Select Case szLangid
                Case "0804", "0404"
                    SetFont(Me, DEFAULT_FONTSIZE_9, exceptFonts)
                Case Else
                    SetFont(Me, DEFAULT_FONTSIZE_8, exceptFonts)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus, so focus returns to the first box of
    ''' whichever view matches the current state of bp.dat.
    ''' </summary>
    Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            If FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat") = False Then
                txtpass0.Focus()
            Else
                txtpass.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Both branches validate and write in the same way; the Else branch, taken when a password
    ''' already exists, first asks for confirmation and leaves the file untouched if the user
    ''' cancels.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Try
            Dim hstr As String

            If FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat") = False Then
                ' Length is measured after trimming, so surrounding spaces don't count toward the
                ' 8-character minimum; for example, "  abc1234  " trims to 7 characters and is
                ' rejected.
                If Len(Trim(txtpass0.Text)) < 8 Then
                    MsgBox(LoadAString(506), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(306))
                    txtpass0.Focus()
                    Exit Sub
                End If
                If Trim(txtpass0.Text) = "" Then
                    MsgBox(LoadAString(507), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(307))
                    txtpass0.Focus()
                    Exit Sub
                End If
                ' Both entries are compared after trimming, so "secret12 " and "secret12" count as
                ' equal.
                If Trim(txtpass0.Text) <> Trim(txtpass1.Text) Then
                    MsgBox(LoadAString(508), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(307))
                    txtpass1.Focus()
                    Exit Sub

                End If
                ' The digest covers SECRET_KEY followed by the trimmed password; cmdOK_Click
                ' builds the same string, so both places must change together or existing files
                ' will stop matching.
                mypass = SECRET_KEY & Trim(txtpass0.Text)

                hstr = DigestStrToHexStr(mypass)


                ' File.CreateText creates or overwrites bp.dat, so the previous digest is replaced
                ' by this single line.
                Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat")
                sw.WriteLine(hstr)
                sw.Close()

            Else
                Dim iResponse As Integer
                ' Replace with start 1 and count -1 substitutes every %username,
                ' case-insensitively under CompareMethod.Text; DefaultButton2 makes Cancel the
                ' default button of the dialog.
                iResponse = MsgBox(Replace(LoadAString(515), "%username", szUserName, 1, -1, CompareMethod.Text), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, LoadAString(304))
                If iResponse = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                If Len(Trim(txtpass0.Text)) < 8 Then
                    MsgBox(LoadAString(506), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(306))
                    txtpass0.Focus()
                    Exit Sub
                End If
                If Trim(txtpass0.Text) = "" Then
                    MsgBox(LoadAString(507), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(307))
                    txtpass0.Focus()
                    Exit Sub
                End If
                If Trim(txtpass0.Text) <> Trim(txtpass1.Text) Then
                    MsgBox(LoadAString(508), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(307))
                    txtpass1.Focus()
                    Exit Sub
                End If
                mypass = SECRET_KEY & Trim(txtpass0.Text)

                hstr = DigestStrToHexStr(mypass)

                Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat")
                sw.WriteLine(hstr)
                sw.Close()
            End If

            ' After a successful write the file exists, so this normally reaches the Else branch,
            ' which confirms the change and switches to the login panel.
            If FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat") = False Then
                If Trim(txtpass0.Text) = "" Then
                    MsgBox(LoadAString(510), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(307))
                    txtpass0.Focus()
                    Exit Sub
                End If
            Else
                MsgBox(Replace(LoadAString(512), "%username", szUserName, 1, -1, CompareMethod.Text))
                tabControl1.Visible = False
                Panel1.Visible = True
                txtpass.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the login panel without touching bp.dat and clears the login box.
    ''' </summary>
    Private Sub cmdCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel1.Click
        tabControl1.Visible = False
        Panel1.Visible = True
        txtpass.Text = ""
        txtpass.Focus()
    End Sub

    ''' <summary>
    ''' Opens the password tab with both boxes cleared, so earlier entries cannot be applied again
    ''' by accident.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        tabControl1.Visible = True
        Panel1.Visible = False
        txtpass0.Text = ""
        txtpass1.Text = ""
        txtpass0.Focus()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim mycontents As String
            Dim hstr As String
            Dim sContent As String
            Cursor = Cursors.WaitCursor
            If FileExists(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat") = False Then
                ' With no stored digest there is nothing to compare against, so the user is sent
                ' to the password tab instead.
                MsgBox(LoadAString(513), MsgBoxStyle.Information, LoadAString(309))
                tabControl1.Visible = True
                Panel1.Visible = False
            Else
                Dim filereader As System.IO.StreamReader
                filereader = System.IO.File.OpenText(System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat")
                ' Trim removes the line terminator that WriteLine added, leaving only the hex
                ' digest for the comparison below.
                mycontents = filereader.ReadToEnd().Trim()
                filereader.Close()

                sContent = SECRET_KEY & Trim(txtpass.Text)


                hstr = DigestStrToHexStr(sContent)

                ' A login succeeds only when the recomputed digest equals the stored text exactly.
                If hstr = mycontents Then
                    ' mypass keeps the keyed form and myPassForShare keeps the bare trimmed
                    ' password, both for use by other forms.
                    mypass = SECRET_KEY & Trim(txtpass.Text)
                    myPassForShare = Trim(txtpass.Text)
                    ' Blocks the UI thread for one second before the view changes.
                    System.Threading.Thread.Sleep(1000)
                    ' The form is hidden rather than closed, because the Closed handler exits the
                    ' whole application.
                    Me.Hide()
                    frm_DropZone.Show()
                    frm_DropZone.Activate()
                Else
                    MsgBox(LoadAString(514), MsgBoxStyle.Information, LoadAString(308))

                    txtpass.Text = ""
                    txtpass.Focus()
                End If
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel and Closed run the same teardown: KillLicense, then KillLibraryA, then
    ''' Application.Exit.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        KillLicense()
        KillLibraryA()
        Application.Exit()
    End Sub

    Private Sub frmLogin_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        KillLicense()
        KillLibraryA()
        Application.Exit()
    End Sub


    Private Sub txtpass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpass.TextChanged

    End Sub


    Private Sub frmLogin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    End Sub

    Private Sub txtpass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpass.KeyPress
    End Sub

    Private Sub txtpass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpass.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter acts like the OK button; the click handler reads neither of its arguments, so
            ' passing Nothing is enough.
            cmdOK_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Escape Then
            KillLicense()
            KillLibraryA()
            Application.Exit()
        End If
    End Sub

    Private Sub frmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            KillLicense()
            KillLibraryA()
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' In the password-creation boxes, Escape goes back to the login panel and Enter applies the
    ''' new password.
    ''' </summary>
    Private Sub txtpass0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpass0.KeyDown
        If e.KeyCode = Keys.Escape Then
            cmdCancel1_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            cmdApply_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Behaves the same as txtpass0, so either creation box accepts Enter and Escape.
    ''' </summary>
    Private Sub txtpass1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpass1.KeyDown
        If e.KeyCode = Keys.Escape Then
            cmdCancel1_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            cmdApply_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtpass1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpass1.TextChanged

    End Sub

    Private Sub txtpass0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpass0.TextChanged

    End Sub
End Class
