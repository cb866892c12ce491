Imports System.IO

''' <summary>
''' The licence kept beside the program once the licence server has accepted a key on this device:
''' key, device and their digest. Without it the program is a trial.
''' </summary>
Public Class clsLicense
    Private LicenseFile As String = Application.StartupPath & "\license.dat"
    Public Key As String = ""

    Public Sub New()
        If FileExists(LicenseFile) Then
            Dim lines() As String = File.ReadAllLines(LicenseFile)
            If lines.Length = 3 AndAlso lines(1) = Device() AndAlso lines(2) = DigestStrToHexStr(SECRET_KEY & lines(0) & lines(1)) Then Key = lines(0)
        End If
    End Sub

    Public ReadOnly Property Activated() As Boolean
        Get
            Return Key <> ""
        End Get
    End Property

    ''' <summary>
    ''' The id of the drive the program runs from.
    ''' </summary>
    Public Function Device() As String
        Dim drive As New DriveInfo(Path.GetPathRoot(Application.StartupPath))
        Return drive.Name & "|" & drive.DriveFormat & "|" & drive.TotalSize
    End Function

    ''' <summary>
    ''' Keeps a key that the licence server has accepted for this device.
    ''' </summary>
    Public Sub Keep(ByVal strKey As String)
        File.WriteAllLines(LicenseFile, New String() {strKey, Device(), DigestStrToHexStr(SECRET_KEY & strKey & Device())})
        Key = strKey
    End Sub
End Class
