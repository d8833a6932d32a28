/*
 * Main window of a multiple-document desktop app that works on one database file at a time. It
 * creates, compacts, synchronizes and replicates data files, logs an editor into a chosen file,
 * and opens child windows to edit and preview its records. The open file's path lives in
 * AppCommon.SrcFileName, which every handler reads, and an empty string means no file is open.
 * setupTitleBar and setupMenuAndToolBar must run after each change to that path so the title and
 * the enabled menus follow it. Most file commands first call AwFormUtility.CloseMdiChildren and
 * stop if it returns false. Multi-step database work adds each step's result to an AwBoolCount,
 * whose FalseCount picks one success or error message.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Telsano.Utility;
using Telsano.IO;
using Telsano.Setting;
using Telsano.Data;
using System.Data;
using System.IO;
using System.Net;

namespace DataMgr
{
	public class FormMain : System.Windows.Forms.Form
	{
		private System.Windows.Forms.MainMenu mainMenu;
		private System.Windows.Forms.MenuItem menuFile;
		private System.Windows.Forms.MenuItem menuFileCreate;
		private System.Windows.Forms.MenuItem menuFileOpen;
		private System.Windows.Forms.MenuItem menuFileCompact;
		private System.Windows.Forms.MenuItem menuFileExit;
		private System.Windows.Forms.MenuItem menuHelp;
		private System.Windows.Forms.MenuItem menuHelpAbout;
		private System.Windows.Forms.MenuItem menuHelpReadme;
		private System.Windows.Forms.ToolBar toolBar1;
		private System.Windows.Forms.ImageList imageList1;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.MenuItem menuEdit;
		private System.Windows.Forms.MenuItem menuEditPsn;
		private System.Windows.Forms.MenuItem menuPreview01;
		private System.Windows.Forms.MenuItem menuFileSynchronize;
		private System.Windows.Forms.MenuItem menuPreview02;
		private System.Windows.Forms.MenuItem menuPreview;
		private System.Windows.Forms.MenuItem menuSetup;
		private System.Windows.Forms.MenuItem menuFileCreateReplica;
		private System.Windows.Forms.MenuItem menuFileClose;
		private System.Windows.Forms.ToolBarButton toolBarButton1;
		private System.Windows.Forms.ToolBarButton toolBarButton2;
		private System.Windows.Forms.ToolBarButton toolBarButton3;
		private System.Windows.Forms.MenuItem menuPreview03;
		private System.Windows.Forms.MenuItem menuPreview04;
		private System.Windows.Forms.MenuItem menuSetupEditor;
		private System.Windows.Forms.MenuItem menuSetupPassword;
		private System.Windows.Forms.MenuItem menuEditItm1;
		private System.Windows.Forms.MenuItem menuEditItm2;
		private System.Windows.Forms.MenuItem menuEditItm3;
		private System.Windows.Forms.MenuItem menuFileCreateZipCode;
		private System.Windows.Forms.Label labelStatus;
		private System.Windows.Forms.ProgressBar progressBarStatus;
		private System.Windows.Forms.Panel panelStatus;
		private System.Windows.Forms.StatusBar statusBar1;
		private System.Windows.Forms.MenuItem menuFileLine1;
		private System.Windows.Forms.MenuItem menuFileLine2;
		private System.Windows.Forms.MenuItem menuFileLine3;
		private System.Windows.Forms.MenuItem menuEditLine1;
		private System.Windows.Forms.MenuItem menuHelpUpdateCheck;
		private System.Windows.Forms.MenuItem menuHelpWebsite;
		private System.Windows.Forms.MenuItem menuPreviewLine1;
		/// <summary>
		/// Holds imageList1 and toolTip1, the two components created with it; Dispose releases them
		/// through this container.
		/// </summary>
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Windows Forms needs a single-threaded apartment on the UI thread. Application.Run
		/// returns only after this form closes, which ends the program.
		/// </summary>
		[STAThread]
		static void Main()
		{
        	Application.Run(new FormMain());
		}
		#region Dispose

		/// <summary>
		/// Disposing the container releases the image list and tooltip, while base.Dispose releases
		/// the controls in the form's control tree.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion
		#region Windows Form Designer generated code
		/// <summary>
		/// Builds the menus, toolbar and status panel. Items that need an open file start disabled,
		/// and panelStatus and the personal-data toolbar button start hidden; setupMenuAndToolBar
		/// changes these at run time, so a new file-dependent item must also be handled there.
		/// Button order matters because toolBar1_ButtonClick dispatches on the button index.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FormMain));
			this.mainMenu = new System.Windows.Forms.MainMenu();
			this.menuFile = new System.Windows.Forms.MenuItem();
			this.menuFileOpen = new System.Windows.Forms.MenuItem();
			this.menuFileClose = new System.Windows.Forms.MenuItem();
			this.menuFileLine1 = new System.Windows.Forms.MenuItem();
			this.menuFileCreate = new System.Windows.Forms.MenuItem();
			this.menuFileCompact = new System.Windows.Forms.MenuItem();
			this.menuFileSynchronize = new System.Windows.Forms.MenuItem();
			this.menuFileCreateReplica = new System.Windows.Forms.MenuItem();
			this.menuFileLine2 = new System.Windows.Forms.MenuItem();
			this.menuFileCreateZipCode = new System.Windows.Forms.MenuItem();
			this.menuFileLine3 = new System.Windows.Forms.MenuItem();
			this.menuFileExit = new System.Windows.Forms.MenuItem();
			this.menuEdit = new System.Windows.Forms.MenuItem();
			this.menuEditPsn = new System.Windows.Forms.MenuItem();
			this.menuEditLine1 = new System.Windows.Forms.MenuItem();
			this.menuEditItm1 = new System.Windows.Forms.MenuItem();
			this.menuEditItm2 = new System.Windows.Forms.MenuItem();
			this.menuEditItm3 = new System.Windows.Forms.MenuItem();
			this.menuPreview = new System.Windows.Forms.MenuItem();
			this.menuPreview01 = new System.Windows.Forms.MenuItem();
			this.menuPreviewLine1 = new System.Windows.Forms.MenuItem();
			this.menuPreview02 = new System.Windows.Forms.MenuItem();
			this.menuPreview03 = new System.Windows.Forms.MenuItem();
			this.menuPreview04 = new System.Windows.Forms.MenuItem();
			this.menuSetup = new System.Windows.Forms.MenuItem();
			this.menuSetupEditor = new System.Windows.Forms.MenuItem();
			this.menuSetupPassword = new System.Windows.Forms.MenuItem();
			this.menuHelp = new System.Windows.Forms.MenuItem();
			this.menuHelpReadme = new System.Windows.Forms.MenuItem();
			this.menuHelpUpdateCheck = new System.Windows.Forms.MenuItem();
			this.menuHelpWebsite = new System.Windows.Forms.MenuItem();
			this.menuHelpAbout = new System.Windows.Forms.MenuItem();
			this.toolBar1 = new System.Windows.Forms.ToolBar();
			this.toolBarButton1 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton2 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton3 = new System.Windows.Forms.ToolBarButton();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.panelStatus = new System.Windows.Forms.Panel();
			this.progressBarStatus = new System.Windows.Forms.ProgressBar();
			this.labelStatus = new System.Windows.Forms.Label();
			this.statusBar1 = new System.Windows.Forms.StatusBar();
			this.panelStatus.SuspendLayout();
			this.SuspendLayout();
			// 
			// mainMenu
			// 
			this.mainMenu.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
			this.menuFile,
			this.menuEdit,
			this.menuPreview,
			this.menuSetup,
			this.menuHelp});
			// 
			// menuFile
			// 
			this.menuFile.Index = 0;
			this.menuFile.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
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
			this.menuFileExit});
			this.menuFile.Text = "&File";
			// 
			// menuFileOpen
			// 
			this.menuFileOpen.Index = 0;
			this.menuFileOpen.Text = "&Open - Login";
			this.menuFileOpen.Click += new System.EventHandler(this.menuFileOpen_Click);
			// 
			// menuFileClose
			// 
			this.menuFileClose.Enabled = false;
			this.menuFileClose.Index = 1;
			this.menuFileClose.Text = "&Close - Logout";
			this.menuFileClose.Click += new System.EventHandler(this.menuFileClose_Click);
			// 
			// menuFileLine1
			// 
			this.menuFileLine1.Index = 2;
			this.menuFileLine1.Text = "-";
			// 
			// menuFileCreate
			// 
			this.menuFileCreate.Index = 3;
			this.menuFileCreate.Text = "Create &New Data File";
			this.menuFileCreate.Click += new System.EventHandler(this.menuFileCreate_Click);
			// 
			// menuFileCompact
			// 
			this.menuFileCompact.Index = 4;
			this.menuFileCompact.Text = "Co&mpact Data File";
			this.menuFileCompact.Click += new System.EventHandler(this.menuFileCompact_Click);
			// 
			// menuFileSynchronize
			// 
			this.menuFileSynchronize.Index = 5;
			this.menuFileSynchronize.Text = "&Synchronize Data File";
			this.menuFileSynchronize.Click += new System.EventHandler(this.menuFileSynchronize_Click);
			// 
			// menuFileCreateReplica
			// 
			this.menuFileCreateReplica.Index = 6;
			this.menuFileCreateReplica.Text = "Create Data File For &Replication";
			this.menuFileCreateReplica.Click += new System.EventHandler(this.menuFileCreateReplica_Click);
			// 
			// menuFileLine2
			// 
			this.menuFileLine2.Index = 7;
			this.menuFileLine2.Text = "-";
			// 
			// menuFileCreateZipCode
			// 
			this.menuFileCreateZipCode.Index = 8;
			this.menuFileCreateZipCode.Text = "";
			this.menuFileCreateZipCode.Click += new System.EventHandler(this.menuFileCreateZipCode_Click);
			// 
			// menuFileLine3
			// 
			this.menuFileLine3.Index = 9;
			this.menuFileLine3.Text = "-";
			// 
			// menuFileExit
			// 
			this.menuFileExit.Index = 10;
			this.menuFileExit.Text = "E&xit";
			this.menuFileExit.Click += new System.EventHandler(this.menuFileExit_Click);
			// 
			// menuEdit
			// 
			this.menuEdit.Index = 1;
			this.menuEdit.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
			this.menuEditPsn,
			this.menuEditLine1,
			this.menuEditItm1,
			this.menuEditItm2,
			this.menuEditItm3});
			this.menuEdit.Text = "&Edit";
			// 
			// menuEditPsn
			// 
			this.menuEditPsn.Enabled = false;
			this.menuEditPsn.Index = 0;
			this.menuEditPsn.Text = "&Personal Data";
			this.menuEditPsn.Click += new System.EventHandler(this.menuEditPsn_Click);
			// 
			// menuEditLine1
			// 
			this.menuEditLine1.Index = 1;
			this.menuEditLine1.Text = "-";
			// 
			// menuEditItm1
			// 
			this.menuEditItm1.Enabled = false;
			this.menuEditItm1.Index = 2;
			this.menuEditItm1.Text = "Item &1 Data";
			this.menuEditItm1.Click += new System.EventHandler(this.menuEditItm1_Click);
			// 
			// menuEditItm2
			// 
			this.menuEditItm2.Enabled = false;
			this.menuEditItm2.Index = 3;
			this.menuEditItm2.Text = "Item &2 Data";
			this.menuEditItm2.Click += new System.EventHandler(this.menuEditItm2_Click);
			// 
			// menuEditItm3
			// 
			this.menuEditItm3.Enabled = false;
			this.menuEditItm3.Index = 4;
			this.menuEditItm3.Text = "Item &3 Data";
			this.menuEditItm3.Click += new System.EventHandler(this.menuEditItm3_Click);
			// 
			// menuPreview
			// 
			this.menuPreview.Index = 2;
			this.menuPreview.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
			this.menuPreview01,
			this.menuPreviewLine1,
			this.menuPreview02,
			this.menuPreview03,
			this.menuPreview04});
			this.menuPreview.Text = "&Preview";
			// 
			// menuPreview01
			// 
			this.menuPreview01.Enabled = false;
			this.menuPreview01.Index = 0;
			this.menuPreview01.Text = "&Personal Data List";
			this.menuPreview01.Click += new System.EventHandler(this.menuPreview01_Click);
			// 
			// menuPreviewLine1
			// 
			this.menuPreviewLine1.Index = 1;
			this.menuPreviewLine1.Text = "-";
			// 
			// menuPreview02
			// 
			this.menuPreview02.Enabled = false;
			this.menuPreview02.Index = 2;
			this.menuPreview02.Text = "List by Item &1";
			this.menuPreview02.Click += new System.EventHandler(this.menuPreview02_Click);
			// 
			// menuPreview03
			// 
			this.menuPreview03.Enabled = false;
			this.menuPreview03.Index = 3;
			this.menuPreview03.Text = "List by Item &2";
			this.menuPreview03.Click += new System.EventHandler(this.menuPreview03_Click);
			// 
			// menuPreview04
			// 
			this.menuPreview04.Enabled = false;
			this.menuPreview04.Index = 4;
			this.menuPreview04.Text = "List by Item &3";
			this.menuPreview04.Click += new System.EventHandler(this.menuPreview04_Click);
			// 
			// menuSetup
			// 
			this.menuSetup.Index = 3;
			this.menuSetup.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
			this.menuSetupEditor,
			this.menuSetupPassword});
			this.menuSetup.Text = "&Setup";
			// 
			// menuSetupEditor
			// 
			this.menuSetupEditor.Enabled = false;
			this.menuSetupEditor.Index = 0;
			this.menuSetupEditor.Text = "&Editor";
			this.menuSetupEditor.Click += new System.EventHandler(this.menuSetupEditor_Click);
			// 
			// menuSetupPassword
			// 
			this.menuSetupPassword.Enabled = false;
			this.menuSetupPassword.Index = 1;
			this.menuSetupPassword.Text = "&Password";
			this.menuSetupPassword.Click += new System.EventHandler(this.menuSetupPassword_Click);
			// 
			// menuHelp
			// 
			this.menuHelp.Index = 4;
			this.menuHelp.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
			this.menuHelpReadme,
			this.menuHelpUpdateCheck,
			this.menuHelpWebsite,
			this.menuHelpAbout});
			this.menuHelp.Text = "&Help";
			// 
			// menuHelpReadme
			// 
			this.menuHelpReadme.Index = 0;
			this.menuHelpReadme.Text = "&Readme";
			this.menuHelpReadme.Click += new System.EventHandler(this.menuHelpReadme_Click);
			// 
			// menuHelpUpdateCheck
			// 
			this.menuHelpUpdateCheck.Index = 1;
			this.menuHelpUpdateCheck.Text = "&Check Latest Release";
			this.menuHelpUpdateCheck.Click += new System.EventHandler(this.menuHelpUpdateCheck_Click);
			// 
			// menuHelpWebsite
			// 
			this.menuHelpWebsite.Index = 2;
			this.menuHelpWebsite.Text = "A&sterworld";
			this.menuHelpWebsite.Click += new System.EventHandler(this.menuHelpWebsite_Click);
			// 
			// menuHelpAbout
			// 
			this.menuHelpAbout.Index = 3;
			this.menuHelpAbout.Text = "&About";
			this.menuHelpAbout.Click += new System.EventHandler(this.menuHelpAbout_Click);
			// 
			// toolBar1
			// 
			this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
			this.toolBarButton1,
			this.toolBarButton2,
			this.toolBarButton3});
			this.toolBar1.DropDownArrows = true;
			this.toolBar1.ImageList = this.imageList1;
			this.toolBar1.Name = "toolBar1";
			this.toolBar1.ShowToolTips = true;
			this.toolBar1.Size = new System.Drawing.Size(892, 25);
			this.toolBar1.TabIndex = 0;
			this.toolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
			// 
			// toolBarButton1
			// 
			this.toolBarButton1.ImageIndex = 0;
			this.toolBarButton1.ToolTipText = "Open - Login";
			// 
			// toolBarButton2
			// 
			this.toolBarButton2.ImageIndex = 1;
			this.toolBarButton2.ToolTipText = "Personal Data";
			this.toolBarButton2.Visible = false;
			// 
			// toolBarButton3
			// 
			this.toolBarButton3.ImageIndex = 2;
			this.toolBarButton3.ToolTipText = "Help";
			// 
			// imageList1
			// 
			this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// panelStatus
			// 
			this.panelStatus.Anchor = System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Bottom;
			this.panelStatus.Controls.Add(this.progressBarStatus);
			this.panelStatus.Controls.Add(this.labelStatus);
			this.panelStatus.Location = new System.Drawing.Point(0, 614);
			this.panelStatus.Name = "panelStatus";
			this.panelStatus.Size = new System.Drawing.Size(200, 17);
			this.panelStatus.TabIndex = 2;
			this.panelStatus.Visible = false;
			// 
			// progressBarStatus
			// 
			this.progressBarStatus.Location = new System.Drawing.Point(75, 2);
			this.progressBarStatus.Name = "progressBarStatus";
			this.progressBarStatus.Size = new System.Drawing.Size(120, 13);
			this.progressBarStatus.Step = 5;
			this.progressBarStatus.TabIndex = 1;
			// 
			// labelStatus
			// 
			this.labelStatus.Location = new System.Drawing.Point(5, 1);
			this.labelStatus.Name = "labelStatus";
			this.labelStatus.Size = new System.Drawing.Size(60, 16);
			this.labelStatus.TabIndex = 0;
			this.labelStatus.Text = "Progress";
			this.labelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// statusBar1
			// 
			this.statusBar1.Location = new System.Drawing.Point(0, 611);
			this.statusBar1.Name = "statusBar1";
			this.statusBar1.Size = new System.Drawing.Size(892, 22);
			this.statusBar1.TabIndex = 1;
			// 
			// FormMain
			// 
			this.AutoScale = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(892, 633);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
			this.panelStatus,
			this.statusBar1,
			this.toolBar1});
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.IsMdiContainer = true;
			this.Menu = this.mainMenu;
			this.Name = "FormMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Data Manager";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormMain_Closing);
			this.Load += new System.EventHandler(this.FormMain_Load);
			this.Paint += new System.Windows.Forms.PaintEventHandler(this.FormMain_Paint);
			this.panelStatus.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		#endregion
		
		#region Constructor

		/// <summary>
		/// Only builds the controls; the title, menu state and saved window position are applied in
		/// FormMain_Load.
		/// </summary>
		public FormMain()
		{
			InitializeComponent();
		}		
		#endregion
		#region Private methods

		/// <summary>
		/// Create a new data file.
		/// </summary>
		/// <param name="fileName">Data file name.</param>
		/// <returns></returns>
		private bool createNewDataFile(string fileName)
		{
			// Every step runs even if an earlier one fails. Each result goes into awBoolCount, and
			// the method returns true only when FalseCount is zero at the end, so a failed
			// CreateDatabase still lets the later Open and Execute calls run and count their own
			// failures.
			AwBoolCount awBoolCount = new AwBoolCount();
			AwDao awDao = new AwDao();
			Telsano.Data.AwDbData awDbData = new Telsano.Data.AwDbData(fileName);
			string sql;
			bool isNormalEnd;
			// One timestamp is taken once and reused for every seeded row, so all rows share the
			// creation time; it is placed between # marks in the SQL as a date literal.
			string dtmTimestamp = AppCommon.GetDateTimeForDB(DateTime.Now);

			isNormalEnd = awDao.CreateDatabase(fileName);
			awBoolCount.AddValue(isNormalEnd);

			isNormalEnd = awDbData.Open();
			awBoolCount.AddValue(isNormalEnd);

			// stmtbl
			sql = "Create Table stmtbl (stm_name Text(100), stm_dataver Text(100), stm_password1 Text(100), stm_password2 Text(100), stm_timestamp DateTime )";
			// Execute gets false here because these statements run between the explicit Open and
			// Close; the one-shot reads elsewhere in this form pass true without opening first.
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);

			// itmtbl
			sql = "Create Table itmtbl (itm_id1 Text(5), itm_id2 Text(5), itm_name1 Text(100), itm_name2 Text(100), itm_sort Text(100), itm_editor_id Text(5), itm_timestamp DateTime, PRIMARY KEY (itm_id1, itm_id2))";
			// itmtbl rows are keyed by the pair (itm_id1, itm_id2): itm_id1 selects a list and
			// itm_id2 an entry in it, so a duplicate pair in the seeding below would fail that
			// insert and make the method return false.
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);

			// psntbl
			sql = "Create Table psntbl (psn_id1 Text(5), psn_id2 Text(5), psn_name1 Text(50), psn_name2 Text(50), psn_zip Text(10), psn_address1 Text(100), psn_address2 Text(100), psn_phone1 Text(20), psn_phone2 Text(20), psn_phone3 Text(20), psn_mail1 Text(100), psn_mail2 Text(100), psn_website Text(100), psn_itm1_id Text(5), psn_itm2_id Text(5), psn_itm3_id Text(5), psn_other LongText, psn_editor_id Text(5), psn_timestamp DateTime, PRIMARY KEY (psn_id1, psn_id2))";
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);

			// stmtbl
			sql = "Insert Into stmtbl ";
			// The single stmtbl row stamps the file with Application.ProductName and
			// AppValue.DataVersion, which getDataFileEnabled compares later; both passwords start
			// empty.
			sql +="Values ('" + Application.ProductName + "','" + AppValue.DataVersion + "', '', '', #" + dtmTimestamp + "#)";
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);

			// itmtbl
			sql = "Insert Into itmtbl Values ('101', '0', '', '', '', '', #" + dtmTimestamp + "#)";
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);
			// The '101' rows form the editor list that login and setupTitleBar read. The loop runs
			// for i from 1 to 99 and pads i to two digits, giving ids '01' to '99' named
			// 'Editor01' to 'Editor99'; with the '0' row above that is 100 rows under '101'.
			for (int i = 1; i < 100; i++)
			{
				string seqId = i.ToString("00");
				sql = "Insert Into itmtbl Values ('101', '" + seqId + "', 'Editor" + seqId + "', '', '', '', #" + dtmTimestamp + "#)";
				isNormalEnd = awDbData.Execute(sql, false);
				awBoolCount.AddValue(isNormalEnd);
			}
			// Three rows under '200' with ids '01' to '03'. The name uses i without padding, so i
			// = 2 gives id '02' and name 'Item2'.
			for(int i = 1; i <= 3; i++)
			{
				string seqId = i.ToString("00");
				sql = "Insert Into itmtbl Values ('200', '" + seqId + "', 'Item" + i.ToString() + "', '', '', '', #" + dtmTimestamp + "#)";
				isNormalEnd = awDbData.Execute(sql, false);
				awBoolCount.AddValue(isNormalEnd);
			}
			// '201', '202' and '203' each get one row with id '0'; these are the codes the Edit
			// and Preview item handlers pass to FormEditItm and FormPrv02.
			sql = "Insert Into itmtbl Values ('201', '0', '', '', '', '', #" + dtmTimestamp + "#)";
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);
			sql = "Insert Into itmtbl Values ('202', '0', '', '', '', '', #" + dtmTimestamp + "#)";
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);
			sql = "Insert Into itmtbl Values ('203', '0', '', '', '', '', #" + dtmTimestamp + "#)";
			isNormalEnd = awDbData.Execute(sql, false);
			awBoolCount.AddValue(isNormalEnd);

			// Close is attempted and counted even after earlier failures.
			isNormalEnd = awDbData.Close();
			awBoolCount.AddValue(isNormalEnd);

			if (awBoolCount.FalseCount == 0)
			{
				return true;
			}
			else
			{
				return false;
			}
		}
		/// <summary>
		/// Determines if the data file is readable.
		/// </summary>
		/// <param name="fileName">Data file name.</param>
		/// <returns></returns>
		private bool getDataFileEnabled(string fileName)
		{
			// Fill runs without a prior Open and gets true, like the other one-shot reads. Only
			// the first stmtbl row is checked. The file is accepted when stm_name equals
			// Application.ProductName and stm_dataver equals AppValue.DataVersion, both as exact
			// strings.
			AwBoolCount awBoolCount = new AwBoolCount();
			Telsano.Data.AwDbData awDbData = new Telsano.Data.AwDbData(fileName);

			DataTable dataTable = new DataTable();
			string dtdSql = "SELECT * FROM stmtbl";
			bool dtdEnd = awDbData.Fill(dataTable, dtdSql, true);
			awBoolCount.AddValue(dtdEnd);

			bool result;
			// An empty stmtbl gives false.
			if (0 < dataTable.Rows.Count)
			{
				DataRow dr = dataTable.Rows[0];
				if (dr["stm_name"].ToString() == Application.ProductName &&
					dr["stm_dataver"].ToString() == AppValue.DataVersion)
				{
					result = true;
				}
				else
				{
					result = false;
				}
			}
			else
			{
				result = false;
			}

			// A failed Fill overrides result, so any read error marks the file unusable even if
			// rows were loaded.
			if (awBoolCount.FalseCount == 0)
			{
				return result;
			}
			else
			{
				return false;
			}
		}
		/// <summary>
		/// Reads stm_password1 in one call passing true, like the other one-shot reads, and returns
		/// it as text.
		/// </summary>
		private string getDataFilePassword(string fileName)
		{
			Telsano.Data.AwDbData awDbData = new Telsano.Data.AwDbData(fileName);
			string sql = "SELECT stm_password1 FROM stmtbl";
			return awDbData.ExecuteScalar(sql, true).ToString();
		}
		/// <summary>
		/// Doubles single quotes so a value can be placed inside a SQL string literal.
		/// </summary>
		/// <param name="value">Value to quote.</param>
		/// <returns></returns>
		private static string quoteSql(string value)
		{
			// Null becomes an empty string. Otherwise each ' is doubled, so a'b becomes a''b and
			// stays inside a single-quoted SQL literal.
			return value == null ? "" : value.Replace("'", "''");
		}
		/// <summary>
		/// Setting the title bar.
		/// </summary>
		private void setupTitleBar()
		{
			// An empty AppCommon.SrcFileName gives only the product text. With a file open, the
			// title gets the path and the editor name found in the '101' list by
			// AppCommon.EditorId, for example Data Manager - C:\data.mdb  Editor: Editor01.
			string productName = "Data Manager";
			if (AppCommon.SrcFileName != "")
			{
				this.Text = productName + " - " + AppCommon.SrcFileName;

				AwDbData awDbData = new AwDbData(AppCommon.SrcFileName);
				string sql = "SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = '" + quoteSql(AppCommon.EditorId) + "'";
				object resultObj = awDbData.ExecuteScalar(sql, true);
				// When no row matches, AppCommon.EditorName keeps its earlier value, which
				// menuFileOpen sets from the login dialog.
				if (resultObj != null)
				{
					AppCommon.EditorName = resultObj.ToString();
				}
				this.Text += "  Editor: " + AppCommon.EditorName;
			}
			else
			{
				this.Text = productName;
			}
		}
		/// <summary>
		/// Setting the menu and toolbar.
		/// </summary>
		private void setupMenuAndToolBar()
		{
			// isEnabled is true only while a file is open, and it drives the items any logged-in
			// editor may use.
			bool isEnabled;

			if (AppCommon.SrcFileName != "")
			{
				isEnabled = true;
			}
			else
			{
				isEnabled = false;
			}

			menuFileClose.Enabled = isEnabled;

			menuEditPsn.Enabled = isEnabled;

			menuPreview01.Enabled = isEnabled;
			menuPreview02.Enabled = isEnabled;
			menuPreview03.Enabled = isEnabled;
			menuPreview04.Enabled = isEnabled;

			// Item editing and both setup dialogs also need AppEditModeType.Admin, which
			// menuFileOpen copies from the login dialog; other modes keep them disabled even with
			// a file open.
			if (AppCommon.EditMode == AppEditModeType.Admin)
			{
				menuEditItm1.Enabled = isEnabled;
				menuEditItm2.Enabled = isEnabled;
				menuEditItm3.Enabled = isEnabled;
				menuSetupPassword.Enabled = isEnabled;
				menuSetupEditor.Enabled = isEnabled;
			}
			else
			{
				menuEditItm1.Enabled = false;
				menuEditItm2.Enabled = false;
				menuEditItm3.Enabled = false;
				menuSetupPassword.Enabled = false;
				menuSetupEditor.Enabled = false;
			}

			// Functions that will not be used in a future.
			menuFileLine2.Visible = false;
			menuFileCreateZipCode.Visible = false;

			// This switch runs after the assignments above, so it overrides them. For "Light
			// Edition" and "Standard Edition" the preview items and the release check stay
			// disabled whether or not a file is open; other edition names leave them as already
			// set.
			switch (AppValue.EditionName)
			{
				case "Light Edition":
				case "Standard Edition":
				{
					menuPreview01.Enabled = false;
					menuPreview02.Enabled = false;
					menuPreview03.Enabled = false;
					menuPreview04.Enabled = false;

					menuFileCreateZipCode.Enabled = false;
					menuHelpUpdateCheck.Enabled = false;
					break;
				}
			}
			// Button index 1 is the personal-data button, shown only while a file is open,
			// matching menuEditPsn.
			toolBar1.Buttons[1].Visible = isEnabled;
		}
		/// <summary>
		/// Show a child window.
		/// </summary>
		/// <param name="targetMdiChild">Target child window.</param>
		/// <param name="targetTag">Target child window tag value.</param>
		private void showMdiChild(System.Windows.Forms.Form targetMdiChild, Object targetTag)
		{
			// GetTargetMdiChildren gets the new form's Name and the tag. A non-null result means a
			// matching child is already open, and its first element is brought forward instead of
			// showing the new instance. The tag separates windows of one form class, such as
			// FormEditItm for item 1 and for item 2.
			System.Windows.Forms.Form[]	childForm = AwFormUtility.GetTargetMdiChildren(this, targetMdiChild.Name, targetTag);
			if (childForm != null)
			{
				// Activate an existing window.

				childForm[0].Activate();
				if (childForm[0].WindowState == FormWindowState.Minimized)
				{
					childForm[0].WindowState = FormWindowState.Normal;
				}
			}
			else
			{
				// Create a new window.

				Cursor.Current = Cursors.WaitCursor;
				try
				{
					// MdiParent is set before Show so the form opens inside this window. Tag is
					// assigned after Show, so code that runs during Show sees no tag yet.
					targetMdiChild.MdiParent = this;
					targetMdiChild.Show();
					targetMdiChild.Tag = targetTag;
				}
                catch
				{
					// If setting up or showing the child throws, the partly built form is closed
					// and a generic message shown; the wait cursor is reset on both paths.
					targetMdiChild.Close();

					string msg;
					msg = "An error occurred." + "    ";
					MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
				}
				Cursor.Current = Cursors.Default;
			}
		}
		#endregion
		#region Events

		/// <summary>
		/// Processing when the form is loaded.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void FormMain_Load(object sender, System.EventArgs e)
		{
			// Splash start.
			AwSplash awSplash = new AwSplash();
			// The splash is shown, then the UI thread sleeps for 2000 ms, so the main window stays
			// unresponsive for at least two seconds at every start.
			awSplash.BeginSplash(new FormSplash());

			// Wait 2 seconds...(Splash).
			System.Threading.Thread.Sleep(2000);

			// Title and menu state come from the shared AppCommon values before the window
			// appears.
			setupTitleBar();
			setupMenuAndToolBar();

			// Setting of the form position from the previous finish.
			AwFormSetting awFormSetting = new AwFormSetting();
			// Applies the position and size that FormMain_Closing saved on the previous run.
			awFormSetting.RestoreLocation(this);
			awFormSetting.RestoreSize(this);

			// Splash finish.
			awSplash.EndSplash();

			// Brings the main window to the front once the splash is gone.
			Activate();
		}
		/// <summary>
		/// Processing when a form painted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void FormMain_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
		}
		/// <summary>
		/// Processing when form closes.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void FormMain_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Saves position and size for the next start. Then it removes the temp file that
			// menuFileCreate may leave in the start-up folder; File.Delete raises no error when
			// the file does not exist.
			AwFormSetting awFormSetting = new AwFormSetting();
			awFormSetting.SaveLocation(this);
			awFormSetting.SaveSize(this);

			File.Delete(Application.StartupPath + "\\temp");
		}
		/// <summary>
		/// Processing when file [Open - Login] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileOpen_Click(object sender, System.EventArgs e)
		{
			// All child windows must close first; if CloseMdiChildren returns false, nothing
			// changes. CommonDataTimestamp is cleared before a file is chosen.
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}

			AppCommon.CommonDataTimestamp = "";

			string sql;
			string msg;
			// An empty name means the dialog was cancelled. The handler then returns, and the
			// current file stays in AppCommon.SrcFileName.
			string srcFileName =
				AwFileDialog.GetOpenFileName(
					"Data File Name",
					"",
					"Data File (*.mdb)|*.mdb");
			// Update repaints the area the closed dialog covered before the slower file reads
			// begin.
			Update();

			// Setting the Wait cursor.
			Cursor.Current = Cursors.WaitCursor;

			if (srcFileName != "")
			{
				// The format check runs before any login data is read, so a file without a
				// matching stmtbl stamp never reaches the dialog.
				if (getDataFileEnabled(srcFileName))
				{
					AwIni awIni = new AwIni();
					// Load master file.
					Telsano.Data.AwDbData awDbData = new Telsano.Data.AwDbData(srcFileName);
					// One Open and Close wrap both reads, which therefore pass false. The editor
					// list is the '101' rows ordered by id, and Rows[0] of stmtbl supplies both
					// passwords.
					awDbData.Open();

					DataTable dtbEditor = new DataTable();
					sql = "SELECT * FROM itmtbl WHERE itm_id1 = '101' ORDER BY itm_id2";
					awDbData.Fill(dtbEditor, sql, false);
					DataTable dtbStm = new DataTable();
					sql = "SELECT * FROM stmtbl";
					awDbData.Fill(dtbStm, sql, false);
					string password1;
					string password2;
					password1 = dtbStm.Rows[0]["stm_password1"].ToString();
					password2 = dtbStm.Rows[0]["stm_password2"].ToString();

					awDbData.Close();

					// The last editor id is read from the settings under the product name, default
					// "0". Any value whose trimmed length is not 2 is reset, so "7" becomes "0"
					// while "07" is kept.
					AppCommon.EditorId = awIni.GetValue(Application.ProductName, "EditorID", "0");
					if (AppCommon.EditorId.Trim().Length != 2)
					{
						AppCommon.EditorId = "0";
					}

					// The dialog gets both passwords and a view of the editor rows, showing
					// itm_name1 and using itm_id2 as the value, with the remembered id
					// preselected.
					FormDlgLogin formDlgLogin = new FormDlgLogin(password1, password2, dtbEditor.DefaultView, "itm_name1", "itm_id2");
					formDlgLogin.EditorId = AppCommon.EditorId;
					formDlgLogin.ShowDialog(this);

					// Only an OK result copies the edit mode, editor id and name into AppCommon
					// and stores the id for the next login. Cancelling returns before SrcFileName
					// changes.
					if (formDlgLogin.DialogResult == DialogResult.OK)
					{
						AppCommon.EditMode= formDlgLogin.EditMode;
						AppCommon.EditorId = formDlgLogin.EditorId;
						AppCommon.EditorName = formDlgLogin.EditorName;
						awIni.WriteValue(Application.ProductName, "EditorID", AppCommon.EditorId);
					}
					else
					{
						return;
					}
				}
				else
				{
					msg = "Format of the data file is not right." + "  ";
					MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);

					return;
				}
			}
			else
			{
				return;
			}
			// The file becomes current only after a passed format check and a successful login;
			// the title and menus are then refreshed from it.
			AppCommon.SrcFileName = srcFileName;
		
			setupTitleBar();
			setupMenuAndToolBar();

			Cursor.Current = Cursors.Default;
		}
		/// <summary>
		/// Processing when file [Close - Logout] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileClose_Click(object sender, System.EventArgs e)
		{
			// Clearing AppCommon.SrcFileName is what logs out: the two setup calls then show the
			// bare title and disable every file-dependent item. AppCommon.EditMode and EditorId
			// keep their values until the next login.
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}

			AppCommon.SrcFileName = "";

			setupTitleBar();
			setupMenuAndToolBar();

			Cursor.Current = Cursors.Default;
		}
		/// <summary>
		/// Processing when file [Create Data File] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileCreate_Click(object sender, System.EventArgs e)
		{
			AwBoolCount awBoolCount = new AwBoolCount();
			AwDao awDao = new AwDao();

			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}

			string msg;
			bool isNormalEnd;

			// The current path is kept so the new file cannot replace the open one; only an exact
			// string match is rejected.
			string tmpSrcFileName = AppCommon.SrcFileName;
			string srcFileName =
				AwFileDialog.GetSaveFileName(
				"Data File Name",
				"",
				"",
				"Data File (*.mdb)|*.mdb");
			if (srcFileName != "")
			{
				if (srcFileName == tmpSrcFileName)
				{
					msg = "File selection is not right." + "    ";
					MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
					return;
				}

				// Any file already at the chosen path is deleted before CreateDatabase runs.
				if (File.Exists(srcFileName))
				{
					File.Delete(srcFileName);
				}

				// Setting the Wait cursor.
				Cursor.Current = Cursors.WaitCursor;

				isNormalEnd = createNewDataFile(srcFileName);
				awBoolCount.AddValue(isNormalEnd);
				// ConvertToAllowZeroLength runs on the new file after createNewDataFile has closed
				// it, and both results are counted.
				isNormalEnd = awDao.ConvertToAllowZeroLength(srcFileName);
				awBoolCount.AddValue(isNormalEnd);

				Cursor.Current = Cursors.Default;
			}
			else
			{
				return;
			}
			
            // This question is asked even when creation failed; the final message still depends on
            // every counted result.
            msg = "Do you convert it to a data file for replication?" + "    ";
			DialogResult dlgRes = MessageBox.Show(msg , "Confirmation", MessageBoxButtons.YesNo , MessageBoxIcon.Information , MessageBoxDefaultButton.Button2);
			if (dlgRes == DialogResult.Yes)
			{
				// Converting to the Design master.
				isNormalEnd = awDao.ConvertToDesignMaster(srcFileName);
				awBoolCount.AddValue(isNormalEnd);
				// Creating a temporary Design master.
				File.Delete(Application.StartupPath + "\\temp");
				File.Move(srcFileName, Application.StartupPath + "\\temp");
				isNormalEnd = awDao.MakeReplica(Application.StartupPath + "\\temp", srcFileName);
				awBoolCount.AddValue(isNormalEnd);
			}

			if (awBoolCount.FalseCount == 0)
			{
                msg = "Data File was created. Please execute it from the menu if you open the file." + "    ";
				dlgRes = MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
			}
			else
			{
                msg = "An error occurred." + "    ";
				MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
			}
		}
		/// <summary>
		/// Processing when file [Compact Data File] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileCompact_Click(object sender, System.EventArgs e)
		{
			AwBoolCount awBoolCount = new AwBoolCount();
			AwDao awDao = new AwDao();

			// Any .mdb the user picks is compacted, not only the open one; the single
			// CompactDatabase result picks the message.
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}

			string msg;
			bool isNormalEnd;

			string srcFileName = "";
			srcFileName = AwFileDialog.GetOpenFileName("Data File Name" , "" , "Data File (*.mdb)|*.mdb");
			if (srcFileName == "")
			{
				return;
			}

			// Setting the Wait cursor.
			Cursor.Current = Cursors.WaitCursor;
			// Compacting.
			isNormalEnd = awDao.CompactDatabase(srcFileName);
			awBoolCount.AddValue(isNormalEnd);

			// Setting the Default cursor.
			Cursor.Current = Cursors.Default;

			if (awBoolCount.FalseCount == 0)
			{
                msg = "Data file was compacted." + "    ";
			}
			else
			{
                msg = "An error occurred." + "    ";
			}
			MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information);

		}
		/// <summary>
		/// Processing when file [Synchronize Data File] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileSynchronize_Click(object sender, System.EventArgs e)
		{
			AwBoolCount awBoolCount = new AwBoolCount();
			AwDao awDao = new AwDao();

			string msg;
			bool isNormalEnd;
			string srcFileName = "";
			string destFileName = "";

			// Both files are chosen with open dialogs, so each must already exist. Choosing the
			// same path twice is refused, and the user must confirm with OK before Synchronize
			// runs.
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}
			srcFileName = AwFileDialog.GetOpenFileName("Source Data File of Synchronization" , "" , "Data File (*.mdb)|*.mdb");
			if (srcFileName == "")
			{
				return;
			}
			destFileName = AwFileDialog.GetOpenFileName("Destination Data File of Synchronization" , "" , "Data File (*.mdb)|*.mdb");
			if (destFileName == "")
			{
				return;
			}
			if (srcFileName == destFileName)
			{
				msg = "Data file selection is not right." + "    ";
				MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
				return;
			}
			// The confirmation lists both paths on separate lines, source first.
			msg = "Synchronous processing of the following data files is executed." + "    \r\r";
			msg += srcFileName + "    \r";
			msg += destFileName + "    \r\r";
			msg += "Do you permit it?" + "    ";
			DialogResult dlgRes = MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OKCancel , MessageBoxIcon.Information);
            if (dlgRes == DialogResult.Cancel)
			{
				return;
			}

			// Setting the Wait cursor.
			Cursor.Current = Cursors.WaitCursor;
			// Synchronizing.
			isNormalEnd = awDao.Synchronize(srcFileName, destFileName);
			awBoolCount.AddValue(isNormalEnd);

			// Setting the Default cursor.
			Cursor.Current = Cursors.Default;

			if (awBoolCount.FalseCount == 0)
			{
				msg = "Synchronous processing of the data file was completed." + "    ";
			}
			else
			{
                msg = "An error occurred." + "    ";
			}
			MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information);
		}
		/// <summary>
		/// Processing when file [Create Data File For Replication] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileCreateReplica_Click(object sender, System.EventArgs e)
		{
			AwBoolCount awBoolCount = new AwBoolCount();
			AwDao awDao = new AwDao();

			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}

			string msg;
			bool isNormalEnd;
			string srcFileName = "";
			string destFileName = "";

			// The source comes from an open dialog and the new file from a save dialog; identical
			// paths are refused before anything is converted.
			srcFileName = AwFileDialog.GetOpenFileName("Source Data File" , "" , "Data File (*.mdb)|*.mdb");
			if (srcFileName == "")
			{
				return;
			}
			destFileName = AwFileDialog.GetSaveFileName("New Data File", "", "", "Data File (*.mdb)|*.mdb");
			if (destFileName == "")
			{
				return;
			}
			if (srcFileName == destFileName)
			{
				msg = "Data file selection is not right." + "    ";
				MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
				return;
			}

			// Setting the Wait cursor.
			Cursor.Current = Cursors.WaitCursor;
			// Converting the Design master.
			awDao.ConvertToDesignMaster(srcFileName);
			// Creating a new data file (Replica).
			isNormalEnd = awDao.MakeReplica(srcFileName, destFileName);
			// Only MakeReplica's result is counted. The ConvertToDesignMaster call above is not
			// checked, so the message depends on the replica step alone.
			awBoolCount.AddValue(isNormalEnd);
			
			// Setting the Default cursor.
			Cursor.Current = Cursors.Default;
			
			if (awBoolCount.FalseCount == 0)
			{
				msg = "Replica was created." + "    ";
			}
			else
			{
                msg = "An error occurred." + "    ";
			}
			MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information);
		}
		/// <summary>
		/// Processing when file [?????] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileCreateZipCode_Click(object sender, System.EventArgs e)
		{
		}
		/// <summary>
		/// Processing when file [Exit] is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuFileExit_Click(object sender, System.EventArgs e)
		{
			// Close raises FormMain_Closing, which saves the window position and deletes the temp
			// file.
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}
			Close();
		}
		/// <summary>
		/// Processing when the edit menu of the personal data are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuEditPsn_Click(object sender, System.EventArgs e)
		{
			// A new FormEditPsn is built on every click, but showMdiChild shows it only when no
			// child with the same name and a null tag is open.
			FormEditPsn formEditPsn = new FormEditPsn();
			showMdiChild(formEditPsn, null);
		}
		/// <summary>
		/// Processing when edit menu of item 1 are selected.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuEditItm1_Click(object sender, System.EventArgs e)
		{
			// The code "201" matches a row seeded by createNewDataFile. Tag "1" keeps this window
			// separate from the ones for items 2 and 3, which use "202" with "2" and "203" with
			// "3".
			FormEditItm formEditItm = new FormEditItm("201");
			showMdiChild(formEditItm, "1");
		}
		/// <summary>
		/// Processing when edit menu of item 2 are selected.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuEditItm2_Click(object sender, System.EventArgs e)
		{
			FormEditItm formEditItm = new FormEditItm("202");
			showMdiChild(formEditItm, "2");
		}
		/// <summary>
		/// Processing when edit menu of item 3 are selected.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuEditItm3_Click(object sender, System.EventArgs e)
		{
			FormEditItm formEditItm = new FormEditItm("203");
			showMdiChild(formEditItm, "3");
		}
		/// <summary>
		/// Processing when preview menu of the personal data are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuPreview01_Click(object sender, System.EventArgs e)
		{
			// With a null tag, only one such preview window is kept open at a time.
			FormPrv01 formPrv01 = new FormPrv01("");
			showMdiChild(formPrv01, null);
		}
		/// <summary>
		/// Processing when preview menu of data list by item 1 are selected.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuPreview02_Click(object sender, System.EventArgs e)
		{
			// Same code and tag pairing as the item editors: "201" with "1", "202" with "2", "203"
			// with "3".
			FormPrv02 formPrv02 = new FormPrv02("201" , "");
			showMdiChild(formPrv02, "1");
		}
		/// <summary>
		/// Processing when preview menu of data list by item 2 are selected.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuPreview03_Click(object sender, System.EventArgs e)
		{
			FormPrv02 formPrv02 = new FormPrv02("202" , "");
			showMdiChild(formPrv02, "2");
		}
		/// <summary>
		/// Processing when preview menu of data list by item 3 are selected.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuPreview04_Click(object sender, System.EventArgs e)
		{
			FormPrv02 formPrv02 = new FormPrv02("203" , "");
			showMdiChild(formPrv02, "3");
		}
		/// <summary>
		/// Processing when setup menu of editor are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuSetupEditor_Click(object sender, System.EventArgs e)
		{
			// Children are closed first. Afterwards setupTitleBar reads the editor name from
			// itmtbl again, so the title shows the name as stored once the dialog closes.
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}
			FormDlgSetupEditor formDlgSetupEditor = new FormDlgSetupEditor();
			formDlgSetupEditor.ShowDialog(this);

			setupTitleBar();
		}
		/// <summary>
		/// Processing when setup menu of password are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuSetupPassword_Click(object sender, System.EventArgs e)
		{
			if (!AwFormUtility.CloseMdiChildren(this))
			{
				return;
			}

			// Both current passwords are read inside one Open and Close, so the calls pass false,
			// and are handed to the dialog.
			AwDbData awDbData = new AwDbData(AppCommon.SrcFileName);
			awDbData.Open();
			string sql = "SELECT stm_password1 FROM stmtbl";
			string crntPw1 = awDbData.ExecuteScalar(sql, false).ToString();
			sql = "SELECT stm_password2 FROM stmtbl";
			string crntPw2 = awDbData.ExecuteScalar(sql, false).ToString();
			awDbData.Close();

			FormDlgSetupPW formDlgSetupPW = new FormDlgSetupPW(crntPw1, crntPw2);
			formDlgSetupPW.ShowDialog(this);

			if (formDlgSetupPW.DialogResult == DialogResult.OK)
			{
				AwBoolCount awBoolCount = new AwBoolCount();
				// The same AwDbData object is opened again for the writes. Neither UPDATE has a
				// WHERE, so each sets its column on every stmtbl row, and the input goes through
				// quoteSql. The message reflects the Open and both updates.
				awBoolCount.AddValue(awDbData.Open());
				sql = "UPDATE stmtbl SET stm_password1 = '" + quoteSql(formDlgSetupPW.GeneralNewPassword) + "'";
				awBoolCount.AddValue(awDbData.Execute(sql, false));
				sql = "UPDATE stmtbl SET stm_password2 = '" + quoteSql(formDlgSetupPW.AdminNewPassword) + "'";
				awBoolCount.AddValue(awDbData.Execute(sql, false));
				awDbData.Close();

				string msg;
				if (awBoolCount.FalseCount == 0)
				{
					msg = "Password of data file was set." + "    ";
				}
				else
				{
					msg = "An error occurred." + "    ";
				}
				MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
			}
		}
		/// <summary>
		/// Processing when help menu of readme are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuHelpReadme_Click(object sender, System.EventArgs e)
		{
			try
			{
				// Process.Start opens the text file with its associated program; any failure, not
				// only a missing file, ends in the not-found message.
				System.Diagnostics.Process.Start(Application.StartupPath + "\\Readme_En.txt");
			}
			catch 
			{
				string msg;

				msg = "Readme file is not found." + "    ";
				MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
			}
		}
		/// <summary>
		/// Processing when help menu of update check is seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuHelpUpdateCheck_Click(object sender, System.EventArgs e)
		{
			string msg;
			string uuiFile;
			string uuiURL;

			// The name is AppValue.UpdateCheckId in lower case plus .txt; it serves as both the
			// download name and the local copy name in the start-up folder.
			uuiFile = AppValue.UpdateCheckId.ToString().ToLower() + ".txt";

			// Any copy at localPath is deleted before the download and again after the check,
			// whatever its outcome.
			string localPath = Application.StartupPath + "\\" + uuiFile;
			uuiURL = "http://www.telsano.example/en/update/" + uuiFile;

			Cursor.Current = Cursors.WaitCursor;

			// Delete update message file.
			File.Delete(localPath);

			// Both handles start null so the finally block closes only what was actually opened,
			// whichever step throws.
			HttpWebResponse hwResponse = null;
			FileStream fs = null;
			try
			{
				HttpWebRequest hwRequest = (HttpWebRequest)WebRequest.Create(uuiURL);
				hwResponse = (HttpWebResponse)hwRequest.GetResponse();

				Stream ns = hwResponse.GetResponseStream();
				fs = new FileStream(localPath, FileMode.Create, FileAccess.Write);
				int nextByte;
				while(true)
				{
					// The response is copied one byte at a time until ReadByte returns -1 at the
					// end of the stream.
					nextByte = ns.ReadByte();
					if (nextByte == -1)
					{
						break;
					}
					fs.WriteByte(Convert.ToByte(nextByte));
				}
				fs.Close();
				ns.Close();

				// The downloaded copy is read as a settings file with section Data and keys Date,
				// Version, URL and Message.
				AwIni awIni = new AwIni(localPath);

				string strReleaseDate = awIni.GetValue("Data", "Date", "");
				string strReleaseVersion = awIni.GetValue("Data", "Version", "");
				string strReleaseURL = awIni.GetValue("Data", "URL", "");
				string strReleaseMessage = awIni.GetValue("Data", "Message", "");

				Version progVersion = new Version(Application.ProductVersion);
				Version relsVersion = new Version(strReleaseVersion);
				int iCompare = progVersion.CompareTo(relsVersion);
				if (0 <= iCompare)
				{
					msg = "This software is the latest." + "      ";
					MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information);
				}
				else
				{
					msg = "The latest release was found." + "      \r\n\r\n";
					msg += "Updated Date: " + strReleaseDate + "\r\n";
					msg += "Latest Version: " + relsVersion.ToString();
					if (strReleaseMessage != "")
					{
						msg += "\r\n\r\n";
						msg += strReleaseMessage;
					}
					if (strReleaseURL != "")
					{
						msg += "\r\n\r\n";
						msg += "Do you download?" + "      ";
						DialogResult dlgRes = MessageBox.Show(msg , "Confirmation", MessageBoxButtons.YesNo , MessageBoxIcon.Information );
						if (dlgRes == DialogResult.Yes)
						{
							try
							{
								Uri releaseUri = new Uri(strReleaseURL);
								// Only an absolute http or https address is passed to the shell.
								// Other schemes are skipped, and a malformed address is swallowed
								// by the empty catch.
								if (releaseUri.Scheme == Uri.UriSchemeHttp || releaseUri.Scheme == Uri.UriSchemeHttps)
								{
									System.Diagnostics.Process.Start(releaseUri.AbsoluteUri);
								}
							}
							catch
							{
							}						
						}
					}
					else
					{
						MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information );
					}
				}
			}
			catch
			{
				// Any failure in download, parsing or comparison ends here with a single message.
				msg = "Can not confirm the latest release." + "      \r\n";
				MessageBox.Show(msg , "Confirmation", MessageBoxButtons.OK , MessageBoxIcon.Information );
			}
			finally
			{
				// fs may already be closed on the normal path, and closing it again does no harm;
				// the response is closed on every path.
				if (fs != null)
				{
					fs.Close();
				}
				if (hwResponse != null)
				{
					hwResponse.Close();
				}
			}

			// Delete update message file.
			File.Delete(localPath);

			Cursor.Current = Cursors.Default;
		}
		/// <summary>
		/// Processing when help menu of Telsano website are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuHelpWebsite_Click(object sender, System.EventArgs e)
		{
			try
			{
				// A failure to start the browser is ignored without a message.
				System.Diagnostics.Process.Start("http://www.telsano.example/en/");
			}
			catch
			{
			}
		}
		/// <summary>
		/// Processing when help menu of about are seleceted.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void menuHelpAbout_Click(object sender, System.EventArgs e)
		{
			// Shown modally over this window, so the main form stays blocked until the dialog
			// closes.
			FormDlgAbout formDlgAbout = new FormDlgAbout();
			formDlgAbout.ShowDialog(this);
		}
		/// <summary>
		/// Processing when a tool button is clicked.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void toolBar1_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// Update repaints the pressed button before a possibly long handler runs. The clicked
			// button's index selects the handler, so reordering Buttons in InitializeComponent
			// changes what each button does; the handlers get null sender and args and do not read
			// them.
			toolBar1.Update();
			switch (toolBar1.Buttons.IndexOf(e.Button))
			{
				case 0:		// Open - Login
				{
					menuFileOpen_Click(null, null);
					break;
				}
				case 1:		// Personal data
				{
					menuEditPsn_Click(null, null);
					break;
				}
				case 2:		// Help
				{
					menuHelpReadme_Click(null, null);
					break;
				}
			}
		}
		#endregion
	}
}
