Imports System.Net.Sockets

Public Class HelpTests
    Inherits DropZoneTest

    ''' <summary>
    ''' Runs action while the server stand-in answers with this latest version.
    ''' </summary>
    Private Sub WithServer(ByVal latest As String, ByVal action As Action)
        ' Starts the external server script on port 8731 with the version it should report. It
        ' waits until a TCP connect succeeds so the action cannot race the startup, and the
        ' Finally block kills and reaps the process even when the action throws.
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", """" & Path.GetFullPath(Path.Combine(Dir, "../../../../../stubs/server/server.py")) & """ 8731 " & latest) With {.UseShellExecute = False})
        Try
            WaitFor(Function()
                        Try
                            Using client As New TcpClient("localhost", 8731)
                                Return True
                            End Using
                        Catch ex As SocketException
                            ' A refused connection means nothing is listening yet, and returning
                            ' False keeps the wait going.
                            Return False
                        End Try
                    End Function)
            action()
        Finally
            server.Kill()
            server.WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub CheckUpdatesSaysCurrentOrShowsTheNewVersion()
        ' When the server reports the program's own version, only the up-to-date message appears.
        ' A higher version opens frmcheckupdate with resource 1005 as the link and raises no
        ' further message.
        WithServer("1.0.0", Sub() Run(Sub() frm_DropZone.mnuHelpCheck.PerformClick()))
        Assert.Equal({"You have the latest version of MelsaNor my.encoder."}, Messages)

        WithServer("1.0.1", Sub() Run(Sub() frm_DropZone.mnuHelpCheck.PerformClick()))
        Dim update As frmcheckupdate = Application.OpenForms.OfType(Of frmcheckupdate).Single()
        Assert.Equal({LoadResString(1005), "A new version of MelsaNor my.encoder is available. Download it from:"}, {update.lburl.Text, update.lbdesc.Text})
        Assert.Single(Messages)
    End Sub

    <Fact>
    Public Sub CheckUpdatesWithoutTheServerSaysSo()
        ' With no server listening, the check reports a connection failure that carries an empty
        ' response code.
        Run(Sub() frm_DropZone.mnuHelpCheck.PerformClick())
        Assert.Equal({"Failure connecting to internet or webserver. HTTP response code: "}, Messages)
    End Sub

    <Fact>
    Public Sub TheLicenceServerRefusesAndTheProgramStaysATrial()
        Dim signIn As frmSignIn = Nothing
        ' The licence menu item must open frmSignIn, and the callback records the form and closes
        ' it.
        Run(Sub() frm_DropZone.mnuLicenseEnter.PerformClick(), , Sub(f)
                                                                     If TypeOf f Is frmSignIn Then
                                                                         signIn = f
                                                                         f.Close()
                                                                     End If
                                                                 End Sub)
        Assert.NotNull(signIn)

        signIn = New frmSignIn
        ' A fresh sign-in form runs its device check before a key is submitted. The server's
        ' refusal raises 517, the licence stays unactivated and no license.dat is written.
        signIn.CheckUSBDevice()
        signIn.Show()
        signIn.txtkey.Text = "ABCD-EFGH-1234"
        WithServer("1.0.0", Sub() Run(Sub() signIn.cmdOK.PerformClick()))
        Assert.Equal({LoadLicString(517)}, Messages)
        Assert.False(New clsLicense().Activated)
        Assert.False(File.Exists(Path.Combine(Dir, "license.dat")))
    End Sub

    <Fact>
    Public Sub HelpDocumentsFallBackToEnglishOrSaySoWhenMissing()
        ' Under language 0407 the first two help items open without any message. Once
        ' feature_0409.pdf is moved away, the feature item reports 527, and Finally puts the file
        ' back for later tests.
        szLangid = "0407"
        Run(Sub()
                frm_DropZone.mnuHelpWhat.PerformClick()
                frm_DropZone.mnuHelpOnline.PerformClick()
            End Sub)
        Assert.Empty(Messages)
        Dim feature As String = Path.Combine(Dir, "feature_0409.pdf")
        File.Move(feature, feature & ".away")
        Try
            Run(Sub() frm_DropZone.mnuHelpFeature.PerformClick())
        Finally
            File.Move(feature & ".away", feature)
        End Try
        Assert.Equal({LoadLicString(527)}, Messages)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductAndVersion()
        Dim about As String = ""
        Run(Sub() frm_DropZone.mnuHelpAbout.PerformClick(), , Sub(f)
                                                                  If TypeOf f Is frmAbout Then
                                                                      about = CType(f, frmAbout).lbproduct.Text & " " & CType(f, frmAbout).lbversion.Text
                                                                      f.Close()
                                                                  End If
                                                              End Sub)
        Assert.Equal("MelsaNor my.encoder Version 1.0.0.0", about)
    End Sub
End Class

Public Class WipeTests
    <Fact>
    Public Sub WipeDeletesAReadOnlyFileAndRefusesAMissingOne()
        ' STWipe returns True after deleting even a read-only file, and returns False once the
        ' file no longer exists.
        Dim victim As String = Path.Combine(Path.GetTempPath(), "melsanor-wipe.txt")
        File.WriteAllText(victim, New String("x"c, 250))
        File.SetAttributes(victim, FileAttributes.ReadOnly)
        Assert.True(STWipe(victim))
        Assert.False(File.Exists(victim))
        Assert.False(STWipe(victim))
    End Sub
End Class
