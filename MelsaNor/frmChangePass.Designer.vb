Partial Class frmChangePass
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents lbcurrent As System.Windows.Forms.Label
    Friend WithEvents lbpass0 As System.Windows.Forms.Label
    Friend WithEvents lbpass1 As System.Windows.Forms.Label
    Friend WithEvents txtcurrent As System.Windows.Forms.TextBox
    Friend WithEvents txtpass0 As System.Windows.Forms.TextBox
    Friend WithEvents txtpass1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChangePass))
        Me.lbcurrent = New System.Windows.Forms.Label
        Me.lbpass0 = New System.Windows.Forms.Label
        Me.lbpass1 = New System.Windows.Forms.Label
        Me.txtcurrent = New System.Windows.Forms.TextBox
        Me.txtpass0 = New System.Windows.Forms.TextBox
        Me.txtpass1 = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lbcurrent.Location = New System.Drawing.Point(16, 16)
        Me.lbcurrent.Name = "lbcurrent"
        Me.lbcurrent.Size = New System.Drawing.Size(120, 32)
        Me.lbcurrent.Text = "Current Passphrase"
        Me.lbpass0.Location = New System.Drawing.Point(16, 52)
        Me.lbpass0.Name = "lbpass0"
        Me.lbpass0.Size = New System.Drawing.Size(120, 32)
        Me.lbpass0.Text = "New Passphrase"
        Me.lbpass1.Location = New System.Drawing.Point(16, 88)
        Me.lbpass1.Name = "lbpass1"
        Me.lbpass1.Size = New System.Drawing.Size(120, 32)
        Me.lbpass1.Text = "Confirm New Passphrase"
        Me.txtcurrent.Location = New System.Drawing.Point(144, 16)
        Me.txtcurrent.Name = "txtcurrent"
        Me.txtcurrent.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtcurrent.Size = New System.Drawing.Size(160, 20)
        Me.txtcurrent.TabIndex = 0
        Me.txtpass0.Location = New System.Drawing.Point(144, 52)
        Me.txtpass0.Name = "txtpass0"
        Me.txtpass0.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass0.Size = New System.Drawing.Size(160, 20)
        Me.txtpass0.TabIndex = 1
        Me.txtpass1.Location = New System.Drawing.Point(144, 88)
        Me.txtpass1.Name = "txtpass1"
        Me.txtpass1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass1.Size = New System.Drawing.Size(160, 20)
        Me.txtpass1.TabIndex = 2
        Me.cmdOK.Location = New System.Drawing.Point(136, 128)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(224, 128)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(322, 166)
        Me.Controls.Add(Me.lbcurrent)
        Me.Controls.Add(Me.lbpass0)
        Me.Controls.Add(Me.lbpass1)
        Me.Controls.Add(Me.txtcurrent)
        Me.Controls.Add(Me.txtpass0)
        Me.Controls.Add(Me.txtpass1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Passphrase"
        Me.ResumeLayout(False)
    End Sub

End Class
