Partial Class frmchoose
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents lvFile As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnShred As System.Windows.Forms.Button
    Friend WithEvents lvFail As System.Windows.Forms.ListView
    Friend WithEvents cmdAddFile As System.Windows.Forms.Button
    Friend WithEvents cmdAddFolder As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddFile As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuAddFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents lbHeader As System.Windows.Forms.Label
    Friend WithEvents lbdesc1 As System.Windows.Forms.Label
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents lbdesc2 As System.Windows.Forms.Label
    Friend WithEvents lbdesc4 As System.Windows.Forms.Label
    Friend WithEvents lbdesc3 As System.Windows.Forms.Label
    Friend WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpWhat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpOnline As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpCheck As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicense As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpFeature As System.Windows.Forms.MenuItem
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents mnuLicenseBuy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseEnter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseLost As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShred As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSkin As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmchoose))
        Me.lbdesc4 = New System.Windows.Forms.Label
        Me.lvFile = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnShred = New System.Windows.Forms.Button
        Me.lvFail = New System.Windows.Forms.ListView
        Me.cmdAddFile = New System.Windows.Forms.Button
        Me.cmdAddFolder = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuAddFile = New System.Windows.Forms.MenuItem
        Me.mnuAddFolder = New System.Windows.Forms.MenuItem
        Me.mnuRemove = New System.Windows.Forms.MenuItem
        Me.mnuShred = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpWhat = New System.Windows.Forms.MenuItem
        Me.mnuHelpOnline = New System.Windows.Forms.MenuItem
        Me.mnuHelpCheck = New System.Windows.Forms.MenuItem
        Me.mnuHelpFeature = New System.Windows.Forms.MenuItem
        Me.mnuHelpLanguage = New System.Windows.Forms.MenuItem
        Me.mnuHelpSkin = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.mnuLicense = New System.Windows.Forms.MenuItem
        Me.mnuLicenseBuy = New System.Windows.Forms.MenuItem
        Me.mnuLicenseEnter = New System.Windows.Forms.MenuItem
        Me.mnuLicenseLost = New System.Windows.Forms.MenuItem
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.lbHeader = New System.Windows.Forms.Label
        Me.lbdesc1 = New System.Windows.Forms.Label
        Me.lbdesc2 = New System.Windows.Forms.Label
        Me.lbdesc3 = New System.Windows.Forms.Label
        Me.chkSelectAll = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbdesc4
        '
        Me.lbdesc4.Location = New System.Drawing.Point(24, 208)
        Me.lbdesc4.Name = "lbdesc4"
        Me.lbdesc4.Size = New System.Drawing.Size(128, 16)
        Me.lbdesc4.TabIndex = 1
        Me.lbdesc4.Text = "File(s) / Folder(s)"
        '
        'lvFile
        '
        Me.lvFile.AllowDrop = True
        Me.lvFile.Location = New System.Drawing.Point(24, 232)
        Me.lvFile.Name = "lvFile"
        Me.lvFile.Size = New System.Drawing.Size(440, 184)
        Me.lvFile.TabIndex = 2
        Me.lvFile.View = System.Windows.Forms.View.List
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnShred
        '
        Me.btnShred.Location = New System.Drawing.Point(360, 432)
        Me.btnShred.Name = "btnShred"
        Me.btnShred.Size = New System.Drawing.Size(104, 24)
        Me.btnShred.TabIndex = 3
        Me.btnShred.Text = "Shred"
        '
        'lvFail
        '
        Me.lvFail.Location = New System.Drawing.Point(536, 128)
        Me.lvFail.Name = "lvFail"
        Me.lvFail.Size = New System.Drawing.Size(128, 184)
        Me.lvFail.TabIndex = 4
        Me.lvFail.View = System.Windows.Forms.View.List
        '
        'cmdAddFile
        '
        Me.cmdAddFile.Location = New System.Drawing.Point(24, 432)
        Me.cmdAddFile.Name = "cmdAddFile"
        Me.cmdAddFile.Size = New System.Drawing.Size(104, 24)
        Me.cmdAddFile.TabIndex = 5
        Me.cmdAddFile.Text = "Add File"
        '
        'cmdAddFolder
        '
        Me.cmdAddFolder.Location = New System.Drawing.Point(136, 432)
        Me.cmdAddFolder.Name = "cmdAddFolder"
        Me.cmdAddFolder.Size = New System.Drawing.Size(104, 24)
        Me.cmdAddFolder.TabIndex = 6
        Me.cmdAddFolder.Text = "Add Folder"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuHelp, Me.mnuLicense})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddFile, Me.mnuAddFolder, Me.mnuRemove, Me.mnuShred, Me.MenuItem1, Me.mnuExit})
        Me.mnuFile.Text = "&File"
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
        'mnuRemove
        '
        Me.mnuRemove.Index = 2
        Me.mnuRemove.Text = "Remove"
        '
        'mnuShred
        '
        Me.mnuShred.Index = 3
        Me.mnuShred.Text = "Shred it!"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 5
        Me.mnuExit.Text = "E&xit"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 1
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpWhat, Me.mnuHelpOnline, Me.mnuHelpCheck, Me.mnuHelpFeature, Me.mnuHelpLanguage, Me.mnuHelpSkin, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpWhat
        '
        Me.mnuHelpWhat.Index = 0
        Me.mnuHelpWhat.Text = "What is My Shredder"
        '
        'mnuHelpOnline
        '
        Me.mnuHelpOnline.Index = 1
        Me.mnuHelpOnline.Text = "Online Support Website"
        '
        'mnuHelpCheck
        '
        Me.mnuHelpCheck.Index = 2
        Me.mnuHelpCheck.Text = "Check For Updates"
        '
        'mnuHelpFeature
        '
        Me.mnuHelpFeature.Index = 3
        Me.mnuHelpFeature.Text = "Feature Comparison Chart"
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
        'mnuLicense
        '
        Me.mnuLicense.Index = 2
        Me.mnuLicense.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLicenseBuy, Me.mnuLicenseEnter, Me.mnuLicenseLost})
        Me.mnuLicense.Text = "&License"
        '
        'mnuLicenseBuy
        '
        Me.mnuLicenseBuy.Index = 0
        Me.mnuLicenseBuy.Text = "Buy License Key"
        '
        'mnuLicenseEnter
        '
        Me.mnuLicenseEnter.Index = 1
        Me.mnuLicenseEnter.Text = "Enter License Key"
        '
        'mnuLicenseLost
        '
        Me.mnuLicenseLost.Index = 2
        Me.mnuLicenseLost.Text = "Lost License Key?"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(248, 432)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(104, 24)
        Me.cmdRemove.TabIndex = 7
        Me.cmdRemove.Text = "Remove from list"
        '
        'lbHeader
        '
        Me.lbHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeader.Location = New System.Drawing.Point(24, 16)
        Me.lbHeader.Name = "lbHeader"
        Me.lbHeader.Size = New System.Drawing.Size(440, 16)
        Me.lbHeader.TabIndex = 8
        Me.lbHeader.Text = "Which files would you like to delete?"
        '
        'lbdesc1
        '
        Me.lbdesc1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdesc1.Location = New System.Drawing.Point(24, 40)
        Me.lbdesc1.Name = "lbdesc1"
        Me.lbdesc1.Size = New System.Drawing.Size(440, 33)
        Me.lbdesc1.TabIndex = 9
        Me.lbdesc1.Text = "my.shredder securely deletes file names, data and the allocated free space for th" & _
            "e files listed below."
        '
        'lbdesc2
        '
        Me.lbdesc2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdesc2.Location = New System.Drawing.Point(24, 88)
        Me.lbdesc2.Name = "lbdesc2"
        Me.lbdesc2.Size = New System.Drawing.Size(440, 64)
        Me.lbdesc2.TabIndex = 10
        Me.lbdesc2.Text = "my.shredder delete files in compliance with US Department of Defense regulation Do" & _
            "D 5220.22-M. Each file will be sanitized with randomly generated data for 4 time" & _
            "s to ensure file is not recoverable in any forms possible."
        '
        'lbdesc3
        '
        Me.lbdesc3.Location = New System.Drawing.Point(24, 160)
        Me.lbdesc3.Name = "lbdesc3"
        Me.lbdesc3.Size = New System.Drawing.Size(440, 40)
        Me.lbdesc3.TabIndex = 11
        Me.lbdesc3.Text = "Click Add File or Add Folder to select the files you want to delete, or drag and " & _
            "drop the files from the Explorer."
        '
        'chkSelectAll
        '
        Me.chkSelectAll.Location = New System.Drawing.Point(360, 528)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(88, 24)
        Me.chkSelectAll.TabIndex = 12
        Me.chkSelectAll.Text = "Select All"
        Me.chkSelectAll.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(24, 504)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(416, 8)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(232, 528)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(104, 24)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Exit"
        '
        'frmchoose
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(482, 467)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbdesc3)
        Me.Controls.Add(Me.lbdesc2)
        Me.Controls.Add(Me.lbdesc1)
        Me.Controls.Add(Me.lbHeader)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAddFolder)
        Me.Controls.Add(Me.cmdAddFile)
        Me.Controls.Add(Me.lvFail)
        Me.Controls.Add(Me.btnShred)
        Me.Controls.Add(Me.lvFile)
        Me.Controls.Add(Me.lbdesc4)
        Me.Controls.Add(Me.chkSelectAll)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmchoose"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "my.shredder - Beta Version"
        Me.ResumeLayout(False)

    End Sub

End Class
