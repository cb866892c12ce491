''' <summary>
''' Fills the about box with the licence table's title string, the product name and the file version
''' of the running assembly.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Trim(LoadLicString(107)) <> "" Then Me.Text = LoadLicString(107)
        lbproduct.Text = LoadResString(998)
        lbversion.Text = LoadLicString(112) & " " & FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
    End Sub
End Class
