Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbpass As System.Windows.Forms.Label
    Friend WithEvents txtpass As System.Windows.Forms.TextBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbpass0 As System.Windows.Forms.Label
    Friend WithEvents lbpass1 As System.Windows.Forms.Label
    Friend WithEvents txtpass0 As System.Windows.Forms.TextBox
    Friend WithEvents txtpass1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdCancel1 As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Command1 = New System.Windows.Forms.Button
        Me.txtpass = New System.Windows.Forms.TextBox
        Me.lbpass = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel1 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lbpass1 = New System.Windows.Forms.Label
        Me.lbpass0 = New System.Windows.Forms.Label
        Me.txtpass1 = New System.Windows.Forms.TextBox
        Me.txtpass0 = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.tabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Command1)
        Me.Panel1.Controls.Add(Me.txtpass)
        Me.Panel1.Controls.Add(Me.lbpass)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(16, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(312, 176)
        Me.Panel1.TabIndex = 0
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(16, 136)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(152, 24)
        Me.Command1.TabIndex = 3
        Me.Command1.Text = "Manage Passphrase"
        '
        'txtpass
        '
        Me.txtpass.Location = New System.Drawing.Point(128, 24)
        Me.txtpass.Name = "txtpass"
        Me.txtpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass.Size = New System.Drawing.Size(160, 20)
        Me.txtpass.TabIndex = 0
        Me.txtpass.Text = ""
        '
        'lbpass
        '
        Me.lbpass.Location = New System.Drawing.Point(16, 24)
        Me.lbpass.Name = "lbpass"
        Me.lbpass.Size = New System.Drawing.Size(80, 24)
        Me.lbpass.TabIndex = 2
        Me.lbpass.Text = "Passphrase"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(120, 64)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(208, 64)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.TabPage1)
        Me.tabControl1.Location = New System.Drawing.Point(16, 8)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(312, 176)
        Me.tabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdApply)
        Me.TabPage1.Controls.Add(Me.cmdCancel1)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(304, 150)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Change Passphrase"
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(120, 120)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(80, 24)
        Me.cmdApply.TabIndex = 6
        Me.cmdApply.Text = "Apply"
        '
        'cmdCancel1
        '
        Me.cmdCancel1.Location = New System.Drawing.Point(208, 120)
        Me.cmdCancel1.Name = "cmdCancel1"
        Me.cmdCancel1.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel1.TabIndex = 7
        Me.cmdCancel1.Text = "Cancel"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbpass1)
        Me.Panel2.Controls.Add(Me.lbpass0)
        Me.Panel2.Controls.Add(Me.txtpass1)
        Me.Panel2.Controls.Add(Me.txtpass0)
        Me.Panel2.Location = New System.Drawing.Point(16, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(272, 96)
        Me.Panel2.TabIndex = 0
        '
        'lbpass1
        '
        Me.lbpass1.Location = New System.Drawing.Point(16, 48)
        Me.lbpass1.Name = "lbpass1"
        Me.lbpass1.Size = New System.Drawing.Size(88, 32)
        Me.lbpass1.TabIndex = 7
        Me.lbpass1.Text = "Confirm New Passphrase"
        '
        'lbpass0
        '
        Me.lbpass0.Location = New System.Drawing.Point(16, 16)
        Me.lbpass0.Name = "lbpass0"
        Me.lbpass0.Size = New System.Drawing.Size(88, 32)
        Me.lbpass0.TabIndex = 6
        Me.lbpass0.Text = "New Passphrase"
        '
        'txtpass1
        '
        Me.txtpass1.Location = New System.Drawing.Point(112, 48)
        Me.txtpass1.Name = "txtpass1"
        Me.txtpass1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass1.Size = New System.Drawing.Size(144, 20)
        Me.txtpass1.TabIndex = 5
        Me.txtpass1.Text = ""
        '
        'txtpass0
        '
        Me.txtpass0.Location = New System.Drawing.Point(112, 16)
        Me.txtpass0.Name = "txtpass0"
        Me.txtpass0.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass0.Size = New System.Drawing.Size(144, 20)
        Me.txtpass0.TabIndex = 4
        Me.txtpass0.Text = ""
        '
        'frmLogin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(346, 190)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MelsaNor my.encoder"
        Me.Panel1.ResumeLayout(False)
        Me.tabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
