' Shows two detail lists on a tab control, one filled from LV_Success and one from LV_Fail, with
' localized captions and fonts. The Load handler sizes and centres the form, then LoadCaption
' builds the columns, picks the opening tab from the failure count and starts Timer1. SizeChanged
' recomputes column widths. Double-clicking a row starts the text of its second column as a
' process. Escape or cmdExit1 closes the form. Option Compare Text makes the string comparisons
' here, such as Select Case on szLangid, case-insensitive.
Option Compare Text

Public Class frmSummary
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A single sorter instance is shared by both lists, so they share one sort state.
    ''' </summary>
    Dim lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter()

    Private Sub LoadCaption()
        ' Any statement that fails is skipped and the routine carries on, so one missing resource
        ' string does not stop the rest of the setup.
        On Error Resume Next
        Me.Text = LoadAString(314) 'result

        ' The failure list must already hold its items when the form loads, because the opening
        ' tab and whether the failure tab is enabled are chosen only here.
        If Me.LV_Fail.Items.Count > 0 Then
            'Change tab to failure tab.
            Me.TabControl1.SelectedIndex = 1
            Me.TabPage2.Enabled = True
        Else
            'Change tab to success tab.
            Me.TabControl1.SelectedIndex = 0
            'disable failure tab
            Me.TabPage2.Enabled = False
        End If

        With Me.LV_Success

            'alignment of all items on listview also the headers
            .Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)

            .View = View.Details
            .LabelEdit = False
            .AllowColumnReorder = True
            .CheckBoxes = False
            .FullRowSelect = True
            .GridLines = True
            .Sorting = System.Windows.Forms.SortOrder.Ascending

            .AllowDrop = False

            ' Columns are appended on every call, so LoadCaption must run only once per form or
            ' each list gets duplicate headers. The widths 125 and 450 match what LV_Header
            ' computes for a list 600 wide.
            .Columns.Add(LoadAString(114), 125, HorizontalAlignment.Left)
            .Columns.Add(LoadAString(119), 450, HorizontalAlignment.Left)

            .ListViewItemSorter = lvwColumnSorter
        End With

        lbdesc1.Text = LoadAString(559)
        lbnote.Text = LoadAString(563)
        cmdExit1.Text = LoadAString(113)

        With Me.LV_Fail

            'alignment of all items on listview also the headers
            .Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)

            .View = View.Details
            .LabelEdit = False
            .AllowColumnReorder = True
            .CheckBoxes = False
            .FullRowSelect = True
            .GridLines = True
            .Sorting = System.Windows.Forms.SortOrder.Ascending

            .AllowDrop = False

            .Columns.Add(LoadAString(114), 125, HorizontalAlignment.Left)
            .Columns.Add(LoadAString(119), 450, HorizontalAlignment.Left)

            .ListViewItemSorter = lvwColumnSorter
        End With

        lbdesc2.Text = Replace(LoadAString(551), "%username", szUserName)
        lbReasonTitle.Text = LoadAString(552)
        ' The resource text marks line breaks with the literal placeholder <CRLF>, which becomes a
        ' real carriage return and line feed.
        lbReason.Text = Replace(LoadAString(553), "<CRLF>", Chr(13) + Chr(10))

        ' The tab control's name is passed to SetFont in a one-element array.
        Dim optArray(0) As String

        optArray(0) = "TabControl1"

        'Determine Language Changes
        Select Case szLangid
            ' Both Chinese language ids get font size 9. Every other id gets size 8.
            Case "0804", "0404" '0804=Chinese simplified; 0404=Chinese Traditional 
                Call SetFont(Me, DEFAULT_FONTSIZE_9, optArray)
            Case Else
                Call SetFont(Me, DEFAULT_FONTSIZE_8, optArray)
        End Select
    End Sub
    Private Sub LV_Header()
        ' SizeChanged can fire before any columns exist, for example when Load sets ClientSize
        ' before LoadCaption runs, so resizing is skipped until then.
        If (LV_Success.Columns.Count > 0 Or LV_Fail.Columns.Count > 0) Then

            If Me.TabControl1.SelectedIndex = 0 Then
                ' The list on the selected tab sets the widths, and both lists get the same
                ' values. For a list 600 wide, column 0 is 600/4-25 = 125 and column 1 is 600/4*3
                ' = 450.
                LV_Success.Columns.Item(0).Width = CInt(LV_Success.Width / 4 - 25)
                LV_Success.Columns.Item(1).Width = CInt(LV_Success.Width / 4 * 3)

                LV_Fail.Columns.Item(0).Width = CInt(LV_Success.Width / 4 - 25)
                LV_Fail.Columns.Item(1).Width = CInt(LV_Success.Width / 4 * 3)

            ElseIf Me.TabControl1.SelectedIndex = 1 Then
                LV_Fail.Columns.Item(0).Width = CInt(LV_Fail.Width / 4 - 25)
                LV_Fail.Columns.Item(1).Width = CInt(LV_Fail.Width / 4 * 3)

                LV_Success.Columns.Item(0).Width = CInt(LV_Fail.Width / 4 - 25)
                LV_Success.Columns.Item(1).Width = CInt(LV_Fail.Width / 4 * 3)

            End If

        End If
    End Sub
    Private Sub frmSummary_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        Call LV_Header()
    End Sub
    Private Sub frmSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 524)

        Me.StartPosition = FormStartPosition.CenterScreen

        Call LoadCaption()
        Timer1.Enabled = True
    End Sub
    Private Sub FileExecute(ByVal i_filename As String)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            ' Disposing the Process object only releases the component. The program it started
            ' keeps running.
            Using proc As New Process()
                With proc
                    .StartInfo.FileName = i_filename
                    .StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    .Start()
                End With
            End Using
        Catch excp As Exception

            ' The cursor is reset here and again after the Try, so it returns to normal whether or
            ' not the start fails. A failed start is not reported.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub LV_Fail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_Fail.DoubleClick
        ' The path comes from the second column of the first selected row.
        Call FileExecute(LV_Fail.Items.Item(LV_Fail.SelectedIndices.Item(0)).SubItems(1).Text)
    End Sub
    Private Sub LV_Success_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_Success.DoubleClick
        Call FileExecute(LV_Success.Items.Item(LV_Success.SelectedIndices.Item(0)).SubItems(1).Text)
    End Sub
    Private Sub cmdExit1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit1.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer keeps moving to the failure tab on each tick until that tab is enabled, then
        ' it switches off.
        If TabPage2.Enabled = True Then
            Me.TabControl1.SelectedIndex = 1
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub frmSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form the same way as the exit button.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
                Exit Sub
            Case Else
        End Select
    End Sub
End Class
