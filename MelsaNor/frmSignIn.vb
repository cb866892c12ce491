Public Class frmSignIn
    Private strDevice As String = ""

    Private Sub frmSignIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Trim(LoadLicString(110)) <> "" Then Me.Text = Replace(LoadLicString(110), "&", "")
        If Trim(LoadLicString(123)) <> "" Then lbkey.Text = LoadLicString(123)
        If Trim(LoadLicString(100)) <> "" Then cmdOK.Text = LoadLicString(100)
        If Trim(LoadLicString(101)) <> "" Then cmdCancel.Text = LoadLicString(101)
    End Sub

    ''' <summary>
    ''' Finds the drive the program runs from; the key is activated for that device.
    ''' </summary>
    Public Sub CheckUSBDevice()
        strDevice = myLicense.Device()
        lbdevice.Text = LoadLicString(124) & " " & strDevice
    End Sub

    ''' <summary>
    ''' Sends the key and device to the licence server and says what it answered; an accepted key
    ''' is kept beside the program.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Cursor = Cursors.WaitCursor
        Dim sStatus As String = ""
        Dim sAnswer As String = UrlPost(LoadResString(1004), "appid=ME&key=" & Uri.EscapeDataString(Trim(txtkey.Text)) & "&device=" & Uri.EscapeDataString(strDevice), sStatus, "", INTERNET_DEF.INTERNET_DEFAULT_HTTP_PORT, Nothing, Nothing)
        Me.Cursor = Cursors.Default
        If Microsoft.VisualBasic.Left(sStatus, 1) <> "2" Then
            MsgBox(LoadLicString(518) & " " & sStatus, MsgBoxStyle.Exclamation, LoadLicString(300))
        ElseIf InStr(sAnswer, "<status>1</status>") > 0 Then
            myLicense.Keep(Trim(txtkey.Text))
            MsgBox(LoadLicString(516), MsgBoxStyle.Information, LoadLicString(301))
            Me.Close()
        Else
            MsgBox(LoadLicString(517), MsgBoxStyle.Exclamation, LoadLicString(300))
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
