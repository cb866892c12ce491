Partial Class frmDropZone
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpWhat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpOnline As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpCheck As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpFeature As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseBuy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseEnter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseLost As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangePass As System.Windows.Forms.MenuItem
    Friend WithEvents lvwEncDec As System.Windows.Forms.ListView
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnOperation As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAddFile As System.Windows.Forms.Button
    Friend WithEvents btnAddFolder As System.Windows.Forms.Button
    Friend WithEvents mnuHelpSkin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSharePassMgr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLogin As System.Windows.Forms.MenuItem
    Friend WithEvents btnShare As System.Windows.Forms.Button
    Friend WithEvents mnuSharePass As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuBackSharePass As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuPro As System.Windows.Forms.MenuItem
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents cboFile As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDropZone))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuAddFile = New System.Windows.Forms.MenuItem
        Me.mnuAddFolder = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuPro = New System.Windows.Forms.MenuItem
        Me.mnuRemove = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuChangePass = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuSharePassMgr = New System.Windows.Forms.MenuItem
        Me.mnuBackSharePass = New System.Windows.Forms.MenuItem
        Me.mnuLogin = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuHelpWhat = New System.Windows.Forms.MenuItem
        Me.mnuHelpOnline = New System.Windows.Forms.MenuItem
        Me.mnuHelpCheck = New System.Windows.Forms.MenuItem
        Me.mnuHelpFeature = New System.Windows.Forms.MenuItem
        Me.mnuHelpLanguage = New System.Windows.Forms.MenuItem
        Me.mnuHelpSkin = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuLicenseBuy = New System.Windows.Forms.MenuItem
        Me.mnuLicenseEnter = New System.Windows.Forms.MenuItem
        Me.mnuLicenseLost = New System.Windows.Forms.MenuItem
        Me.lblDesc = New System.Windows.Forms.Label
        Me.lvwEncDec = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.btnOperation = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAddFile = New System.Windows.Forms.Button
        Me.btnAddFolder = New System.Windows.Forms.Button
        Me.btnShare = New System.Windows.Forms.Button
        Me.mnuSharePass = New System.Windows.Forms.ContextMenu
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblFile = New System.Windows.Forms.Label
        Me.cboFile = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddFile, Me.mnuAddFolder, Me.MenuItem7, Me.mnuPro, Me.mnuRemove, Me.MenuItem9, Me.mnuExit})
        Me.MenuItem1.Text = "&File"
        '
        'mnuAddFile
        '
        Me.mnuAddFile.Index = 0
        Me.mnuAddFile.Text = "Add File"
        '
        'mnuAddFolder
        '
        Me.mnuAddFolder.Index = 1
        Me.mnuAddFolder.Text = "Add Folder"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "-"
        '
        'mnuPro
        '
        Me.mnuPro.Index = 3
        Me.mnuPro.Text = "Properties"
        '
        'mnuRemove
        '
        Me.mnuRemove.Index = 4
        Me.mnuRemove.Text = "Remove from list"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 5
        Me.MenuItem9.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "Exit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangePass, Me.MenuItem5, Me.mnuSharePassMgr, Me.mnuBackSharePass})
        Me.MenuItem2.Text = "P&assphase"
        '
        'mnuChangePass
        '
        Me.mnuChangePass.Index = 0
        Me.mnuChangePass.Text = "Change Passphase"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'mnuSharePassMgr
        '
        Me.mnuSharePassMgr.Index = 2
        Me.mnuSharePassMgr.Text = "Share Passphase Manager"
        '
        'mnuBackSharePass
        '
        Me.mnuBackSharePass.Index = 3
        Me.mnuBackSharePass.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLogin})
        Me.mnuBackSharePass.Text = "Share Passphase"
        Me.mnuBackSharePass.Visible = False
        '
        'mnuLogin
        '
        Me.mnuLogin.Checked = True
        Me.mnuLogin.Index = 0
        Me.mnuLogin.Text = "Login Passphase"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpWhat, Me.mnuHelpOnline, Me.mnuHelpCheck, Me.mnuHelpFeature, Me.mnuHelpLanguage, Me.mnuHelpSkin, Me.mnuHelpAbout})
        Me.MenuItem3.Text = "&Help"
        '
        'mnuHelpWhat
        '
        Me.mnuHelpWhat.Index = 0
        Me.mnuHelpWhat.Text = "&What is My Encoder?"
        '
        'mnuHelpOnline
        '
        Me.mnuHelpOnline.Index = 1
        Me.mnuHelpOnline.Text = "&Online Support Website"
        '
        'mnuHelpCheck
        '
        Me.mnuHelpCheck.Index = 2
        Me.mnuHelpCheck.Text = "&Check Updates"
        '
        'mnuHelpFeature
        '
        Me.mnuHelpFeature.Index = 3
        Me.mnuHelpFeature.Text = "&Feature Comparison Chart"
        '
        'mnuHelpLanguage
        '
        Me.mnuHelpLanguage.Index = 4
        Me.mnuHelpLanguage.Text = "Language"
        '
        'mnuHelpSkin
        '
        Me.mnuHelpSkin.Index = 5
        Me.mnuHelpSkin.Text = "Program Skin"
        Me.mnuHelpSkin.Visible = False
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 6
        Me.mnuHelpAbout.Text = "About"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLicenseBuy, Me.mnuLicenseEnter, Me.mnuLicenseLost})
        Me.MenuItem4.Text = "&License"
        '
        'mnuLicenseBuy
        '
        Me.mnuLicenseBuy.Index = 0
        Me.mnuLicenseBuy.Text = "&Buy License Key"
        '
        'mnuLicenseEnter
        '
        Me.mnuLicenseEnter.Index = 1
        Me.mnuLicenseEnter.Text = "&Enter License Key"
        '
        'mnuLicenseLost
        '
        Me.mnuLicenseLost.Index = 2
        Me.mnuLicenseLost.Text = "&Lost License Key?"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(24, 16)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(600, 24)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "Just drag the file or folder onto the box below to encrypt or decrypt it."
        '
        'lvwEncDec
        '
        Me.lvwEncDec.AllowDrop = True
        Me.lvwEncDec.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwEncDec.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvwEncDec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwEncDec.FullRowSelect = True
        Me.lvwEncDec.GridLines = True
        Me.lvwEncDec.Location = New System.Drawing.Point(24, 40)
        Me.lvwEncDec.Name = "lvwEncDec"
        Me.lvwEncDec.Size = New System.Drawing.Size(603, 228)
        Me.lvwEncDec.SmallImageList = Me.ImageList1
        Me.lvwEncDec.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwEncDec.TabIndex = 1
        Me.lvwEncDec.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 275
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Size"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Type"
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Date Modified "
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "sort_filename"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "sort_size"
        Me.ColumnHeader6.Width = 0
        '
        'btnOperation
        '
        Me.btnOperation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOperation.Location = New System.Drawing.Point(527, 315)
        Me.btnOperation.Name = "btnOperation"
        Me.btnOperation.Size = New System.Drawing.Size(100, 22)
        Me.btnOperation.TabIndex = 2
        Me.btnOperation.Text = "Start"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(248, 315)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(140, 22)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Remove from list"
        '
        'btnAddFile
        '
        Me.btnAddFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddFile.Location = New System.Drawing.Point(24, 315)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(100, 22)
        Me.btnAddFile.TabIndex = 4
        Me.btnAddFile.Text = "Add File"
        '
        'btnAddFolder
        '
        Me.btnAddFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddFolder.Location = New System.Drawing.Point(136, 315)
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(100, 22)
        Me.btnAddFolder.TabIndex = 5
        Me.btnAddFolder.Text = "Add Folder"
        '
        'btnShare
        '
        Me.btnShare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShare.Image = CType(resources.GetObject("btnShare.Image"), System.Drawing.Image)
        Me.btnShare.Location = New System.Drawing.Point(511, 315)
        Me.btnShare.Name = "btnShare"
        Me.btnShare.Size = New System.Drawing.Size(16, 22)
        Me.btnShare.TabIndex = 6
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 304)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(604, 7)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'lblFile
        '
        Me.lblFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFile.Location = New System.Drawing.Point(24, 280)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(88, 22)
        Me.lblFile.TabIndex = 8
        Me.lblFile.Text = "File Filter :"
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboFile
        '
        Me.cboFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFile.Items.AddRange(New Object() {"Show all file types", "Show non-encrypted file type", "Show encrypted file type only"})
        Me.cboFile.Location = New System.Drawing.Point(128, 280)
        Me.cboFile.Name = "cboFile"
        Me.cboFile.Size = New System.Drawing.Size(200, 21)
        Me.cboFile.TabIndex = 9
        '
        'frmDropZone
        '
        Me.AcceptButton = Me.btnOperation
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(652, 384)
        Me.Controls.Add(Me.cboFile)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnShare)
        Me.Controls.Add(Me.btnAddFolder)
        Me.Controls.Add(Me.btnAddFile)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnOperation)
        Me.Controls.Add(Me.lvwEncDec)
        Me.Controls.Add(Me.lblDesc)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(660, 432)
        Me.Name = "frmDropZone"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MelsaNor my.encoder"
        Me.ResumeLayout(False)

    End Sub
End Class
