<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIMain))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.btnSites = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BtnOpenSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnCloseSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnNewSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnDeleteSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnReaders = New System.Windows.Forms.ToolStripButton()
        Me.btnAL = New System.Windows.Forms.ToolStripButton()
        Me.btnUsers = New System.Windows.Forms.ToolStripButton()
        Me.btnSiteSettings = New System.Windows.Forms.ToolStripButton()
        Me.btnHolidays = New System.Windows.Forms.ToolStripButton()
        Me.btnReports = New System.Windows.Forms.ToolStripButton()
        Me.btnRepository = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BtnRepositoryConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnRepositoryUpload = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnRepositoryDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnRepositoryRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnScan = New System.Windows.Forms.ToolStripButton()
        Me.btnLanguage = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnHelp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BtnAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnCheckUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbSites = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblSite = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCurrentSite = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pbMain = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSites, Me.btnReaders, Me.btnAL, Me.btnUsers, Me.btnSiteSettings, Me.btnHolidays, Me.btnReports, Me.btnRepository, Me.btnScan, Me.btnLanguage, Me.btnHelp, Me.btnClose})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(958, 70)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'btnSites
        '
        Me.btnSites.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnOpenSite, Me.BtnCloseSite, Me.BtnNewSite, Me.BtnDeleteSite})
        Me.btnSites.Image = Global.BELLETIX.My.Resources.Resources.imgSites
        Me.btnSites.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSites.Name = "btnSites"
        Me.btnSites.Size = New System.Drawing.Size(62, 67)
        Me.btnSites.Text = "btnSites"
        Me.btnSites.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnOpenSite
        '
        Me.BtnOpenSite.Image = Global.BELLETIX.My.Resources.Resources.imgOK
        Me.BtnOpenSite.Name = "BtnOpenSite"
        Me.BtnOpenSite.Size = New System.Drawing.Size(144, 22)
        Me.BtnOpenSite.Text = "btnOpenSite"
        '
        'BtnCloseSite
        '
        Me.BtnCloseSite.Image = Global.BELLETIX.My.Resources.Resources.imgExit
        Me.BtnCloseSite.Name = "BtnCloseSite"
        Me.BtnCloseSite.Size = New System.Drawing.Size(144, 22)
        Me.BtnCloseSite.Text = "btnCloseSite"
        '
        'BtnNewSite
        '
        Me.BtnNewSite.Image = Global.BELLETIX.My.Resources.Resources.imgAdd
        Me.BtnNewSite.Name = "BtnNewSite"
        Me.BtnNewSite.Size = New System.Drawing.Size(144, 22)
        Me.BtnNewSite.Text = "btnNewSite"
        '
        'BtnDeleteSite
        '
        Me.BtnDeleteSite.Image = Global.BELLETIX.My.Resources.Resources.imgDelete
        Me.BtnDeleteSite.Name = "BtnDeleteSite"
        Me.BtnDeleteSite.Size = New System.Drawing.Size(144, 22)
        Me.BtnDeleteSite.Text = "btnDeleteSite"
        '
        'btnReaders
        '
        Me.btnReaders.Enabled = False
        Me.btnReaders.Image = Global.BELLETIX.My.Resources.Resources.imgReader
        Me.btnReaders.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReaders.Name = "btnReaders"
        Me.btnReaders.Size = New System.Drawing.Size(70, 67)
        Me.btnReaders.Text = "btnReaders"
        Me.btnReaders.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnAL
        '
        Me.btnAL.Enabled = False
        Me.btnAL.Image = Global.BELLETIX.My.Resources.Resources.imgAccessLevels
        Me.btnAL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAL.Name = "btnAL"
        Me.btnAL.Size = New System.Drawing.Size(52, 67)
        Me.btnAL.Text = "btnAL"
        Me.btnAL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnUsers
        '
        Me.btnUsers.Enabled = False
        Me.btnUsers.Image = Global.BELLETIX.My.Resources.Resources.imgUsers
        Me.btnUsers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.Size = New System.Drawing.Size(57, 67)
        Me.btnUsers.Text = "btnUsers"
        Me.btnUsers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnSiteSettings
        '
        Me.btnSiteSettings.Enabled = False
        Me.btnSiteSettings.Image = Global.BELLETIX.My.Resources.Resources.imgOptions
        Me.btnSiteSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSiteSettings.Name = "btnSiteSettings"
        Me.btnSiteSettings.Size = New System.Drawing.Size(90, 67)
        Me.btnSiteSettings.Text = "btnSiteSettings"
        Me.btnSiteSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnHolidays
        '
        Me.btnHolidays.Enabled = False
        Me.btnHolidays.Image = Global.BELLETIX.My.Resources.Resources.imgHoliday
        Me.btnHolidays.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHolidays.Name = "btnHolidays"
        Me.btnHolidays.Size = New System.Drawing.Size(75, 67)
        Me.btnHolidays.Text = "btnHolidays"
        Me.btnHolidays.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnReports
        '
        Me.btnReports.Enabled = False
        Me.btnReports.Image = Global.BELLETIX.My.Resources.Resources.imgReports
        Me.btnReports.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReports.Name = "btnReports"
        Me.btnReports.Size = New System.Drawing.Size(69, 67)
        Me.btnReports.Text = "btnReports"
        Me.btnReports.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnRepository
        '
        Me.btnRepository.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnRepositoryConfiguration, Me.BtnRepositoryUpload, Me.BtnRepositoryDownload, Me.BtnRepositoryRestore})
        Me.btnRepository.Image = Global.BELLETIX.My.Resources.Resources.imgRepository
        Me.btnRepository.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRepository.Name = "btnRepository"
        Me.btnRepository.Size = New System.Drawing.Size(94, 67)
        Me.btnRepository.Text = "btnRepository"
        Me.btnRepository.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnRepositoryConfiguration
        '
        Me.BtnRepositoryConfiguration.Image = Global.BELLETIX.My.Resources.Resources.imgRepositoryConfiguration
        Me.BtnRepositoryConfiguration.Name = "BtnRepositoryConfiguration"
        Me.BtnRepositoryConfiguration.Size = New System.Drawing.Size(222, 22)
        Me.BtnRepositoryConfiguration.Text = "btnRepositoryConfiguration"
        '
        'BtnRepositoryUpload
        '
        Me.BtnRepositoryUpload.Image = Global.BELLETIX.My.Resources.Resources.imgRepositoryUpload
        Me.BtnRepositoryUpload.Name = "BtnRepositoryUpload"
        Me.BtnRepositoryUpload.Size = New System.Drawing.Size(222, 22)
        Me.BtnRepositoryUpload.Text = "BtnRepositoryUpload"
        '
        'BtnRepositoryDownload
        '
        Me.BtnRepositoryDownload.Image = Global.BELLETIX.My.Resources.Resources.imgRepositoryDownload
        Me.BtnRepositoryDownload.Name = "BtnRepositoryDownload"
        Me.BtnRepositoryDownload.Size = New System.Drawing.Size(222, 22)
        Me.BtnRepositoryDownload.Text = "btnRepositoryDownload"
        '
        'BtnRepositoryRestore
        '
        Me.BtnRepositoryRestore.Image = Global.BELLETIX.My.Resources.Resources.imgRepositoryRestore
        Me.BtnRepositoryRestore.Name = "BtnRepositoryRestore"
        Me.BtnRepositoryRestore.Size = New System.Drawing.Size(222, 22)
        Me.BtnRepositoryRestore.Text = "btnRepositoryRestore"
        '
        'btnScan
        '
        Me.btnScan.Image = Global.BELLETIX.My.Resources.Resources.imgAntenna
        Me.btnScan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(54, 67)
        Me.btnScan.Text = "btnScan"
        Me.btnScan.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLanguage
        '
        Me.btnLanguage.Image = Global.BELLETIX.My.Resources.Resources.imgen
        Me.btnLanguage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLanguage.Name = "btnLanguage"
        Me.btnLanguage.Size = New System.Drawing.Size(90, 67)
        Me.btnLanguage.Text = "btnLanguage"
        Me.btnLanguage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLanguage.ToolTipText = "Language"
        '
        'btnHelp
        '
        Me.btnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnAbout, Me.BtnManual, Me.BtnCheckUpdates})
        Me.btnHelp.Image = Global.BELLETIX.My.Resources.Resources.imgHelp
        Me.btnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(63, 67)
        Me.btnHelp.Text = "btnHelp"
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnAbout
        '
        Me.BtnAbout.Image = Global.BELLETIX.My.Resources.Resources.imgAbout
        Me.BtnAbout.Name = "BtnAbout"
        Me.BtnAbout.Size = New System.Drawing.Size(168, 22)
        Me.BtnAbout.Text = "btnAbout"
        '
        'BtnManual
        '
        Me.BtnManual.Image = Global.BELLETIX.My.Resources.Resources.imgHelp
        Me.BtnManual.Name = "BtnManual"
        Me.BtnManual.Size = New System.Drawing.Size(168, 22)
        Me.BtnManual.Text = "btnManual"
        '
        'BtnCheckUpdates
        '
        Me.BtnCheckUpdates.Image = Global.BELLETIX.My.Resources.Resources.imgUpdateSoftware
        Me.BtnCheckUpdates.Name = "BtnCheckUpdates"
        Me.BtnCheckUpdates.Size = New System.Drawing.Size(168, 22)
        Me.BtnCheckUpdates.Text = "btnCheckUpdates"
        '
        'btnClose
        '
        Me.btnClose.Image = Global.BELLETIX.My.Resources.Resources.imgClose
        Me.btnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(58, 67)
        Me.btnClose.Text = "btnClose"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSites
        '
        Me.tsbSites.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbSites.Name = "tsbSites"
        Me.tsbSites.Size = New System.Drawing.Size(36, 51)
        Me.tsbSites.Text = "New"
        Me.tsbSites.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(36, 51)
        Me.OpenToolStripButton.Text = "Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(36, 51)
        Me.SaveToolStripButton.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(36, 51)
        Me.PrintToolStripButton.Text = "Print"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(36, 51)
        Me.PrintPreviewToolStripButton.Text = "Print Preview"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 54)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(36, 51)
        Me.HelpToolStripButton.Text = "Help"
        '
        'StatusStrip
        '
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSite, Me.lblCurrentSite, Me.pbMain})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 539)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(958, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'lblSite
        '
        Me.lblSite.Name = "lblSite"
        Me.lblSite.Size = New System.Drawing.Size(39, 17)
        Me.lblSite.Text = "lblSite"
        '
        'lblCurrentSite
        '
        Me.lblCurrentSite.Name = "lblCurrentSite"
        Me.lblCurrentSite.Size = New System.Drawing.Size(79, 17)
        Me.lblCurrentSite.Text = "lblCurrentSite"
        '
        'pbMain
        '
        Me.pbMain.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(200, 16)
        Me.pbMain.Step = 1
        Me.pbMain.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel.Text = "Status"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = Global.BELLETIX.My.Resources.Resources.imgSites
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(52, 52)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'MDIMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 561)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "MDIMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents PrintPreviewToolStripButton As ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents PrintToolStripButton As ToolStripButton
    Friend WithEvents tsbSites As ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As ToolStripButton
    Friend WithEvents SaveToolStripButton As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents btnReaders As ToolStripButton
    Friend WithEvents btnSiteSettings As ToolStripButton
    Friend WithEvents btnAL As ToolStripButton
    Friend WithEvents btnUsers As ToolStripButton
    Friend WithEvents lblSite As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCurrentSite As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnScan As ToolStripButton
    Private WithEvents btnLanguage As ToolStripDropDownButton
    Friend WithEvents btnReports As ToolStripButton
    Friend WithEvents pbMain As ToolStripProgressBar
    Friend WithEvents btnSites As ToolStripDropDownButton
    Friend WithEvents BtnOpenSite As ToolStripMenuItem
    Friend WithEvents BtnCloseSite As ToolStripMenuItem
    Friend WithEvents BtnNewSite As ToolStripMenuItem
    Friend WithEvents BtnDeleteSite As ToolStripMenuItem
    Friend WithEvents btnRepository As ToolStripDropDownButton
    Friend WithEvents BtnRepositoryConfiguration As ToolStripMenuItem
    Friend WithEvents BtnRepositoryUpload As ToolStripMenuItem
    Friend WithEvents BtnRepositoryDownload As ToolStripMenuItem
    Friend WithEvents BtnRepositoryRestore As ToolStripMenuItem
    Friend WithEvents btnHelp As ToolStripDropDownButton
    Friend WithEvents BtnAbout As ToolStripMenuItem
    Friend WithEvents BtnManual As ToolStripMenuItem
    Friend WithEvents btnClose As ToolStripButton
    Friend WithEvents BtnCheckUpdates As ToolStripMenuItem
    Friend WithEvents btnHolidays As ToolStripButton
End Class
