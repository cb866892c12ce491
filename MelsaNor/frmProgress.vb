''' <summary>
''' On load, fills the window title and caption from string resources, substituting the user name
''' into the caption, then picks the caption's font size by language.
''' </summary>
Public Class frmProgress

    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadCaption()
    End Sub

    'Load Caption
    Private Sub LoadCaption()
        On Error Resume Next
        ' Each resource is applied only when its trimmed text is non-empty, so a blank entry keeps
        ' the designer text.
        If Trim(LoadAString(302)) <> "" Then
            Me.Text = LoadAString(302)
        End If

        If Trim(LoadAString(500)) <> "" Then
            ' vbTextCompare makes the "%username" match case-insensitive.
            lbcaption.Text = Replace(LoadAString(500), "%username", szUserName, , , vbTextCompare)
        End If

        Dim ctrls(0) As String
        ctrls(0) = "lbcaption"

        ' Language ids "0804" and "0404" get the size-9 font; every other id gets size 8.
        Select Case szLangid
            Case "0804", "0404"
                SetFont(Me, DEFAULT_FONTSIZE_9, ctrls)

            Case Else
                SetFont(Me, DEFAULT_FONTSIZE_8, ctrls)
        End Select
    End Sub

    Private Sub lbcaption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbcaption.Click

    End Sub
End Class
