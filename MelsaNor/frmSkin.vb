''' <summary>
''' Program Skin. Its menu item is hidden in the designer, so no user reaches it.
''' </summary>
Public Class frmSkin
    Inherits System.Windows.Forms.Form
End Class
