namespace DataMgr {
  partial class FormMain {
    private System.ComponentModel.IContainer components = null;

    protected override void Dispose( bool disposing ) {
      if( disposing && ( components != null ) ) {
        components.Dispose();
      }
      base.Dispose( disposing );
    }

    #region Windows フォーム デザイナで生成されたコード

    private void InitializeComponent() {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager( typeof( FormMain ) );
      this.menuStrip1 = new System.Windows.Forms.MenuStrip();
      this.menuFile = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileOpen = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileClose = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileLine1 = new System.Windows.Forms.ToolStripSeparator();
      this.menuFileCreate = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileCompact = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileSynchronize = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileCreateReplica = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileLine2 = new System.Windows.Forms.ToolStripSeparator();
      this.menuFileCreateZipCode = new System.Windows.Forms.ToolStripMenuItem();
      this.menuFileLine3 = new System.Windows.Forms.ToolStripSeparator();
      this.menuFileExit = new System.Windows.Forms.ToolStripMenuItem();
      this.menuEdit = new System.Windows.Forms.ToolStripMenuItem();
      this.menuEditPsn = new System.Windows.Forms.ToolStripMenuItem();
      this.menuEditLine1 = new System.Windows.Forms.ToolStripSeparator();
      this.menuEditItm1 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuEditItm2 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuEditItm3 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuPreview = new System.Windows.Forms.ToolStripMenuItem();
      this.menuPreview01 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuPreviewLine1 = new System.Windows.Forms.ToolStripSeparator();
      this.menuPreview02 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuPreview03 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuPreview04 = new System.Windows.Forms.ToolStripMenuItem();
      this.menuSetup = new System.Windows.Forms.ToolStripMenuItem();
      this.menuSetupEditor = new System.Windows.Forms.ToolStripMenuItem();
      this.menuSetupPassword = new System.Windows.Forms.ToolStripMenuItem();
      this.menuHelp = new System.Windows.Forms.ToolStripMenuItem();
      this.menuHelpReadme = new System.Windows.Forms.ToolStripMenuItem();
      this.menuHelpUpdateCheck = new System.Windows.Forms.ToolStripMenuItem();
      this.menuHelpWebsite = new System.Windows.Forms.ToolStripMenuItem();
      this.menuHelpAbout = new System.Windows.Forms.ToolStripMenuItem();
      this.toolStrip1 = new System.Windows.Forms.ToolStrip();
      this.toolStripButtonOpen = new System.Windows.Forms.ToolStripButton();
      this.toolStripButtonPsn = new System.Windows.Forms.ToolStripButton();
      this.toolStripButtonHelp = new System.Windows.Forms.ToolStripButton();
      this.statusStrip1 = new System.Windows.Forms.StatusStrip();
      this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
      this.toolStripProgressBar1 = new System.Windows.Forms.ToolStripProgressBar();
      this.menuStrip1.SuspendLayout();
      this.toolStrip1.SuspendLayout();
      this.statusStrip1.SuspendLayout();
      this.SuspendLayout();
      // 
      // menuStrip1
      // 
      this.menuStrip1.Items.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuFile,
            this.menuEdit,
            this.menuPreview,
            this.menuSetup,
            this.menuHelp} );
      this.menuStrip1.Location = new System.Drawing.Point( 0, 0 );
      this.menuStrip1.Name = "menuStrip1";
      this.menuStrip1.Size = new System.Drawing.Size( 892, 24 );
      this.menuStrip1.TabIndex = 0;
      this.menuStrip1.Text = "menuStrip1";
      // 
      // menuFile
      // 
      this.menuFile.DropDownItems.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuFileOpen,
            this.menuFileClose,
            this.menuFileLine1,
            this.menuFileCreate,
            this.menuFileCompact,
            this.menuFileSynchronize,
            this.menuFileCreateReplica,
            this.menuFileLine2,
            this.menuFileCreateZipCode,
            this.menuFileLine3,
            this.menuFileExit} );
      this.menuFile.Name = "menuFile";
      this.menuFile.Size = new System.Drawing.Size( 211, 20 );
      this.menuFile.Text = "&File";
      // 
      // menuFileOpen
      // 
      this.menuFileOpen.Name = "menuFileOpen";
      this.menuFileOpen.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileOpen.Text = "&Open - Login";
      this.menuFileOpen.Click += new System.EventHandler( this.menuFileOpen_Click );
      // 
      // menuFileClose
      // 
      this.menuFileClose.Name = "menuFileClose";
      this.menuFileClose.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileClose.Text = "&Close - Logout";
      this.menuFileClose.Click += new System.EventHandler( this.menuFileClose_Click );
      // 
      // menuFileLine1
      // 
      this.menuFileLine1.Name = "menuFileLine1";
      this.menuFileLine1.Size = new System.Drawing.Size( 552, 6 );
      // 
      // menuFileCreate
      // 
      this.menuFileCreate.Name = "menuFileCreate";
      this.menuFileCreate.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileCreate.Text = "Create &New Data File";
      this.menuFileCreate.Click += new System.EventHandler( this.menuFileCreate_Click );
      // 
      // menuFileCompact
      // 
      this.menuFileCompact.Name = "menuFileCompact";
      this.menuFileCompact.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileCompact.Text = "Co&mpact Data File";
      this.menuFileCompact.Click += new System.EventHandler( this.menuFileCompact_Click );
      // 
      // menuFileSynchronize
      // 
      this.menuFileSynchronize.Name = "menuFileSynchronize";
      this.menuFileSynchronize.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileSynchronize.Text = "&Synchronize Data File";
      this.menuFileSynchronize.Click += new System.EventHandler( this.menuFileSynchronize_Click );
      // 
      // menuFileCreateReplica
      // 
      this.menuFileCreateReplica.Name = "menuFileCreateReplica";
      this.menuFileCreateReplica.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileCreateReplica.Text = "Create Data File For &Replication";
      this.menuFileCreateReplica.Click += new System.EventHandler( this.menuFileCreateReplica_Click );
      // 
      // menuFileLine2
      // 
      this.menuFileLine2.Name = "menuFileLine2";
      this.menuFileLine2.Size = new System.Drawing.Size( 552, 6 );
      // 
      // menuFileCreateZipCode
      // 
      this.menuFileCreateZipCode.Name = "menuFileCreateZipCode";
      this.menuFileCreateZipCode.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileCreateZipCode.Text = "";
      this.menuFileCreateZipCode.Click += new System.EventHandler( this.menuFileCreateZipCode_Click );
      // 
      // menuFileLine3
      // 
      this.menuFileLine3.Name = "menuFileLine3";
      this.menuFileLine3.Size = new System.Drawing.Size( 552, 6 );
      // 
      // menuFileExit
      // 
      this.menuFileExit.Name = "menuFileExit";
      this.menuFileExit.Size = new System.Drawing.Size( 555, 22 );
      this.menuFileExit.Text = "E&xit";
      this.menuFileExit.Click += new System.EventHandler( this.menuFileExit_Click );
      // 
      // menuEdit
      // 
      this.menuEdit.DropDownItems.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuEditPsn,
            this.menuEditLine1,
            this.menuEditItm1,
            this.menuEditItm2,
            this.menuEditItm3} );
      this.menuEdit.Name = "menuEdit";
      this.menuEdit.Size = new System.Drawing.Size( 202, 20 );
      this.menuEdit.Text = "&Edit";
      // 
      // menuEditPsn
      // 
      this.menuEditPsn.Name = "menuEditPsn";
      this.menuEditPsn.Size = new System.Drawing.Size( 335, 22 );
      this.menuEditPsn.Text = "&Personal Data";
      this.menuEditPsn.Click += new System.EventHandler( this.menuEditPsn_Click );
      // 
      // menuEditLine1
      // 
      this.menuEditLine1.Name = "menuEditLine1";
      this.menuEditLine1.Size = new System.Drawing.Size( 332, 6 );
      // 
      // menuEditItm1
      // 
      this.menuEditItm1.Name = "menuEditItm1";
      this.menuEditItm1.Size = new System.Drawing.Size( 335, 22 );
      this.menuEditItm1.Text = "Item &1 Data";
      this.menuEditItm1.Click += new System.EventHandler( this.menuEditItm1_Click );
      // 
      // menuEditItm2
      // 
      this.menuEditItm2.Name = "menuEditItm2";
      this.menuEditItm2.Size = new System.Drawing.Size( 335, 22 );
      this.menuEditItm2.Text = "Item &2 Data";
      this.menuEditItm2.Click += new System.EventHandler( this.menuEditItm2_Click );
      // 
      // menuEditItm3
      // 
      this.menuEditItm3.Name = "menuEditItm3";
      this.menuEditItm3.Size = new System.Drawing.Size( 335, 22 );
      this.menuEditItm3.Text = "Item &3 Data";
      this.menuEditItm3.Click += new System.EventHandler( this.menuEditItm3_Click );
      // 
      // menuPreview
      // 
      this.menuPreview.DropDownItems.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuPreview01,
            this.menuPreviewLine1,
            this.menuPreview02,
            this.menuPreview03,
            this.menuPreview04} );
      this.menuPreview.Name = "menuPreview";
      this.menuPreview.Size = new System.Drawing.Size( 242, 20 );
      this.menuPreview.Text = "&Preview";
      // 
      // menuPreview01
      // 
      this.menuPreview01.Name = "menuPreview01";
      this.menuPreview01.Size = new System.Drawing.Size( 382, 22 );
      this.menuPreview01.Text = "&Personal Data List";
      this.menuPreview01.Click += new System.EventHandler( this.menuPreview01_Click );
      // 
      // menuPreviewLine1
      // 
      this.menuPreviewLine1.Name = "menuPreviewLine1";
      this.menuPreviewLine1.Size = new System.Drawing.Size( 379, 6 );
      // 
      // menuPreview02
      // 
      this.menuPreview02.Name = "menuPreview02";
      this.menuPreview02.Size = new System.Drawing.Size( 382, 22 );
      this.menuPreview02.Text = "List by Item &1";
      this.menuPreview02.Click += new System.EventHandler( this.menuPreview02_Click );
      // 
      // menuPreview03
      // 
      this.menuPreview03.Name = "menuPreview03";
      this.menuPreview03.Size = new System.Drawing.Size( 382, 22 );
      this.menuPreview03.Text = "List by Item &2";
      this.menuPreview03.Click += new System.EventHandler( this.menuPreview03_Click );
      // 
      // menuPreview04
      // 
      this.menuPreview04.Name = "menuPreview04";
      this.menuPreview04.Size = new System.Drawing.Size( 382, 22 );
      this.menuPreview04.Text = "List by Item &3";
      this.menuPreview04.Click += new System.EventHandler( this.menuPreview04_Click );
      // 
      // menuSetup
      // 
      this.menuSetup.DropDownItems.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuSetupEditor,
            this.menuSetupPassword} );
      this.menuSetup.Name = "menuSetup";
      this.menuSetup.Size = new System.Drawing.Size( 211, 20 );
      this.menuSetup.Text = "&Setup";
      // 
      // menuSetupEditor
      // 
      this.menuSetupEditor.Name = "menuSetupEditor";
      this.menuSetupEditor.Size = new System.Drawing.Size( 307, 22 );
      this.menuSetupEditor.Text = "&Editor";
      this.menuSetupEditor.Click += new System.EventHandler( this.menuSetupEditor_Click );
      // 
      // menuSetupPassword
      // 
      this.menuSetupPassword.Name = "menuSetupPassword";
      this.menuSetupPassword.Size = new System.Drawing.Size( 307, 22 );
      this.menuSetupPassword.Text = "&Password";
      this.menuSetupPassword.Click += new System.EventHandler( this.menuSetupPassword_Click );
      // 
      // menuHelp
      // 
      this.menuHelp.DropDownItems.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.menuHelpReadme,
            this.menuHelpUpdateCheck,
            this.menuHelpWebsite,
            this.menuHelpAbout} );
      this.menuHelp.Name = "menuHelp";
      this.menuHelp.Size = new System.Drawing.Size( 211, 20 );
      this.menuHelp.Text = "&Help";
      // 
      // menuHelpReadme
      // 
      this.menuHelpReadme.Name = "menuHelpReadme";
      this.menuHelpReadme.Size = new System.Drawing.Size( 432, 22 );
      this.menuHelpReadme.Text = "&Readme";
      this.menuHelpReadme.Click += new System.EventHandler( this.menuHelpReadme_Click );
      // 
      // menuHelpUpdateCheck
      // 
      this.menuHelpUpdateCheck.Name = "menuHelpUpdateCheck";
      this.menuHelpUpdateCheck.Size = new System.Drawing.Size( 432, 22 );
      this.menuHelpUpdateCheck.Text = "&Check Latest Release";
      this.menuHelpUpdateCheck.Click += new System.EventHandler( this.menuHelpUpdateCheck_Click );
      // 
      // menuHelpWebsite
      // 
      this.menuHelpWebsite.Name = "menuHelpWebsite";
      this.menuHelpWebsite.Size = new System.Drawing.Size( 432, 22 );
      this.menuHelpWebsite.Text = "&Website";
      this.menuHelpWebsite.Click += new System.EventHandler( this.menuHelpWebsite_Click );
      // 
      // menuHelpAbout
      // 
      this.menuHelpAbout.Name = "menuHelpAbout";
      this.menuHelpAbout.Size = new System.Drawing.Size( 432, 22 );
      this.menuHelpAbout.Text = "&About";
      this.menuHelpAbout.Click += new System.EventHandler( this.menuHelpAbout_Click );
      // 
      // toolStrip1
      // 
      this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
      this.toolStrip1.Items.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.toolStripButtonOpen,
            this.toolStripButtonPsn,
            this.toolStripButtonHelp} );
      this.toolStrip1.Location = new System.Drawing.Point( 0, 24 );
      this.toolStrip1.Name = "toolStrip1";
      this.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
      this.toolStrip1.Size = new System.Drawing.Size( 892, 25 );
      this.toolStrip1.TabIndex = 1;
      this.toolStrip1.Text = "toolStrip1";
      // 
      // toolStripButtonOpen
      // 
      this.toolStripButtonOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.toolStripButtonOpen.Image = ( ( System.Drawing.Image )( resources.GetObject( "toolStripButtonOpen.Image" ) ) );
      this.toolStripButtonOpen.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.toolStripButtonOpen.Margin = new System.Windows.Forms.Padding( 2, 1, 0, 2 );
      this.toolStripButtonOpen.Name = "toolStripButtonOpen";
      this.toolStripButtonOpen.Size = new System.Drawing.Size( 23, 22 );
      this.toolStripButtonOpen.ToolTipText = "Open - Login";
      this.toolStripButtonOpen.Click += new System.EventHandler( this.toolStripButtonOpen_Click );
      // 
      // toolStripButtonPsn
      // 
      this.toolStripButtonPsn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.toolStripButtonPsn.Image = ( ( System.Drawing.Image )( resources.GetObject( "toolStripButtonPsn.Image" ) ) );
      this.toolStripButtonPsn.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.toolStripButtonPsn.Name = "toolStripButtonPsn";
      this.toolStripButtonPsn.Size = new System.Drawing.Size( 23, 22 );
      this.toolStripButtonPsn.ToolTipText = "Personal Data";
      this.toolStripButtonPsn.Visible = false;
      this.toolStripButtonPsn.Click += new System.EventHandler( this.toolStripButtonPsn_Click );
      // 
      // toolStripButtonHelp
      // 
      this.toolStripButtonHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
      this.toolStripButtonHelp.Image = ( ( System.Drawing.Image )( resources.GetObject( "toolStripButtonHelp.Image" ) ) );
      this.toolStripButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.toolStripButtonHelp.Name = "toolStripButtonHelp";
      this.toolStripButtonHelp.Size = new System.Drawing.Size( 23, 22 );
      this.toolStripButtonHelp.ToolTipText = "Help";
      this.toolStripButtonHelp.Click += new System.EventHandler( this.toolStripButtonHelp_Click );
      // 
      // statusStrip1
      // 
      this.statusStrip1.Items.AddRange( new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1,
            this.toolStripProgressBar1} );
      this.statusStrip1.Location = new System.Drawing.Point( 0, 632 );
      this.statusStrip1.Name = "statusStrip1";
      this.statusStrip1.Size = new System.Drawing.Size( 892, 22 );
      this.statusStrip1.TabIndex = 2;
      this.statusStrip1.Text = "statusStrip1";
      // 
      // toolStripStatusLabel1
      // 
      this.toolStripStatusLabel1.Margin = new System.Windows.Forms.Padding( 5, 3, 0, 2 );
      this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
      this.toolStripStatusLabel1.Size = new System.Drawing.Size( 200, 17 );
      this.toolStripStatusLabel1.Text = "Progress";
      // 
      // toolStripProgressBar1
      // 
      this.toolStripProgressBar1.Margin = new System.Windows.Forms.Padding( 5, 3, 1, 3 );
      this.toolStripProgressBar1.Name = "toolStripProgressBar1";
      this.toolStripProgressBar1.Size = new System.Drawing.Size( 120, 16 );
      // 
      // FormMain
      // 
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
      this.ClientSize = new System.Drawing.Size( 892, 654 );
      this.Controls.Add( this.statusStrip1 );
      this.Controls.Add( this.toolStrip1 );
      this.Controls.Add( this.menuStrip1 );
      this.Icon = ( ( System.Drawing.Icon )( resources.GetObject( "$this.Icon" ) ) );
      this.IsMdiContainer = true;
      this.MainMenuStrip = this.menuStrip1;
      this.Name = "FormMain";
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "Data Manager";
      this.Load += new System.EventHandler( this.FormMain_Load );
      this.Paint += new System.Windows.Forms.PaintEventHandler( this.FormMain_Paint );
      this.FormClosing += new System.Windows.Forms.FormClosingEventHandler( this.FormMain_FormClosing );
      this.menuStrip1.ResumeLayout( false );
      this.menuStrip1.PerformLayout();
      this.toolStrip1.ResumeLayout( false );
      this.toolStrip1.PerformLayout();
      this.statusStrip1.ResumeLayout( false );
      this.statusStrip1.PerformLayout();
      this.ResumeLayout( false );
      this.PerformLayout();
    }

    #endregion

    private System.Windows.Forms.MenuStrip menuStrip1;
    private System.Windows.Forms.ToolStripMenuItem menuFile;
    private System.Windows.Forms.ToolStripMenuItem menuFileExit;
    private System.Windows.Forms.ToolStripMenuItem menuHelp;
    private System.Windows.Forms.ToolStripMenuItem menuHelpReadme;
    private System.Windows.Forms.ToolStripMenuItem menuHelpWebsite;
    private System.Windows.Forms.ToolStripMenuItem menuHelpAbout;
    private System.Windows.Forms.ToolStripMenuItem menuFileOpen;
    private System.Windows.Forms.ToolStripMenuItem menuFileClose;
    private System.Windows.Forms.ToolStripSeparator menuFileLine1;
    private System.Windows.Forms.ToolStripMenuItem menuFileCreate;
    private System.Windows.Forms.ToolStripMenuItem menuFileCompact;
    private System.Windows.Forms.ToolStripMenuItem menuFileSynchronize;
    private System.Windows.Forms.ToolStripMenuItem menuFileCreateReplica;
    private System.Windows.Forms.ToolStripSeparator menuFileLine2;
    private System.Windows.Forms.ToolStripMenuItem menuFileCreateZipCode;
    private System.Windows.Forms.ToolStripSeparator menuFileLine3;
    private System.Windows.Forms.ToolStripMenuItem menuEdit;
    private System.Windows.Forms.ToolStripMenuItem menuEditPsn;
    private System.Windows.Forms.ToolStripSeparator menuEditLine1;
    private System.Windows.Forms.ToolStripMenuItem menuEditItm1;
    private System.Windows.Forms.ToolStripMenuItem menuEditItm2;
    private System.Windows.Forms.ToolStripMenuItem menuEditItm3;
    private System.Windows.Forms.ToolStripMenuItem menuPreview;
    private System.Windows.Forms.ToolStripMenuItem menuPreview01;
    private System.Windows.Forms.ToolStripMenuItem menuPreview02;
    private System.Windows.Forms.ToolStripMenuItem menuPreview03;
    private System.Windows.Forms.ToolStripMenuItem menuPreview04;
    private System.Windows.Forms.ToolStripMenuItem menuSetup;
    private System.Windows.Forms.ToolStripMenuItem menuSetupEditor;
    private System.Windows.Forms.ToolStripMenuItem menuSetupPassword;
    private System.Windows.Forms.ToolStripMenuItem menuHelpUpdateCheck;
    private System.Windows.Forms.ToolStrip toolStrip1;
    private System.Windows.Forms.ToolStripButton toolStripButtonOpen;
    private System.Windows.Forms.ToolStripButton toolStripButtonPsn;
    private System.Windows.Forms.ToolStripButton toolStripButtonHelp;
    private System.Windows.Forms.StatusStrip statusStrip1;
    private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
    private System.Windows.Forms.ToolStripProgressBar toolStripProgressBar1;
    private System.Windows.Forms.ToolStripSeparator menuPreviewLine1;
  }
}
