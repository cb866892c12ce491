Partial Class frmSignIn
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents lbkey As System.Windows.Forms.Label
    Friend WithEvents txtkey As System.Windows.Forms.TextBox
    Friend WithEvents lbdevice As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSignIn))
        Me.lbkey = New System.Windows.Forms.Label
        Me.txtkey = New System.Windows.Forms.TextBox
        Me.lbdevice = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lbkey.Location = New System.Drawing.Point(16, 16)
        Me.lbkey.Name = "lbkey"
        Me.lbkey.Size = New System.Drawing.Size(96, 24)
        Me.lbkey.Text = "License Key"
        Me.txtkey.Location = New System.Drawing.Point(120, 16)
        Me.txtkey.Name = "txtkey"
        Me.txtkey.Size = New System.Drawing.Size(240, 20)
        Me.txtkey.TabIndex = 0
        Me.lbdevice.Location = New System.Drawing.Point(16, 48)
        Me.lbdevice.Name = "lbdevice"
        Me.lbdevice.Size = New System.Drawing.Size(344, 24)
        Me.cmdOK.Location = New System.Drawing.Point(192, 80)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(280, 80)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 118)
        Me.Controls.Add(Me.lbkey)
        Me.Controls.Add(Me.txtkey)
        Me.Controls.Add(Me.lbdevice)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSignIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter License Key"
        Me.ResumeLayout(False)
    End Sub

End Class
