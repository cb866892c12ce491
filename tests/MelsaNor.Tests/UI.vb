Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code while a timer answers the windows it opens, as a user would.
''' </summary>
Module UI
    ''' <summary>
    ''' The text of every message box shown, in order.
    ''' </summary>
    Public Messages As New List(Of String)

    ''' <summary>
    ''' Runs action on this thread. Each message box it shows is recorded and answered with
    ''' answer; every other window shown is handed to onForm.
    ''' </summary>
    Public Sub Run(ByVal action As Action, Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal onForm As Action(Of Form) = Nothing)
        Dim seen As New HashSet(Of Form)
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Not f.Visible OrElse seen.Contains(f) Then Continue For
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           seen.Add(f)
                                           Messages.Add(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                           f.DialogResult = answer
                                       ElseIf onForm IsNot Nothing Then
                                           onForm(f)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Pumps messages until the condition holds, for work done on the program's own threads.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(20)
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' Calls a handler or method that the program keeps private, as its own events call it.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module

''' <summary>
''' Each test starts as Sub Main leaves the program, in a folder with none of its files.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable
    Protected ReadOnly Dir As String = Application.StartupPath
    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "melsanor-test")

    Public Sub New()
        For Each name As String In {"bp.dat", "764hdy9!#6.xml", "sharepass.xml", "MelsaNor.ini", "license.dat", "langfile0407.resx"}
            File.Delete(Path.Combine(Dir, name))
        Next
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        Messages.Clear()
        ' A new process would have new shared progress controls; a test that ended the program disposed them.
        For Each name As String In {"pbProgress", "lblProgress"}
            Dim field As FieldInfo = GetType(frmDropZone).GetField(name, BindingFlags.NonPublic Or BindingFlags.Static)
            If CType(field.GetValue(Nothing), Control).IsDisposed Then field.SetValue(Nothing, Activator.CreateInstance(field.FieldType))
        Next
        KillLibraryA()
        KillLicense()
        szUserName = "tester"
        szLangid = ModIniFile.GetLanguage
        ListViewFile = New ArrayList
        myLicense = New clsLicense
        boolTrial = Not myLicense.Activated
        frm_DropZone = New frmDropZone
        frm_Summary = New frmSummary
        sharepass = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Makes the login passphrase and logs in with it, through the login window.
    ''' </summary>
    Protected Sub LogIn(ByVal pass As String)
        File.WriteAllText(Path.Combine(Dir, "bp.dat"), DigestStrToHexStr(SECRET_KEY & pass))
        Dim login As New frmLogin
        login.Show()
        login.txtpass.Text = pass
        Run(Sub() login.cmdOK.PerformClick())
        Assert.True(frm_DropZone.Visible, String.Join("/", Messages) & AppDomain.CurrentDomain.BaseDirectory)
    End Sub

    Protected Function MakeFile(ByVal name As String, ByVal text As String) As String
        Dim fullName As String = Path.Combine(Work, name)
        File.WriteAllText(fullName, text)
        Return fullName
    End Function
End Class

''' <summary>
''' Tests of the main window, logged in with the login passphrase.
''' </summary>
Public MustInherit Class DropZoneTest
    Inherits ProgramTest

    Public Sub New()
        LogIn("loginpass1")
    End Sub

    ''' <summary>
    ''' Puts a file in the list as the Add File dialog and a drop do.
    ''' </summary>
    Protected Function Add(ByVal fileName As String) As Boolean
        Return CallPrivate(frm_DropZone, "lvwEncDec_Insert", fileName, True)
    End Function

    Protected Function Rows() As String
        Return String.Join(",", frm_DropZone.lvwEncDec.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Function

    ''' <summary>
    ''' Runs start (a click that starts an operation) and waits for the results window, which
    ''' closeResults reads and closes; returns when the main window is back.
    ''' </summary>
    Protected Sub Operate(ByVal start As Action, ByVal closeResults As Action(Of frmSummary))
        Dim closed As Boolean = False
        Run(Sub()
                start()
                WaitFor(Function() closed AndAlso frm_DropZone.Visible)
            End Sub, , Sub(f)
                           If TypeOf f Is frmSummary AndAlso Not closed Then
                               closed = True
                               closeResults(f)
                           End If
                       End Sub)
    End Sub

    ''' <summary>
    ''' Starts with the login passphrase and closes the results; returns their rows.
    ''' </summary>
    Protected Function Start() As String
        Dim result As String = ""
        Operate(Sub() frm_DropZone.btnOperation.PerformClick(), Sub(summary)
                                                                    result = ResultRows(summary)
                                                                    summary.cmdExit1.PerformClick()
                                                                End Sub)
        Return result
    End Function

    Protected Function ResultRows(ByVal summary As frmSummary) As String
        Return String.Join(",", summary.LV_Success.Items.Cast(Of ListViewItem).Select(Function(i) "ok " & i.Text & " " & Path.GetFileName(i.SubItems(1).Text)).Concat( _
                                summary.LV_Fail.Items.Cast(Of ListViewItem).Select(Function(i) "failed " & i.Text & " " & Path.GetFileName(i.SubItems(1).Text))))
    End Function
End Class
