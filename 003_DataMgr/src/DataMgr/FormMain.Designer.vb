Namespace DataMgr
Partial Public Class FormMain
	Inherits System.Windows.Forms.Form

	Private mainMenu As System.Windows.Forms.MainMenu
	Private WithEvents menuEditItm1 As System.Windows.Forms.MenuItem
	Private WithEvents toolBar1 As System.Windows.Forms.ToolBar
	Private menuFile As System.Windows.Forms.MenuItem
	Private menuHelp As System.Windows.Forms.MenuItem
	Private WithEvents menuHelpWebsite As System.Windows.Forms.MenuItem
	Private WithEvents menuPreview01 As System.Windows.Forms.MenuItem
	Private WithEvents menuFileCreate As System.Windows.Forms.MenuItem
	Private WithEvents menuFileOpen As System.Windows.Forms.MenuItem
	Private WithEvents menuFileCompact As System.Windows.Forms.MenuItem
	Private components As System.ComponentModel.IContainer
	Private WithEvents menuEditItm3 As System.Windows.Forms.MenuItem
	Private WithEvents menuFileExit As System.Windows.Forms.MenuItem
	Private imageList1 As System.Windows.Forms.ImageList
	Private WithEvents menuFileCreateZipCode As System.Windows.Forms.MenuItem
	Private WithEvents menuEditItm2 As System.Windows.Forms.MenuItem
	Private toolTip1 As System.Windows.Forms.ToolTip
	Private menuEdit As System.Windows.Forms.MenuItem
	Private WithEvents menuFileSynchronize As System.Windows.Forms.MenuItem
	Private menuPreview As System.Windows.Forms.MenuItem
	Private menuSetup As System.Windows.Forms.MenuItem
	Private toolBarButton1 As System.Windows.Forms.ToolBarButton
	Private toolBarButton2 As System.Windows.Forms.ToolBarButton
	Private toolBarButton3 As System.Windows.Forms.ToolBarButton
	Private WithEvents menuHelpReadme As System.Windows.Forms.MenuItem
	Private WithEvents menuSetupPassword As System.Windows.Forms.MenuItem
	Private WithEvents menuHelpAbout As System.Windows.Forms.MenuItem
	Private WithEvents menuHelpUpdateCheck As System.Windows.Forms.MenuItem
	Private WithEvents menuSetupEditor As System.Windows.Forms.MenuItem
	Private WithEvents menuEditPsn As System.Windows.Forms.MenuItem
	Private WithEvents menuFileClose As System.Windows.Forms.MenuItem
	Private WithEvents menuFileCreateReplica As System.Windows.Forms.MenuItem
	Private labelStatus As System.Windows.Forms.Label
	Private progressBarStatus As System.Windows.Forms.ProgressBar
	Private panelStatus As System.Windows.Forms.Panel
	Private statusBar1 As System.Windows.Forms.StatusBar
	Private WithEvents menuPreview04 As System.Windows.Forms.MenuItem
	Private WithEvents menuPreview03 As System.Windows.Forms.MenuItem
	Private WithEvents menuPreview02 As System.Windows.Forms.MenuItem
	Private menuFileLine1 As System.Windows.Forms.MenuItem
	Private menuFileLine2 As System.Windows.Forms.MenuItem
	Private menuFileLine3 As System.Windows.Forms.MenuItem
	Private menuEditLine1 As System.Windows.Forms.MenuItem
	Private menuPreviewLine1 As System.Windows.Forms.MenuItem

	'''--------------------------------------------------------------------
	''' <summary>
	'''   使用されているリソースをすべてクリーンアップします。
	''' </summary>
	'''--------------------------------------------------------------------
	Protected Overrides Sub Dispose( disposing As Boolean )
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

#Region " Windows Form デザイナで生成されたコード "

	'''--------------------------------------------------------------------
	''' <summary>
	'''   デザイナ サポートに必要なメソッドです。
	'''   このメソッドの内容は、コード エディタで編集できません。
	''' </summary>
	'''--------------------------------------------------------------------
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim _resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormMain))
		Me.mainMenu = New System.Windows.Forms.MainMenu()
		Me.menuFile = New System.Windows.Forms.MenuItem()
		Me.menuFileOpen = New System.Windows.Forms.MenuItem()
		Me.menuFileClose = New System.Windows.Forms.MenuItem()
		Me.menuFileLine1 = New System.Windows.Forms.MenuItem()
		Me.menuFileCreate = New System.Windows.Forms.MenuItem()
		Me.menuFileCompact = New System.Windows.Forms.MenuItem()
		Me.menuFileSynchronize = New System.Windows.Forms.MenuItem()
		Me.menuFileCreateReplica = New System.Windows.Forms.MenuItem()
		Me.menuFileLine2 = New System.Windows.Forms.MenuItem()
		Me.menuFileCreateZipCode = New System.Windows.Forms.MenuItem()
		Me.menuFileLine3 = New System.Windows.Forms.MenuItem()
		Me.menuFileExit = New System.Windows.Forms.MenuItem()
		Me.menuEdit = New System.Windows.Forms.MenuItem()
		Me.menuEditPsn = New System.Windows.Forms.MenuItem()
		Me.menuEditLine1 = New System.Windows.Forms.MenuItem()
		Me.menuEditItm1 = New System.Windows.Forms.MenuItem()
		Me.menuEditItm2 = New System.Windows.Forms.MenuItem()
		Me.menuEditItm3 = New System.Windows.Forms.MenuItem()
		Me.menuPreview = New System.Windows.Forms.MenuItem()
		Me.menuPreview01 = New System.Windows.Forms.MenuItem()
		Me.menuPreviewLine1 = New System.Windows.Forms.MenuItem()
		Me.menuPreview02 = New System.Windows.Forms.MenuItem()
		Me.menuPreview03 = New System.Windows.Forms.MenuItem()
		Me.menuPreview04 = New System.Windows.Forms.MenuItem()
		Me.menuSetup = New System.Windows.Forms.MenuItem()
		Me.menuSetupEditor = New System.Windows.Forms.MenuItem()
		Me.menuSetupPassword = New System.Windows.Forms.MenuItem()
		Me.menuHelp = New System.Windows.Forms.MenuItem()
		Me.menuHelpReadme = New System.Windows.Forms.MenuItem()
		Me.menuHelpUpdateCheck = New System.Windows.Forms.MenuItem()
		Me.menuHelpWebsite = New System.Windows.Forms.MenuItem()
		Me.menuHelpAbout = New System.Windows.Forms.MenuItem()
		Me.toolBar1 = New System.Windows.Forms.ToolBar()
		Me.toolBarButton1 = New System.Windows.Forms.ToolBarButton()
		Me.toolBarButton2 = New System.Windows.Forms.ToolBarButton()
		Me.toolBarButton3 = New System.Windows.Forms.ToolBarButton()
		Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.panelStatus = New System.Windows.Forms.Panel()
		Me.progressBarStatus = New System.Windows.Forms.ProgressBar()
		Me.labelStatus = New System.Windows.Forms.Label()
		Me.statusBar1 = New System.Windows.Forms.StatusBar()
		Me.panelStatus.SuspendLayout()
		Me.SuspendLayout()
		'
		'mainMenu
		'
		Me.mainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFile, Me.menuEdit, Me.menuPreview, Me.menuSetup, Me.menuHelp})
		'
		'menuFile
		'
		Me.menuFile.Index = 0
		Me.menuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFileOpen, Me.menuFileClose, Me.menuFileLine1, Me.menuFileCreate, Me.menuFileCompact, Me.menuFileSynchronize, Me.menuFileCreateReplica, Me.menuFileLine2, Me.menuFileCreateZipCode, Me.menuFileLine3, Me.menuFileExit})
		Me.menuFile.Text = "&File"
		'
		'menuFileOpen
		'
		Me.menuFileOpen.Index = 0
		Me.menuFileOpen.Text = "&Open - Login"
		'
		'menuFileClose
		'
		Me.menuFileClose.Enabled = False
		Me.menuFileClose.Index = 1
		Me.menuFileClose.Text = "&Close - Logout"
		'
		'menuFileLine1
		'
		Me.menuFileLine1.Index = 2
		Me.menuFileLine1.Text = "-"
		'
		'menuFileCreate
		'
		Me.menuFileCreate.Index = 3
		Me.menuFileCreate.Text = "Create &New Data File"
		'
		'menuFileCompact
		'
		Me.menuFileCompact.Index = 4
		Me.menuFileCompact.Text = "Co&mpact Data File"
		'
		'menuFileSynchronize
		'
		Me.menuFileSynchronize.Index = 5
		Me.menuFileSynchronize.Text = "&Synchronize Data File"
		'
		'menuFileCreateReplica
		'
		Me.menuFileCreateReplica.Index = 6
		Me.menuFileCreateReplica.Text = "Create Data File For &Replication"
		'
		'menuFileLine2
		'
		Me.menuFileLine2.Index = 7
		Me.menuFileLine2.Text = "-"
		'
		'menuFileCreateZipCode
		'
		Me.menuFileCreateZipCode.Index = 8
		Me.menuFileCreateZipCode.Text = ""
		'
		'menuFileLine3
		'
		Me.menuFileLine3.Index = 9
		Me.menuFileLine3.Text = "-"
		'
		'menuFileExit
		'
		Me.menuFileExit.Index = 10
		Me.menuFileExit.Text = "E&xit"
		'
		'menuEdit
		'
		Me.menuEdit.Index = 1
		Me.menuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuEditPsn, Me.menuEditLine1, Me.menuEditItm1, Me.menuEditItm2, Me.menuEditItm3})
		Me.menuEdit.Text = "&Edit"
		'
		'menuEditPsn
		'
		Me.menuEditPsn.Enabled = False
		Me.menuEditPsn.Index = 0
		Me.menuEditPsn.Text = "&Personal Data"
		'
		'menuEditLine1
		'
		Me.menuEditLine1.Index = 1
		Me.menuEditLine1.Text = "-"
		'
		'menuEditItm1
		'
		Me.menuEditItm1.Enabled = False
		Me.menuEditItm1.Index = 2
		Me.menuEditItm1.Text = "Item &1 Data"
		'
		'menuEditItm2
		'
		Me.menuEditItm2.Enabled = False
		Me.menuEditItm2.Index = 3
		Me.menuEditItm2.Text = "Item &2 Data"
		'
		'menuEditItm3
		'
		Me.menuEditItm3.Enabled = False
		Me.menuEditItm3.Index = 4
		Me.menuEditItm3.Text = "Item &3 Data"
		'
		'menuPreview
		'
		Me.menuPreview.Index = 2
		Me.menuPreview.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPreview01, Me.menuPreviewLine1, Me.menuPreview02, Me.menuPreview03, Me.menuPreview04})
		Me.menuPreview.Text = "&Preview"
		'
		'menuPreview01
		'
		Me.menuPreview01.Enabled = False
		Me.menuPreview01.Index = 0
		Me.menuPreview01.Text = "&Personal Data List"
		'
		'menuPreviewLine1
		'
		Me.menuPreviewLine1.Index = 1
		Me.menuPreviewLine1.Text = "-"
		'
		'menuPreview02
		'
		Me.menuPreview02.Enabled = False
		Me.menuPreview02.Index = 2
		Me.menuPreview02.Text = "List by Item &1"
		'
		'menuPreview03
		'
		Me.menuPreview03.Enabled = False
		Me.menuPreview03.Index = 3
		Me.menuPreview03.Text = "List by Item &2"
		'
		'menuPreview04
		'
		Me.menuPreview04.Enabled = False
		Me.menuPreview04.Index = 4
		Me.menuPreview04.Text = "List by Item &3"
		'
		'menuSetup
		'
		Me.menuSetup.Index = 3
		Me.menuSetup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuSetupEditor, Me.menuSetupPassword})
		Me.menuSetup.Text = "&Setup"
		'
		'menuSetupEditor
		'
		Me.menuSetupEditor.Enabled = False
		Me.menuSetupEditor.Index = 0
		Me.menuSetupEditor.Text = "&Editor"
		'
		'menuSetupPassword
		'
		Me.menuSetupPassword.Enabled = False
		Me.menuSetupPassword.Index = 1
		Me.menuSetupPassword.Text = "&Password"
		'
		'menuHelp
		'
		Me.menuHelp.Index = 4
		Me.menuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuHelpReadme, Me.menuHelpUpdateCheck, Me.menuHelpWebsite, Me.menuHelpAbout})
		Me.menuHelp.Text = "&Help"
		'
		'menuHelpReadme
		'
		Me.menuHelpReadme.Index = 0
		Me.menuHelpReadme.Text = "&Readme"
		'
		'menuHelpUpdateCheck
		'
		Me.menuHelpUpdateCheck.Index = 1
		Me.menuHelpUpdateCheck.Text = "&Check Latest Release"
		'
		'menuHelpWebsite
		'
		Me.menuHelpWebsite.Index = 2
		Me.menuHelpWebsite.Text = "Web&site"
		'
		'menuHelpAbout
		'
		Me.menuHelpAbout.Index = 3
		Me.menuHelpAbout.Text = "&About"
		'
		'toolBar1
		'
		Me.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton1, Me.toolBarButton2, Me.toolBarButton3})
		Me.toolBar1.DropDownArrows = True
		Me.toolBar1.ImageList = Me.imageList1
		Me.toolBar1.Name = "toolBar1"
		Me.toolBar1.ShowToolTips = True
		Me.toolBar1.Size = New System.Drawing.Size(892, 25)
		Me.toolBar1.TabIndex = 0
		'
		'toolBarButton1
		'
		Me.toolBarButton1.ImageIndex = 0
		Me.toolBarButton1.ToolTipText = "Open - Login"
		'
		'toolBarButton2
		'
		Me.toolBarButton2.ImageIndex = 1
		Me.toolBarButton2.ToolTipText = "Personal Data"
		Me.toolBarButton2.Visible = False
		'
		'toolBarButton3
		'
		Me.toolBarButton3.ImageIndex = 2
		Me.toolBarButton3.ToolTipText = "Help"
		'
		'imageList1
		'
		Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.imageList1.ImageStream = CType(_resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
		'
		'panelStatus
		'
		Me.panelStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.panelStatus.Controls.AddRange(New System.Windows.Forms.Control() {Me.progressBarStatus, Me.labelStatus})
		Me.panelStatus.Location = New System.Drawing.Point(0, 614)
		Me.panelStatus.Name = "panelStatus"
		Me.panelStatus.Size = New System.Drawing.Size(200, 17)
		Me.panelStatus.TabIndex = 2
		Me.panelStatus.Visible = False
		'
		'progressBarStatus
		'
		Me.progressBarStatus.Location = New System.Drawing.Point(75, 2)
		Me.progressBarStatus.Name = "progressBarStatus"
		Me.progressBarStatus.Size = New System.Drawing.Size(120, 13)
		Me.progressBarStatus.Step = 5
		Me.progressBarStatus.TabIndex = 1
		'
		'labelStatus
		'
		Me.labelStatus.Location = New System.Drawing.Point(5, 1)
		Me.labelStatus.Name = "labelStatus"
		Me.labelStatus.Size = New System.Drawing.Size(60, 16)
		Me.labelStatus.TabIndex = 0
		Me.labelStatus.Text = "Progress"
		Me.labelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'statusBar1
		'
		Me.statusBar1.Location = New System.Drawing.Point(0, 611)
		Me.statusBar1.Name = "statusBar1"
		Me.statusBar1.Size = New System.Drawing.Size(892, 22)
		Me.statusBar1.TabIndex = 1
		'
		'FormMain
		'
		Me.AutoScale = False
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(892, 633)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.panelStatus, Me.statusBar1, Me.toolBar1})
		Me.Icon = CType(_resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.Menu = Me.mainMenu
		Me.Name = "FormMain"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Data Manager"
		Me.panelStatus.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
End Namespace
