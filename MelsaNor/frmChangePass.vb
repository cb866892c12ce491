''' <summary>
''' Changes the login passphrase. Load applies the language strings and font. cmdOK_Click checks the
''' current passphrase against the digest in bp.dat and requires a new one of at least 8 characters
''' that matches its repeat. It then writes the new digest and has clsXML re-encrypt the share store
''' from the old passphrase to the new one. Finally it updates mypass and myPassForShare, so later
''' file and share operations use the new passphrase at once.
''' </summary>
Public Class frmChangePass

    Private Sub frmChangePass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If Trim(LoadAString(304)) <> "" Then Me.Text = LoadAString(304)
        If Trim(LoadAString(505)) <> "" Then lbcurrent.Text = LoadAString(505)
        If Trim(LoadAString(503)) <> "" Then lbpass0.Text = LoadAString(503)
        If Trim(LoadAString(504)) <> "" Then lbpass1.Text = LoadAString(504)
        If Trim(LoadAString(100)) <> "" Then cmdOK.Text = LoadAString(100)
        If Trim(LoadAString(101)) <> "" Then cmdCancel.Text = LoadAString(101)
        ' An empty exception list, so every control gets the font.
        Dim exceptFonts(-1) As String
        Select Case szLangid
            Case "0804", "0404"
                SetFont(Me, DEFAULT_FONTSIZE_9, exceptFonts)
            Case Else
                SetFont(Me, DEFAULT_FONTSIZE_8, exceptFonts)
        End Select
    End Sub

    ''' <summary>
    ''' Checks the current passphrase against bp.dat and the new one by login's rules, then stores
    ''' the new one and re-encrypts the share store under it.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim bpFile As String = System.AppDomain.CurrentDomain.BaseDirectory & "bp.dat"
        ' bp.dat holds the hex SHA-256 of SECRET_KEY followed by the trimmed passphrase. The file
        ' text is trimmed so that the line break written with the digest does not spoil the
        ' compare.
        If DigestStrToHexStr(SECRET_KEY & Trim(txtcurrent.Text)) <> System.IO.File.ReadAllText(bpFile).Trim() Then
            MsgBox(LoadAString(514), MsgBoxStyle.Information, LoadAString(308))
            txtcurrent.Text = ""
            txtcurrent.Focus()
            Exit Sub
        End If
        ' Length is counted after trimming, so surrounding spaces do not count toward the 8.
        If Len(Trim(txtpass0.Text)) < 8 Then
            MsgBox(LoadAString(506), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(306))
            txtpass0.Focus()
            Exit Sub
        End If
        If Trim(txtpass0.Text) <> Trim(txtpass1.Text) Then
            MsgBox(LoadAString(508), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, LoadAString(307))
            txtpass1.Focus()
            Exit Sub
        End If

        ' This is the same text whose digest goes into bp.dat, so the check above accepts the new
        ' passphrase next time.
        mypass = SECRET_KEY & Trim(txtpass0.Text)
        System.IO.File.WriteAllText(bpFile, DigestStrToHexStr(mypass) & vbCrLf)
        Dim myXML As New clsXML
        myXML.ChangeMainPass(Trim(txtcurrent.Text), Trim(txtpass0.Text))
        myPassForShare = Trim(txtpass0.Text)
        myXML.XmlMenuItem()

        MsgBox(Replace(LoadAString(512), "%username", szUserName, 1, -1, CompareMethod.Text))
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
