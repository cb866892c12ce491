Partial Class frmSummary
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabControl1 As Dotnetrix.Controls.TabControlEX
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lbnote As System.Windows.Forms.Label
    Friend WithEvents lbReasonTitle As System.Windows.Forms.Label
    Friend WithEvents lbReason As System.Windows.Forms.Label
    Friend WithEvents lbdesc1 As System.Windows.Forms.Label
    Friend WithEvents lbdesc2 As System.Windows.Forms.Label
    Friend WithEvents LV_Success As System.Windows.Forms.ListView
    Friend WithEvents LV_Fail As System.Windows.Forms.ListView
    Friend WithEvents IMG_List1 As System.Windows.Forms.ImageList
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents cmdExit1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSummary))
        Me.IMG_List1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New Dotnetrix.Controls.TabControlEX
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lbnote = New System.Windows.Forms.Label
        Me.lbdesc1 = New System.Windows.Forms.Label
        Me.LV_Success = New System.Windows.Forms.ListView
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lbReason = New System.Windows.Forms.Label
        Me.lbReasonTitle = New System.Windows.Forms.Label
        Me.LV_Fail = New System.Windows.Forms.ListView
        Me.lbdesc2 = New System.Windows.Forms.Label
        Me.cmdExit1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'IMG_List1
        '
        Me.IMG_List1.ImageSize = New System.Drawing.Size(16, 16)
        Me.IMG_List1.TransparentColor = System.Drawing.Color.Transparent
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = Dotnetrix.Controls.TabAppearanceEX.Buttons
        Me.TabControl1.AutoLoadTabPages = True
        Me.TabControl1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControl1.FlatBorderColor = System.Drawing.SystemColors.Control
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(16, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SelectedTabFontStyle = System.Drawing.FontStyle.Bold
        Me.TabControl1.Size = New System.Drawing.Size(629, 472)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabColor = System.Drawing.Color.Transparent
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.UseVisualStyles = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.lbnote)
        Me.TabPage1.Controls.Add(Me.lbdesc1)
        Me.TabPage1.Controls.Add(Me.LV_Success)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(621, 443)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Successful"
        '
        'lbnote
        '
        Me.lbnote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbnote.Location = New System.Drawing.Point(8, 397)
        Me.lbnote.Name = "lbnote"
        Me.lbnote.Size = New System.Drawing.Size(528, 32)
        Me.lbnote.TabIndex = 3
        Me.lbnote.Text = "Note: You may only open files that has been successfully decrypted."
        '
        'lbdesc1
        '
        Me.lbdesc1.Location = New System.Drawing.Point(8, 16)
        Me.lbdesc1.Name = "lbdesc1"
        Me.lbdesc1.Size = New System.Drawing.Size(504, 32)
        Me.lbdesc1.TabIndex = 2
        Me.lbdesc1.Text = "Below are the files that has successfully encrypt or decrypt during the last oper" & _
        "ation."
        '
        'LV_Success
        '
        Me.LV_Success.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LV_Success.Location = New System.Drawing.Point(8, 48)
        Me.LV_Success.Name = "LV_Success"
        Me.LV_Success.Size = New System.Drawing.Size(605, 341)
        Me.LV_Success.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.lbReason)
        Me.TabPage2.Controls.Add(Me.lbReasonTitle)
        Me.TabPage2.Controls.Add(Me.LV_Fail)
        Me.TabPage2.Controls.Add(Me.lbdesc2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(621, 443)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Failure"
        '
        'lbReason
        '
        Me.lbReason.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbReason.Location = New System.Drawing.Point(8, 349)
        Me.lbReason.Name = "lbReason"
        Me.lbReason.Size = New System.Drawing.Size(584, 88)
        Me.lbReason.TabIndex = 6
        Me.lbReason.Text = "Failure to encrypt or decrypt files may be due to several reasons. Firstly, the encrypt " & _
        "or decrypt operation will fail when the file is currently in-use. In this context" & _
        ", in-user may refer to some program opens the file and lock the file from other " & _
        "program to access or altered the content of the file. Secondly, the encrypt o" & _
        "r decrypt may fail when the file is a read-only file. This scenario may happens " & _
        "when user try to encrypt or decrypt files in the CD ROM or network drive. Thirdly, the decry" & _
        "pt operation will fail when user try to decrypt file that has been encrypted usi" & _
        "ng different passphrase.  "
        '
        'lbReasonTitle
        '
        Me.lbReasonTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbReasonTitle.Location = New System.Drawing.Point(8, 325)
        Me.lbReasonTitle.Name = "lbReasonTitle"
        Me.lbReasonTitle.Size = New System.Drawing.Size(240, 16)
        Me.lbReasonTitle.TabIndex = 5
        Me.lbReasonTitle.Text = "Reasons for failure:"
        '
        'LV_Fail
        '
        Me.LV_Fail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LV_Fail.Location = New System.Drawing.Point(8, 48)
        Me.LV_Fail.Name = "LV_Fail"
        Me.LV_Fail.Size = New System.Drawing.Size(605, 269)
        Me.LV_Fail.TabIndex = 4
        '
        'lbdesc2
        '
        Me.lbdesc2.Location = New System.Drawing.Point(8, 16)
        Me.lbdesc2.Name = "lbdesc2"
        Me.lbdesc2.Size = New System.Drawing.Size(504, 32)
        Me.lbdesc2.TabIndex = 3
        Me.lbdesc2.Text = "Below are the files that has failed to be encrypt or decrypt during the last oper" & _
        "ation."
        '
        'cmdExit1
        '
        Me.cmdExit1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit1.Location = New System.Drawing.Point(541, 496)
        Me.cmdExit1.Name = "cmdExit1"
        Me.cmdExit1.Size = New System.Drawing.Size(104, 22)
        Me.cmdExit1.TabIndex = 4
        Me.cmdExit1.Text = "Close"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'frmSummary
        '
        Me.AcceptButton = Me.cmdExit1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdExit1
        Me.ClientSize = New System.Drawing.Size(661, 524)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdExit1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(669, 552)
        Me.Name = "frmSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Result"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
