<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSharePass
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblShareDesc As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblQues As System.Windows.Forms.Label
    Friend WithEvents txtpass As System.Windows.Forms.TextBox
    Friend WithEvents txtdesc As System.Windows.Forms.TextBox
    Friend WithEvents lbpass As System.Windows.Forms.Label
    Friend WithEvents lbdesc As System.Windows.Forms.Label
    Friend WithEvents txtid As System.Windows.Forms.TextBox
    Friend WithEvents txtdefault As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSharePass))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.lblQues = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtpass = New System.Windows.Forms.TextBox
        Me.txtdesc = New System.Windows.Forms.TextBox
        Me.lbpass = New System.Windows.Forms.Label
        Me.lbdesc = New System.Windows.Forms.Label
        Me.txtid = New System.Windows.Forms.TextBox
        Me.txtdefault = New System.Windows.Forms.TextBox
        Me.lblShareDesc = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdClear = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Controls.Add(Me.lblQues)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.lblShareDesc)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 408)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(16, 224)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(480, 168)
        Me.ListView1.TabIndex = 23
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Description of Share PassPhrase"
        Me.ColumnHeader1.Width = 303
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Share PassPhrase"
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Default"
        Me.ColumnHeader4.Width = 0
        '
        'lblQues
        '
        Me.lblQues.Location = New System.Drawing.Point(24, 24)
        Me.lblQues.Name = "lblQues"
        Me.lblQues.Size = New System.Drawing.Size(344, 24)
        Me.lblQues.TabIndex = 17
        Me.lblQues.Text = "What is the meaning of ""Shared PassPhrase"" in my.encoder?"
        Me.lblQues.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtpass)
        Me.GroupBox3.Controls.Add(Me.txtdesc)
        Me.GroupBox3.Controls.Add(Me.lbpass)
        Me.GroupBox3.Controls.Add(Me.lbdesc)
        Me.GroupBox3.Controls.Add(Me.txtid)
        Me.GroupBox3.Controls.Add(Me.txtdefault)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 136)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(480, 80)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        '
        'txtpass
        '
        Me.txtpass.Location = New System.Drawing.Point(216, 48)
        Me.txtpass.MaxLength = 16
        Me.txtpass.Name = "txtpass"
        Me.txtpass.Size = New System.Drawing.Size(112, 20)
        Me.txtpass.TabIndex = 16
        Me.txtpass.Text = ""
        '
        'txtdesc
        '
        Me.txtdesc.Location = New System.Drawing.Point(216, 24)
        Me.txtdesc.MaxLength = 60
        Me.txtdesc.Name = "txtdesc"
        Me.txtdesc.Size = New System.Drawing.Size(168, 20)
        Me.txtdesc.TabIndex = 15
        Me.txtdesc.Text = ""
        '
        'lbpass
        '
        Me.lbpass.Location = New System.Drawing.Point(16, 48)
        Me.lbpass.Name = "lbpass"
        Me.lbpass.Size = New System.Drawing.Size(112, 16)
        Me.lbpass.TabIndex = 19
        Me.lbpass.Text = "Share PassPhrase"
        Me.lbpass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbdesc
        '
        Me.lbdesc.Location = New System.Drawing.Point(16, 24)
        Me.lbdesc.Name = "lbdesc"
        Me.lbdesc.Size = New System.Drawing.Size(208, 16)
        Me.lbdesc.TabIndex = 18
        Me.lbdesc.Text = "Description of Share PassPhrase"
        Me.lbdesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtid
        '
        Me.txtid.Location = New System.Drawing.Point(400, 24)
        Me.txtid.Name = "txtid"
        Me.txtid.Size = New System.Drawing.Size(64, 20)
        Me.txtid.TabIndex = 20
        Me.txtid.Text = ""
        Me.txtid.Visible = False
        '
        'txtdefault
        '
        Me.txtdefault.Location = New System.Drawing.Point(400, 48)
        Me.txtdefault.Name = "txtdefault"
        Me.txtdefault.Size = New System.Drawing.Size(24, 20)
        Me.txtdefault.TabIndex = 21
        Me.txtdefault.Text = ""
        Me.txtdefault.Visible = False
        '
        'lblShareDesc
        '
        Me.lblShareDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShareDesc.Location = New System.Drawing.Point(32, 56)
        Me.lblShareDesc.Name = "lblShareDesc"
        Me.lblShareDesc.Size = New System.Drawing.Size(456, 80)
        Me.lblShareDesc.TabIndex = 15
        Me.lblShareDesc.Text = "The Shared Passphrase feature means that you can send an encrypted file (includin" & _
            "g pictures/videos) to another person. If the other person has my.encoder softwa" & _
            "re, he can open your encrypted file provided he has your passphrase. When shari" & _
            "ng confidential data, you can encrypt using a special passphrase which is ""shar" & _
            "ed"" and is not your usual passphrase. You can then send this Shared Passphrase t" & _
            "hrough a separate email or sms."
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(16, 424)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(88, 24)
        Me.cmdAdd.TabIndex = 10
        Me.cmdAdd.Text = "Add"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(304, 424)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(88, 24)
        Me.cmdClear.TabIndex = 9
        Me.cmdClear.Text = "Clear"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(208, 424)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(88, 24)
        Me.cmdDelete.TabIndex = 11
        Me.cmdDelete.Text = "Delete"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(112, 424)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(88, 24)
        Me.cmdUpdate.TabIndex = 12
        Me.cmdUpdate.Text = "Update"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(440, 424)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(88, 24)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Close"
        '
        'frmSharePass
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(546, 470)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSharePass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Share Passphrase"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
