Namespace DataMgr
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileLine1 = New System.Windows.Forms.ToolStripSeparator
        Me.menuFileCreate = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileCompact = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileSynchronize = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileCreateReplica = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileLine2 = New System.Windows.Forms.ToolStripSeparator
        Me.menuFileCreateZipCode = New System.Windows.Forms.ToolStripMenuItem
        Me.menuFileLine3 = New System.Windows.Forms.ToolStripSeparator
        Me.menuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.menuEditPsn = New System.Windows.Forms.ToolStripMenuItem
        Me.menuEditLine1 = New System.Windows.Forms.ToolStripSeparator
        Me.menuEditItm1 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuEditItm2 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuEditItm3 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview01 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreviewLine1 = New System.Windows.Forms.ToolStripSeparator
        Me.menuPreview02 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview03 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview04 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSetupEditor = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSetupPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpReadme = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpUpdateCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpWebsite = New System.Windows.Forms.ToolStripMenuItem
        Me.menuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolStripButtonOpen = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonPsn = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonHelp = New System.Windows.Forms.ToolStripButton
        Me.statusStrip1 = New System.Windows.Forms.StatusStrip
        Me.toolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.toolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.menuStrip1.SuspendLayout()
        Me.toolStrip1.SuspendLayout()
        Me.statusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuStrip1
        '
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuEdit, Me.menuPreview, Me.menuSetup, Me.menuHelp})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(892, 24)
        Me.menuStrip1.TabIndex = 0
        Me.menuStrip1.Text = "menuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFileOpen, Me.menuFileClose, Me.menuFileLine1, Me.menuFileCreate, Me.menuFileCompact, Me.menuFileSynchronize, Me.menuFileCreateReplica, Me.menuFileLine2, Me.menuFileCreateZipCode, Me.menuFileLine3, Me.menuFileExit})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(211, 20)
        Me.menuFile.Text = "&File"
        '
        'menuFileOpen
        '
        Me.menuFileOpen.Name = "menuFileOpen"
        Me.menuFileOpen.Size = New System.Drawing.Size(555, 22)
        Me.menuFileOpen.Text = "&Open - Login"
        '
        'menuFileClose
        '
        Me.menuFileClose.Name = "menuFileClose"
        Me.menuFileClose.Size = New System.Drawing.Size(555, 22)
        Me.menuFileClose.Text = "&Close - Logout"
        '
        'menuFileLine1
        '
        Me.menuFileLine1.Name = "menuFileLine1"
        Me.menuFileLine1.Size = New System.Drawing.Size(552, 6)
        '
        'menuFileCreate
        '
        Me.menuFileCreate.Name = "menuFileCreate"
        Me.menuFileCreate.Size = New System.Drawing.Size(555, 22)
        Me.menuFileCreate.Text = "Create &New Data File"
        '
        'menuFileCompact
        '
        Me.menuFileCompact.Name = "menuFileCompact"
        Me.menuFileCompact.Size = New System.Drawing.Size(555, 22)
        Me.menuFileCompact.Text = "Co&mpact Data File"
        '
        'menuFileSynchronize
        '
        Me.menuFileSynchronize.Name = "menuFileSynchronize"
        Me.menuFileSynchronize.Size = New System.Drawing.Size(555, 22)
        Me.menuFileSynchronize.Text = "&Synchronize Data File"
        '
        'menuFileCreateReplica
        '
        Me.menuFileCreateReplica.Name = "menuFileCreateReplica"
        Me.menuFileCreateReplica.Size = New System.Drawing.Size(555, 22)
        Me.menuFileCreateReplica.Text = "Create Data File For &Replication"
        '
        'menuFileLine2
        '
        Me.menuFileLine2.Name = "menuFileLine2"
        Me.menuFileLine2.Size = New System.Drawing.Size(552, 6)
        '
        'menuFileCreateZipCode
        '
        Me.menuFileCreateZipCode.Name = "menuFileCreateZipCode"
        Me.menuFileCreateZipCode.Size = New System.Drawing.Size(555, 22)
        Me.menuFileCreateZipCode.Text = ""
        '
        'menuFileLine3
        '
        Me.menuFileLine3.Name = "menuFileLine3"
        Me.menuFileLine3.Size = New System.Drawing.Size(552, 6)
        '
        'menuFileExit
        '
        Me.menuFileExit.Name = "menuFileExit"
        Me.menuFileExit.Size = New System.Drawing.Size(555, 22)
        Me.menuFileExit.Text = "E&xit"
        '
        'menuEdit
        '
        Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuEditPsn, Me.menuEditLine1, Me.menuEditItm1, Me.menuEditItm2, Me.menuEditItm3})
        Me.menuEdit.Name = "menuEdit"
        Me.menuEdit.Size = New System.Drawing.Size(202, 20)
        Me.menuEdit.Text = "&Edit"
        '
        'menuEditPsn
        '
        Me.menuEditPsn.Name = "menuEditPsn"
        Me.menuEditPsn.Size = New System.Drawing.Size(335, 22)
        Me.menuEditPsn.Text = "&Personal Data"
        '
        'menuEditLine1
        '
        Me.menuEditLine1.Name = "menuEditLine1"
        Me.menuEditLine1.Size = New System.Drawing.Size(332, 6)
        '
        'menuEditItm1
        '
        Me.menuEditItm1.Name = "menuEditItm1"
        Me.menuEditItm1.Size = New System.Drawing.Size(335, 22)
        Me.menuEditItm1.Text = "Item &1 Data"
        '
        'menuEditItm2
        '
        Me.menuEditItm2.Name = "menuEditItm2"
        Me.menuEditItm2.Size = New System.Drawing.Size(335, 22)
        Me.menuEditItm2.Text = "Item &2 Data"
        '
        'menuEditItm3
        '
        Me.menuEditItm3.Name = "menuEditItm3"
        Me.menuEditItm3.Size = New System.Drawing.Size(335, 22)
        Me.menuEditItm3.Text = "Item &3 Data"
        '
        'menuPreview
        '
        Me.menuPreview.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPreview01, Me.menuPreviewLine1, Me.menuPreview02, Me.menuPreview03, Me.menuPreview04})
        Me.menuPreview.Name = "menuPreview"
        Me.menuPreview.Size = New System.Drawing.Size(242, 20)
        Me.menuPreview.Text = "&Preview"
        '
        'menuPreview01
        '
        Me.menuPreview01.Name = "menuPreview01"
        Me.menuPreview01.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview01.Text = "&Personal Data List"
        '
        'menuPreviewLine1
        '
        Me.menuPreviewLine1.Name = "menuPreviewLine1"
        Me.menuPreviewLine1.Size = New System.Drawing.Size(379, 6)
        '
        'menuPreview02
        '
        Me.menuPreview02.Name = "menuPreview02"
        Me.menuPreview02.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview02.Text = "List by Item &1"
        '
        'menuPreview03
        '
        Me.menuPreview03.Name = "menuPreview03"
        Me.menuPreview03.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview03.Text = "List by Item &2"
        '
        'menuPreview04
        '
        Me.menuPreview04.Name = "menuPreview04"
        Me.menuPreview04.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview04.Text = "List by Item &3"
        '
        'menuSetup
        '
        Me.menuSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSetupEditor, Me.menuSetupPassword})
        Me.menuSetup.Name = "menuSetup"
        Me.menuSetup.Size = New System.Drawing.Size(211, 20)
        Me.menuSetup.Text = "&Setup"
        '
        'menuSetupEditor
        '
        Me.menuSetupEditor.Name = "menuSetupEditor"
        Me.menuSetupEditor.Size = New System.Drawing.Size(307, 22)
        Me.menuSetupEditor.Text = "&Editor"
        '
        'menuSetupPassword
        '
        Me.menuSetupPassword.Name = "menuSetupPassword"
        Me.menuSetupPassword.Size = New System.Drawing.Size(307, 22)
        Me.menuSetupPassword.Text = "&Password"
        '
        'menuHelp
        '
        Me.menuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuHelpReadme, Me.menuHelpUpdateCheck, Me.menuHelpWebsite, Me.menuHelpAbout})
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(211, 20)
        Me.menuHelp.Text = "&Help"
        '
        'menuHelpReadme
        '
        Me.menuHelpReadme.Name = "menuHelpReadme"
        Me.menuHelpReadme.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpReadme.Text = "&Readme"
        '
        'menuHelpUpdateCheck
        '
        Me.menuHelpUpdateCheck.Name = "menuHelpUpdateCheck"
        Me.menuHelpUpdateCheck.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpUpdateCheck.Text = "&Check Latest Release"
        '
        'menuHelpWebsite
        '
        Me.menuHelpWebsite.Name = "menuHelpWebsite"
        Me.menuHelpWebsite.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpWebsite.Text = "Vendor&soft"
        '
        'menuHelpAbout
        '
        Me.menuHelpAbout.Name = "menuHelpAbout"
        Me.menuHelpAbout.Size = New System.Drawing.Size(432, 22)
        Me.menuHelpAbout.Text = "&About"
        '
        'toolStrip1
        '
        Me.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripButtonOpen, Me.toolStripButtonPsn, Me.toolStripButtonHelp})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStrip1.Size = New System.Drawing.Size(892, 25)
        Me.toolStrip1.TabIndex = 1
        Me.toolStrip1.Text = "toolStrip1"
        '
        'toolStripButtonOpen
        '
        Me.toolStripButtonOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonOpen.Image = CType(resources.GetObject("toolStripButtonOpen.Image"), System.Drawing.Image)
        Me.toolStripButtonOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonOpen.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.toolStripButtonOpen.Name = "toolStripButtonOpen"
        Me.toolStripButtonOpen.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonOpen.ToolTipText = "Open - Login"
        '
        'toolStripButtonPsn
        '
        Me.toolStripButtonPsn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonPsn.Image = CType(resources.GetObject("toolStripButtonPsn.Image"), System.Drawing.Image)
        Me.toolStripButtonPsn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonPsn.Name = "toolStripButtonPsn"
        Me.toolStripButtonPsn.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonPsn.ToolTipText = "Personal Data"
        Me.toolStripButtonPsn.Visible = False
        '
        'toolStripButtonHelp
        '
        Me.toolStripButtonHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonHelp.Image = CType(resources.GetObject("toolStripButtonHelp.Image"), System.Drawing.Image)
        Me.toolStripButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonHelp.Name = "toolStripButtonHelp"
        Me.toolStripButtonHelp.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonHelp.ToolTipText = "Help"
        '
        'statusStrip1
        '
        Me.statusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripStatusLabel1, Me.toolStripProgressBar1})
        Me.statusStrip1.Location = New System.Drawing.Point(0, 632)
        Me.statusStrip1.Name = "statusStrip1"
        Me.statusStrip1.Size = New System.Drawing.Size(892, 22)
        Me.statusStrip1.TabIndex = 2
        Me.statusStrip1.Text = "statusStrip1"
        '
        'toolStripStatusLabel1
        '
        Me.toolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.toolStripStatusLabel1.Name = "toolStripStatusLabel1"
        Me.toolStripStatusLabel1.Size = New System.Drawing.Size(200, 17)
        Me.toolStripStatusLabel1.Text = "Progress"
        '
        'toolStripProgressBar1
        '
        Me.toolStripProgressBar1.Margin = New System.Windows.Forms.Padding(5, 3, 1, 3)
        Me.toolStripProgressBar1.Name = "toolStripProgressBar1"
        Me.toolStripProgressBar1.Size = New System.Drawing.Size(120, 16)
        '
        'FormMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(892, 654)
        Me.Controls.Add(Me.statusStrip1)
        Me.Controls.Add(Me.toolStrip1)
        Me.Controls.Add(Me.menuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.menuStrip1
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Manager"
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.statusStrip1.ResumeLayout(False)
        Me.statusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents menuFileExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpReadme As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpWebsite As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileClose As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileCreate As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileCompact As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileSynchronize As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileCreateReplica As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuFileCreateZipCode As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuEditPsn As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuEditItm1 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuEditItm2 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuEditItm3 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuPreview01 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuPreview02 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuPreview03 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuPreview04 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuSetupEditor As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuSetupPassword As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuHelpUpdateCheck As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripButtonOpen As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripButtonPsn As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripButtonHelp As System.Windows.Forms.ToolStripButton

    ' My Definition
    Private menuStrip1 As System.Windows.Forms.MenuStrip
    Private menuFile As System.Windows.Forms.ToolStripMenuItem
    Private menuFileLine1 As System.Windows.Forms.ToolStripSeparator
    Private menuFileLine2 As System.Windows.Forms.ToolStripSeparator
    Private menuFileLine3 As System.Windows.Forms.ToolStripSeparator
    Private menuEdit As System.Windows.Forms.ToolStripMenuItem
    Private menuEditLine1 As System.Windows.Forms.ToolStripSeparator
    Private menuPreview As System.Windows.Forms.ToolStripMenuItem
    Private menuPreviewLine1 As System.Windows.Forms.ToolStripSeparator
    Private menuSetup As System.Windows.Forms.ToolStripMenuItem
    Private menuHelp As System.Windows.Forms.ToolStripMenuItem
    Private toolStrip1 As System.Windows.Forms.ToolStrip
    Private statusStrip1 As System.Windows.Forms.StatusStrip
    Private toolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Private toolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
End Class
End Namespace
