''' <summary>
''' Shows the active licence.
''' </summary>
Public Class frmlicense
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole window in code. The icon comes from the form's own resources, and one
    ''' label, sized for two lines, shows the licence key and then the value from
    ''' myLicense.Device().
    ''' </summary>
    Private Sub frmlicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmlicense))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        ' The ampersand accelerator marks are dropped because a title bar would show them
        ' literally.
        Me.Text = Replace(LoadLicString(108), "&", "")
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ClientSize = New System.Drawing.Size(376, 80)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Dim lbkey As New Label
        lbkey.SetBounds(16, 16, 344, 48)
        lbkey.Text = LoadLicString(123) & " " & myLicense.Key & vbCrLf & LoadLicString(124) & " " & myLicense.Device()
        Me.Controls.Add(lbkey)
    End Sub
End Class
