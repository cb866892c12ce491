''' <summary>
''' Checks that starting the program through Sub Main shows a message box and opens the login
''' window, capturing that window's title, first tab caption and tab visibility before closing it.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub SubMainOpensTheLoginWindowWithItsCaptions()
        Dim captions As String = ""
        Run(AddressOf ModGeneral.Main, , Sub(f)
                                           Dim login As frmLogin = TryCast(f, frmLogin)
                                           If login IsNot Nothing Then
                                               ' Visible is converted to text as True or False when
                                               ' joined, which is why the expected string ends in
                                               ' True.
                                               captions = login.Text & "|" & login.tabControl1.TabPages(0).Text & "|" & login.tabControl1.Visible
                                               login.Close()
                                           End If
                                       End Sub)
        Assert.Equal(LoadAString(513), Messages(0))
        Assert.Equal("MelsaNor my.encoder|Change Passphrase|True", captions)
    End Sub
End Class
