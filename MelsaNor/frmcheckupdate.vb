''' <summary>
''' A small update-notice dialog. On load it takes its caption and its close-button text from the
''' string tables, keeping the designer text when a table entry is blank. Clicking the link opens
''' its URL, and the close button dismisses the window.
''' </summary>
Public Class frmcheckupdate

    Private Sub frmcheckupdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Trim(LoadLicString(106)) <> "" Then Me.Text = Replace(LoadLicString(106), "&", "")
        If Trim(LoadAString(113)) <> "" Then cmdClose.Text = LoadAString(113)
    End Sub

    Private Sub lburl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lburl.LinkClicked
        FileExecute(lburl.Text, "")
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
