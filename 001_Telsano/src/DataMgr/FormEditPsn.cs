/*
 * Edits person records: setupData binds the navigator component to the psntbl table, adds computed
 * columns to the resulting DataView, and binds the navigator list and every field control to that
 * view. The navigator's request events are handled here to stamp the editor id and time on the
 * current row and to assign ids to new rows. Its completion events refresh which controls are
 * enabled. Toolbar and preview actions first save the current row through UpdateCurrentRow and
 * stop if that does not complete, then open a search dialog or preview windows, or write a CSV
 * file. _dv stays null until setupData runs from Load, so every handler that reads it depends on
 * Load having run first.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using System.Data;
using Telsano.Data;
using Telsano.IO;
using Telsano.Setting;
using Telsano.Utility;

namespace DataMgr
{
	/// <summary>
	/// Window that shows one person record at a time, with a list of all records on the left and
	/// the editable fields on the right.
	/// </summary>
	public class FormEditPsn : System.Windows.Forms.Form
	{
		/// <summary>
		/// Navigator that owns the data binding, row movement, saving and search for psntbl; _dv is
		/// taken from its View.
		/// </summary>
		private Telsano.Data.AwDbNavigate awDbNavigate1;
		private System.Windows.Forms.ListBox listNavigate;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.TextBox textZip;
		private System.Windows.Forms.TextBox textName1;
		private System.Windows.Forms.TextBox textId;
		private System.Windows.Forms.TextBox textName2;
		private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.Panel panel2;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.ToolBar toolBar1;
		private System.Windows.Forms.ToolBarButton toolBarButton1;
		private System.Windows.Forms.ToolBarButton toolBarButton2;
		private System.Windows.Forms.ToolBarButton toolBarButton3;
		private System.Windows.Forms.ImageList imageList1;
		private System.Windows.Forms.Panel panelToolBar;
		private System.Windows.Forms.ComboBox comboItem1;
		private System.Windows.Forms.TextBox textAddress1;
		private System.Windows.Forms.ComboBox comboItem2;
		private System.Windows.Forms.ComboBox comboItem3;
		private System.Windows.Forms.Button buttonGetZip;
		private System.Windows.Forms.Button buttonGetAddress;
		private System.Windows.Forms.Button buttonMail1;
		private System.Windows.Forms.Button buttonMail2;
		private System.Windows.Forms.Button buttonWeb;
		private System.Windows.Forms.ComboBox comboEditor;
		private System.Windows.Forms.TextBox textOther;
		private System.Windows.Forms.TextBox textTimestamp;
		private System.Windows.Forms.TextBox textTelephone1;
		private System.Windows.Forms.TextBox textTelephone2;
		private System.Windows.Forms.TextBox textTelephone3;
		private System.Windows.Forms.TextBox textMail1;
		private System.Windows.Forms.TextBox textMail2;
		private System.Windows.Forms.TextBox textWeb;
		private System.Windows.Forms.TextBox textAddress2;
		private System.Windows.Forms.ContextMenu contextMenu1;
		private System.Windows.Forms.MenuItem menuPreview01;
		private System.Windows.Forms.MenuItem menuPreview02;
		private System.Windows.Forms.MenuItem menuPreview03;
		private System.Windows.Forms.MenuItem menuPreview04;
		private System.Windows.Forms.Label labelTelephone3;
		private System.Windows.Forms.Label labelTelephone2;
		private System.Windows.Forms.Label labelItem2;
		private System.Windows.Forms.Label labelItem3;
		private System.Windows.Forms.Label labelOther;
		private System.Windows.Forms.Label labelTimestamp;
		private System.Windows.Forms.Label labelTelephone1;
		private System.Windows.Forms.Label labelItem1;
		private System.Windows.Forms.Label labelId;
		private System.Windows.Forms.Label labelWeb;
		private System.Windows.Forms.Label labelMail2;
		private System.Windows.Forms.Label labelMail1;
		private System.Windows.Forms.Label labelAddress;
		private System.Windows.Forms.Label labelZip;
		private System.Windows.Forms.Label labelEditor;
		private System.Windows.Forms.Label labelName1;
		private System.Windows.Forms.Label labelName2;
		private System.Windows.Forms.ToolBarButton toolBarButton4;

		/// <summary>
		/// Set when an item combo loses focus, and cleared once a Search request has pushed that
		/// value into the data with an Update.
		/// </summary>
		private bool _comboValueChanged = false;
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// The navigator's view of psntbl that every bound control, the list, the CSV export and
		/// the preview filters read from.
		/// </summary>
		private System.Data.DataView _dv;

		public FormEditPsn()
		{
			// This call is required by the Windows(TM) Form Designer.
			InitializeComponent();
		}

		protected override void Dispose( bool disposing )
		{
			// Releases the container's components, such as the tooltip and image list, only on an
			// explicit Dispose, not from the finalizer.
			if( disposing )
			{
				if( components != null )
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FormEditPsn));
			this.panel2 = new System.Windows.Forms.Panel();
			this.listNavigate = new System.Windows.Forms.ListBox();
			this.comboItem1 = new System.Windows.Forms.ComboBox();
			this.labelTelephone3 = new System.Windows.Forms.Label();
			this.labelTelephone2 = new System.Windows.Forms.Label();
			this.labelItem2 = new System.Windows.Forms.Label();
			this.labelItem3 = new System.Windows.Forms.Label();
			this.labelOther = new System.Windows.Forms.Label();
			this.textOther = new System.Windows.Forms.TextBox();
			this.labelTimestamp = new System.Windows.Forms.Label();
			this.textTimestamp = new System.Windows.Forms.TextBox();
			this.labelTelephone1 = new System.Windows.Forms.Label();
			this.textZip = new System.Windows.Forms.TextBox();
			this.textName1 = new System.Windows.Forms.TextBox();
			this.textId = new System.Windows.Forms.TextBox();
			this.textName2 = new System.Windows.Forms.TextBox();
			this.labelName1 = new System.Windows.Forms.Label();
			this.labelItem1 = new System.Windows.Forms.Label();
			this.labelId = new System.Windows.Forms.Label();
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.buttonGetZip = new System.Windows.Forms.Button();
			this.buttonGetAddress = new System.Windows.Forms.Button();
			this.buttonMail1 = new System.Windows.Forms.Button();
			this.buttonMail2 = new System.Windows.Forms.Button();
			this.buttonWeb = new System.Windows.Forms.Button();
			this.panel1 = new System.Windows.Forms.Panel();
			this.panel3 = new System.Windows.Forms.Panel();
			this.labelWeb = new System.Windows.Forms.Label();
			this.labelMail2 = new System.Windows.Forms.Label();
			this.labelMail1 = new System.Windows.Forms.Label();
			this.labelName2 = new System.Windows.Forms.Label();
			this.labelAddress = new System.Windows.Forms.Label();
			this.labelZip = new System.Windows.Forms.Label();
			this.comboEditor = new System.Windows.Forms.ComboBox();
			this.labelEditor = new System.Windows.Forms.Label();
			this.textAddress1 = new System.Windows.Forms.TextBox();
			this.comboItem2 = new System.Windows.Forms.ComboBox();
			this.comboItem3 = new System.Windows.Forms.ComboBox();
			this.textTelephone1 = new System.Windows.Forms.TextBox();
			this.textTelephone2 = new System.Windows.Forms.TextBox();
			this.textTelephone3 = new System.Windows.Forms.TextBox();
			this.textMail1 = new System.Windows.Forms.TextBox();
			this.textMail2 = new System.Windows.Forms.TextBox();
			this.textWeb = new System.Windows.Forms.TextBox();
			this.textAddress2 = new System.Windows.Forms.TextBox();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.panelToolBar = new System.Windows.Forms.Panel();
			this.toolBar1 = new System.Windows.Forms.ToolBar();
			this.toolBarButton1 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton2 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton3 = new System.Windows.Forms.ToolBarButton();
			this.contextMenu1 = new System.Windows.Forms.ContextMenu();
			this.menuPreview01 = new System.Windows.Forms.MenuItem();
			this.menuPreview02 = new System.Windows.Forms.MenuItem();
			this.menuPreview03 = new System.Windows.Forms.MenuItem();
			this.menuPreview04 = new System.Windows.Forms.MenuItem();
			this.toolBarButton4 = new System.Windows.Forms.ToolBarButton();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.awDbNavigate1 = new Telsano.Data.AwDbNavigate();
			this.panel2.SuspendLayout();
			this.panel1.SuspendLayout();
			this.panel3.SuspendLayout();
			this.panelToolBar.SuspendLayout();
			this.SuspendLayout();
			// 
			// panel2
			// 
			this.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel2.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.listNavigate});
			this.panel2.Dock = System.Windows.Forms.DockStyle.Left;
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(203, 466);
			this.panel2.TabIndex = 0;
			// 
			// listNavigate
			// 
			this.listNavigate.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right));
			this.listNavigate.ItemHeight = 12;
			this.listNavigate.Location = new System.Drawing.Point(15, 15);
			this.listNavigate.Name = "listNavigate";
			this.listNavigate.ScrollAlwaysVisible = true;
			this.listNavigate.Size = new System.Drawing.Size(173, 436);
			this.listNavigate.TabIndex = 0;
			this.listNavigate.TabStop = false;
			this.listNavigate.Tag = "";
			// 
			// comboItem1
			// 
			this.comboItem1.Location = new System.Drawing.Point(109, 290);
			this.comboItem1.MaxDropDownItems = 20;
			this.comboItem1.Name = "comboItem1";
			this.comboItem1.Size = new System.Drawing.Size(150, 20);
			this.comboItem1.TabIndex = 29;
			this.comboItem1.Leave += new System.EventHandler(this.comboData_Leave);
			// 
			// labelTelephone3
			// 
			this.labelTelephone3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelTelephone3.Location = new System.Drawing.Point(15, 190);
			this.labelTelephone3.Name = "labelTelephone3";
			this.labelTelephone3.Size = new System.Drawing.Size(90, 19);
			this.labelTelephone3.TabIndex = 17;
			this.labelTelephone3.Text = "Phone 3";
			this.labelTelephone3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelTelephone2
			// 
			this.labelTelephone2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelTelephone2.Location = new System.Drawing.Point(15, 165);
			this.labelTelephone2.Name = "labelTelephone2";
			this.labelTelephone2.Size = new System.Drawing.Size(90, 19);
			this.labelTelephone2.TabIndex = 15;
			this.labelTelephone2.Text = "Phone 2";
			this.labelTelephone2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelItem2
			// 
			this.labelItem2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelItem2.Location = new System.Drawing.Point(15, 316);
			this.labelItem2.Name = "labelItem2";
			this.labelItem2.Size = new System.Drawing.Size(90, 18);
			this.labelItem2.TabIndex = 30;
			this.labelItem2.Text = "Item 2";
			this.labelItem2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelItem3
			// 
			this.labelItem3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelItem3.Location = new System.Drawing.Point(15, 341);
			this.labelItem3.Name = "labelItem3";
			this.labelItem3.Size = new System.Drawing.Size(90, 19);
			this.labelItem3.TabIndex = 32;
			this.labelItem3.Text = "Item 3";
			this.labelItem3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelOther
			// 
			this.labelOther.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelOther.Location = new System.Drawing.Point(15, 365);
			this.labelOther.Name = "labelOther";
			this.labelOther.Size = new System.Drawing.Size(90, 60);
			this.labelOther.TabIndex = 34;
			this.labelOther.Text = "Others";
			this.labelOther.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// textOther
			// 
			this.textOther.Location = new System.Drawing.Point(109, 365);
			this.textOther.Multiline = true;
			this.textOther.Name = "textOther";
			this.textOther.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textOther.Size = new System.Drawing.Size(375, 60);
			this.textOther.TabIndex = 35;
			this.textOther.Text = "";
			// 
			// labelTimestamp
			// 
			this.labelTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelTimestamp.Location = new System.Drawing.Point(265, 432);
			this.labelTimestamp.Name = "labelTimestamp";
			this.labelTimestamp.Size = new System.Drawing.Size(90, 19);
			this.labelTimestamp.TabIndex = 38;
			this.labelTimestamp.Text = "Edit Date";
			this.labelTimestamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// textTimestamp
			// 
			this.textTimestamp.BackColor = System.Drawing.SystemColors.Window;
			this.textTimestamp.ForeColor = System.Drawing.SystemColors.WindowText;
			this.textTimestamp.Location = new System.Drawing.Point(358, 432);
			this.textTimestamp.Name = "textTimestamp";
			this.textTimestamp.ReadOnly = true;
			this.textTimestamp.Size = new System.Drawing.Size(125, 19);
			this.textTimestamp.TabIndex = 39;
			this.textTimestamp.TabStop = false;
			this.textTimestamp.Text = "";
			// 
			// labelTelephone1
			// 
			this.labelTelephone1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelTelephone1.Location = new System.Drawing.Point(15, 140);
			this.labelTelephone1.Name = "labelTelephone1";
			this.labelTelephone1.Size = new System.Drawing.Size(90, 19);
			this.labelTelephone1.TabIndex = 13;
			this.labelTelephone1.Text = "Phone 1";
			this.labelTelephone1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// textZip
			// 
			this.textZip.Location = new System.Drawing.Point(109, 65);
			this.textZip.Name = "textZip";
			this.textZip.Size = new System.Drawing.Size(150, 19);
			this.textZip.TabIndex = 7;
			this.textZip.Text = "";
			// 
			// textName1
			// 
			this.textName1.Location = new System.Drawing.Point(109, 40);
			this.textName1.Name = "textName1";
			this.textName1.Size = new System.Drawing.Size(150, 19);
			this.textName1.TabIndex = 3;
			this.textName1.Tag = "";
			this.textName1.Text = "";
			// 
			// textId
			// 
			this.textId.BackColor = System.Drawing.SystemColors.Window;
			this.textId.Location = new System.Drawing.Point(109, 15);
			this.textId.Name = "textId";
			this.textId.ReadOnly = true;
			this.textId.Size = new System.Drawing.Size(150, 19);
			this.textId.TabIndex = 1;
			this.textId.TabStop = false;
			this.textId.Tag = "";
			this.textId.Text = "";
			// 
			// textName2
			// 
			this.textName2.Location = new System.Drawing.Point(333, 40);
			this.textName2.Name = "textName2";
			this.textName2.Size = new System.Drawing.Size(150, 19);
			this.textName2.TabIndex = 5;
			this.textName2.Tag = "";
			this.textName2.Text = "";
			// 
			// labelName1
			// 
			this.labelName1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelName1.Location = new System.Drawing.Point(15, 40);
			this.labelName1.Name = "labelName1";
			this.labelName1.Size = new System.Drawing.Size(90, 19);
			this.labelName1.TabIndex = 2;
			this.labelName1.Text = "Name";
			this.labelName1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelItem1
			// 
			this.labelItem1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelItem1.Location = new System.Drawing.Point(15, 291);
			this.labelItem1.Name = "labelItem1";
			this.labelItem1.Size = new System.Drawing.Size(90, 18);
			this.labelItem1.TabIndex = 28;
			this.labelItem1.Text = "Item 1";
			this.labelItem1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelId
			// 
			this.labelId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelId.Location = new System.Drawing.Point(15, 15);
			this.labelId.Name = "labelId";
			this.labelId.Size = new System.Drawing.Size(90, 19);
			this.labelId.TabIndex = 0;
			this.labelId.Text = "ID";
			this.labelId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// buttonGetZip
			// 
			this.buttonGetZip.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonGetZip.Location = new System.Drawing.Point(263, 64);
			this.buttonGetZip.Name = "buttonGetZip";
			this.buttonGetZip.Size = new System.Drawing.Size(60, 21);
			this.buttonGetZip.TabIndex = 8;
			this.buttonGetZip.TabStop = false;
			this.buttonGetZip.Text = "Get";
			this.toolTip1.SetToolTip(this.buttonGetZip, "");
			this.buttonGetZip.Click += new System.EventHandler(this.buttonGetZip_Click);
			// 
			// buttonGetAddress
			// 
			this.buttonGetAddress.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonGetAddress.Location = new System.Drawing.Point(423, 90);
			this.buttonGetAddress.Name = "buttonGetAddress";
			this.buttonGetAddress.Size = new System.Drawing.Size(60, 44);
			this.buttonGetAddress.TabIndex = 12;
			this.buttonGetAddress.TabStop = false;
			this.buttonGetAddress.Text = "Get";
			this.toolTip1.SetToolTip(this.buttonGetAddress, "");
			this.buttonGetAddress.Click += new System.EventHandler(this.buttonGetAddress_Click);
			// 
			// buttonMail1
			// 
			this.buttonMail1.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonMail1.Location = new System.Drawing.Point(423, 214);
			this.buttonMail1.Name = "buttonMail1";
			this.buttonMail1.Size = new System.Drawing.Size(60, 21);
			this.buttonMail1.TabIndex = 21;
			this.buttonMail1.TabStop = false;
			this.buttonMail1.Text = "Mailer";
			this.toolTip1.SetToolTip(this.buttonMail1, "Start Mailer");
			this.buttonMail1.Click += new System.EventHandler(this.buttonMail1_Click);
			// 
			// buttonMail2
			// 
			this.buttonMail2.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonMail2.Location = new System.Drawing.Point(423, 239);
			this.buttonMail2.Name = "buttonMail2";
			this.buttonMail2.Size = new System.Drawing.Size(60, 21);
			this.buttonMail2.TabIndex = 24;
			this.buttonMail2.TabStop = false;
			this.buttonMail2.Text = "Mailer";
			this.toolTip1.SetToolTip(this.buttonMail2, "Start Mailer");
			this.buttonMail2.Click += new System.EventHandler(this.buttonMail2_Click);
			// 
			// buttonWeb
			// 
			this.buttonWeb.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonWeb.Location = new System.Drawing.Point(423, 264);
			this.buttonWeb.Name = "buttonWeb";
			this.buttonWeb.Size = new System.Drawing.Size(60, 21);
			this.buttonWeb.TabIndex = 27;
			this.buttonWeb.TabStop = false;
			this.buttonWeb.Text = "Browser";
			this.toolTip1.SetToolTip(this.buttonWeb, "Start Browser");
			this.buttonWeb.Click += new System.EventHandler(this.buttonWeb_Click);
			// 
			// panel1
			// 
			this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right));
			this.panel1.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.panel3,
            this.splitter1,
            this.panel2});
			this.panel1.Location = new System.Drawing.Point(0, 24);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(704, 466);
			this.panel1.TabIndex = 2;
			// 
			// panel3
			// 
			this.panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel3.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.labelWeb,
            this.labelMail2,
            this.labelMail1,
            this.labelName2,
            this.labelAddress,
            this.labelZip,
            this.buttonGetZip,
            this.labelId,
            this.textZip,
            this.labelItem2,
            this.comboItem1,
            this.labelItem3,
            this.labelOther,
            this.textName1,
            this.textOther,
            this.labelTimestamp,
            this.textName2,
            this.textId,
            this.labelName1,
            this.textTimestamp,
            this.comboEditor,
            this.labelEditor,
            this.textAddress1,
            this.comboItem2,
            this.comboItem3,
            this.textTelephone1,
            this.textTelephone2,
            this.textTelephone3,
            this.textMail1,
            this.textMail2,
            this.textWeb,
            this.buttonGetAddress,
            this.buttonMail1,
            this.buttonMail2,
            this.buttonWeb,
            this.labelTelephone1,
            this.labelItem1,
            this.labelTelephone2,
            this.labelTelephone3,
            this.textAddress2});
			this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel3.Location = new System.Drawing.Point(205, 0);
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(499, 466);
			this.panel3.TabIndex = 2;
			// 
			// labelWeb
			// 
			this.labelWeb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelWeb.Location = new System.Drawing.Point(15, 265);
			this.labelWeb.Name = "labelWeb";
			this.labelWeb.Size = new System.Drawing.Size(90, 19);
			this.labelWeb.TabIndex = 25;
			this.labelWeb.Text = "Web";
			this.labelWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelMail2
			// 
			this.labelMail2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelMail2.Location = new System.Drawing.Point(15, 240);
			this.labelMail2.Name = "labelMail2";
			this.labelMail2.Size = new System.Drawing.Size(90, 19);
			this.labelMail2.TabIndex = 22;
			this.labelMail2.Text = "E-mail 2";
			this.labelMail2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelMail1
			// 
			this.labelMail1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelMail1.Location = new System.Drawing.Point(15, 215);
			this.labelMail1.Name = "labelMail1";
			this.labelMail1.Size = new System.Drawing.Size(90, 19);
			this.labelMail1.TabIndex = 19;
			this.labelMail1.Text = "E-mail 1";
			this.labelMail1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelName2
			// 
			this.labelName2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelName2.Location = new System.Drawing.Point(265, 40);
			this.labelName2.Name = "labelName2";
			this.labelName2.Size = new System.Drawing.Size(65, 19);
			this.labelName2.TabIndex = 4;
			this.labelName2.Text = "Nickname";
			this.labelName2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelAddress
			// 
			this.labelAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelAddress.Location = new System.Drawing.Point(16, 90);
			this.labelAddress.Name = "labelAddress";
			this.labelAddress.Size = new System.Drawing.Size(90, 44);
			this.labelAddress.TabIndex = 9;
			this.labelAddress.Text = "Address";
			this.labelAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelZip
			// 
			this.labelZip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelZip.Location = new System.Drawing.Point(16, 65);
			this.labelZip.Name = "labelZip";
			this.labelZip.Size = new System.Drawing.Size(90, 19);
			this.labelZip.TabIndex = 6;
			this.labelZip.Text = "Zip Code";
			this.labelZip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// comboEditor
			// 
			this.comboEditor.BackColor = System.Drawing.SystemColors.Window;
			this.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple;
			this.comboEditor.ForeColor = System.Drawing.SystemColors.WindowText;
			this.comboEditor.Location = new System.Drawing.Point(109, 431);
			this.comboEditor.Name = "comboEditor";
			this.comboEditor.Size = new System.Drawing.Size(150, 20);
			this.comboEditor.TabIndex = 37;
			this.comboEditor.TabStop = false;
			// 
			// labelEditor
			// 
			this.labelEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelEditor.Location = new System.Drawing.Point(15, 432);
			this.labelEditor.Name = "labelEditor";
			this.labelEditor.Size = new System.Drawing.Size(90, 19);
			this.labelEditor.TabIndex = 36;
			this.labelEditor.Text = "Editor";
			this.labelEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// textAddress1
			// 
			this.textAddress1.Location = new System.Drawing.Point(109, 90);
			this.textAddress1.Name = "textAddress1";
			this.textAddress1.Size = new System.Drawing.Size(310, 19);
			this.textAddress1.TabIndex = 10;
			this.textAddress1.Text = "";
			// 
			// comboItem2
			// 
			this.comboItem2.Location = new System.Drawing.Point(109, 315);
			this.comboItem2.MaxDropDownItems = 20;
			this.comboItem2.Name = "comboItem2";
			this.comboItem2.Size = new System.Drawing.Size(150, 20);
			this.comboItem2.TabIndex = 31;
			this.comboItem2.Leave += new System.EventHandler(this.comboData_Leave);
			// 
			// comboItem3
			// 
			this.comboItem3.Location = new System.Drawing.Point(109, 340);
			this.comboItem3.MaxDropDownItems = 20;
			this.comboItem3.Name = "comboItem3";
			this.comboItem3.Size = new System.Drawing.Size(150, 20);
			this.comboItem3.TabIndex = 33;
			this.comboItem3.Leave += new System.EventHandler(this.comboData_Leave);
			// 
			// textTelephone1
			// 
			this.textTelephone1.Location = new System.Drawing.Point(109, 140);
			this.textTelephone1.Name = "textTelephone1";
			this.textTelephone1.Size = new System.Drawing.Size(150, 19);
			this.textTelephone1.TabIndex = 14;
			this.textTelephone1.Text = "";
			// 
			// textTelephone2
			// 
			this.textTelephone2.Location = new System.Drawing.Point(109, 165);
			this.textTelephone2.Name = "textTelephone2";
			this.textTelephone2.Size = new System.Drawing.Size(150, 19);
			this.textTelephone2.TabIndex = 16;
			this.textTelephone2.Text = "";
			// 
			// textTelephone3
			// 
			this.textTelephone3.Location = new System.Drawing.Point(109, 190);
			this.textTelephone3.Name = "textTelephone3";
			this.textTelephone3.Size = new System.Drawing.Size(150, 19);
			this.textTelephone3.TabIndex = 18;
			this.textTelephone3.Text = "";
			// 
			// textMail1
			// 
			this.textMail1.Location = new System.Drawing.Point(109, 215);
			this.textMail1.Name = "textMail1";
			this.textMail1.Size = new System.Drawing.Size(310, 19);
			this.textMail1.TabIndex = 20;
			this.textMail1.Text = "";
			// 
			// textMail2
			// 
			this.textMail2.Location = new System.Drawing.Point(109, 240);
			this.textMail2.Name = "textMail2";
			this.textMail2.Size = new System.Drawing.Size(310, 19);
			this.textMail2.TabIndex = 23;
			this.textMail2.Text = "";
			// 
			// textWeb
			// 
			this.textWeb.Location = new System.Drawing.Point(109, 265);
			this.textWeb.Name = "textWeb";
			this.textWeb.Size = new System.Drawing.Size(310, 19);
			this.textWeb.TabIndex = 26;
			this.textWeb.Text = "";
			// 
			// textAddress2
			// 
			this.textAddress2.Location = new System.Drawing.Point(109, 115);
			this.textAddress2.Name = "textAddress2";
			this.textAddress2.Size = new System.Drawing.Size(310, 19);
			this.textAddress2.TabIndex = 11;
			this.textAddress2.Text = "";
			// 
			// splitter1
			// 
			this.splitter1.Enabled = false;
			this.splitter1.Location = new System.Drawing.Point(203, 0);
			this.splitter1.MinExtra = 300;
			this.splitter1.MinSize = 150;
			this.splitter1.Name = "splitter1";
			this.splitter1.Size = new System.Drawing.Size(2, 466);
			this.splitter1.TabIndex = 1;
			this.splitter1.TabStop = false;
			// 
			// panelToolBar
			// 
			this.panelToolBar.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.toolBar1});
			this.panelToolBar.Location = new System.Drawing.Point(489, 1);
			this.panelToolBar.Name = "panelToolBar";
			this.panelToolBar.Size = new System.Drawing.Size(174, 23);
			this.panelToolBar.TabIndex = 1;
			// 
			// toolBar1
			// 
			this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
            this.toolBarButton1,
            this.toolBarButton2,
            this.toolBarButton3,
            this.toolBarButton4});
			this.toolBar1.Divider = false;
			this.toolBar1.DropDownArrows = true;
			this.toolBar1.ImageList = this.imageList1;
			this.toolBar1.Name = "toolBar1";
			this.toolBar1.ShowToolTips = true;
			this.toolBar1.Size = new System.Drawing.Size(174, 23);
			this.toolBar1.TabIndex = 0;
			// Mono's flat ToolBar clicks the button last under the mouse on Return/Space even when it is
			// disabled (the edition check), so only enabled buttons reach the handler.
			this.toolBar1.ButtonClick += (sender, e) => { if (e.Button.Enabled) this.toolBar1_ButtonClick(sender, e); };
			// 
			// toolBarButton1
			// 
			this.toolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// toolBarButton2
			// 
			this.toolBarButton2.ImageIndex = 0;
			this.toolBarButton2.ToolTipText = "Search in Detail";
			// 
			// toolBarButton3
			// 
			this.toolBarButton3.DropDownMenu = this.contextMenu1;
			this.toolBarButton3.ImageIndex = 1;
			this.toolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton;
			this.toolBarButton3.ToolTipText = "Preview";
			// 
			// contextMenu1
			// 
			this.contextMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
            this.menuPreview01,
            this.menuPreview02,
            this.menuPreview03,
            this.menuPreview04});
			// 
			// menuPreview01
			// 
			this.menuPreview01.Index = 0;
			this.menuPreview01.Text = "&Personal Data List";
			this.menuPreview01.Click += new System.EventHandler(this.menuPreview01_Click);
			// 
			// menuPreview02
			// 
			this.menuPreview02.Index = 1;
			this.menuPreview02.Text = "List by Item &1";
			this.menuPreview02.Click += new System.EventHandler(this.menuPreview02_Click);
			// 
			// menuPreview03
			// 
			this.menuPreview03.Index = 2;
			this.menuPreview03.Text = "List by Item &2";
			this.menuPreview03.Click += new System.EventHandler(this.menuPreview03_Click);
			// 
			// menuPreview04
			// 
			this.menuPreview04.Index = 3;
			this.menuPreview04.Text = "List by Item &3";
			this.menuPreview04.Click += new System.EventHandler(this.menuPreview04_Click);
			// 
			// toolBarButton4
			// 
			this.toolBarButton4.ImageIndex = 2;
			this.toolBarButton4.ToolTipText = "CSV Output";
			// 
			// imageList1
			// 
			this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// awDbNavigate1
			// 
			this.awDbNavigate1.CurrentRowPosition = -1;
			this.awDbNavigate1.Name = "awDbNavigate1";
			this.awDbNavigate1.NavigateListBox = null;
			this.awDbNavigate1.RowCountDisplayText = "0";
			this.awDbNavigate1.RowNumberDisplayText = "0";
			this.awDbNavigate1.SearchColName = "";
			this.awDbNavigate1.SearchDisplayText = "";
			this.awDbNavigate1.Size = new System.Drawing.Size(704, 24);
			this.awDbNavigate1.SortEnabled = false;
			this.awDbNavigate1.SortText = "";
			this.awDbNavigate1.TabIndex = 0;
			this.awDbNavigate1.NavigateCompleted += new Telsano.Data.AwNavigateCompletedEventHandler(this.awDbNavigate1_NavigateCompleted);
			this.awDbNavigate1.NavigateRequested += new Telsano.Data.AwNavigateRequestedEventHandler(this.awDbNavigate1_NavigateRequested);
			// 
			// FormEditPsn
			// 
			this.AutoScale = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(704, 490);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.panel1,
            this.panelToolBar,
            this.awDbNavigate1});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.Name = "FormEditPsn";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Personal Data";
			this.Resize += new System.EventHandler(this.FormEditPsn_Resize);
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormEditPsn_Closing);
			this.Load += new System.EventHandler(this.FormEditPsn_Load);
			this.panel2.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.panel3.ResumeLayout(false);
			this.panelToolBar.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		private void setupData()
		{
			// Create a common data.
			AppCommon.LoadCommonData();

			// Create a data for data-bind.
			string sqlStr;
			// The subqueries turn each item id on the row into its display name and sort key, so
			// previews and the search column can use names without a join. Each subquery filters
			// on a fixed group value, so ids from one group never match names from another.
			sqlStr = "SELECT *, ";
			sqlStr += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, ";
			sqlStr += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, ";
			sqlStr += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, ";
			sqlStr += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, ";
			sqlStr += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, ";
			sqlStr += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, ";
			sqlStr += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor ";
			sqlStr += "FROM psntbl";
			// BindData must run before the lines below, because _dv and its table only exist after
			// it.
			awDbNavigate1.BindData(AppCommon.SrcFileName, "psntbl", sqlStr);

			// Browse the DataView.
			_dv = awDbNavigate1.View;

			//// Create a virtual SQL field.
			// psn_id
			DataColumn dataColumn1 = new DataColumn();
			dataColumn1.ColumnName = "x_psn_id";
			dataColumn1.DataType = System.Type.GetType("System.String");
			string expression1;
			expression1 = "psn_id1 + '-' + psn_id2";
			// Example: psn_id1 "7" and psn_id2 "00043" give "7-00043", the form shown in textId
			// and written as the first CSV column.
			dataColumn1.Expression = expression1;
			_dv.Table.Columns.Add(dataColumn1);

			// psn_address
			DataColumn dataColumn2 = new DataColumn();
			dataColumn2.ColumnName = "x_psn_address";
			dataColumn2.DataType = System.Type.GetType("System.String");
			string expression2;
			// ISNULL keeps a missing half of the address from turning the whole result into null.
			expression2 = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')";
			dataColumn2.Expression = expression2;
			_dv.Table.Columns.Add(dataColumn2);

			// psn_filter
			DataColumn dataColumn3 = new DataColumn();
			dataColumn3.ColumnName = "x_psn_filter";
			dataColumn3.DataType = System.Type.GetType("System.String");
			string expression3;
			// The search column has to be added after x_psn_id because its expression refers to
			// that column; each part is joined with a space so search text can match any field.
			expression3 = "x_psn_id";
			expression3 += " + ' ' + ISNULL(psn_name1, '')";
			expression3 += " + ' ' + ISNULL(psn_name2, '')";
			expression3 += " + ' ' + ISNULL(psn_zip, '')";
			expression3 += " + ' ' + ISNULL(psn_address1, '')";
			expression3 += " + ' ' + ISNULL(psn_address2, '')";
			expression3 += " + ' ' + ISNULL(psn_phone1, '')";
			expression3 += " + ' ' + ISNULL(psn_phone2, '')";
			expression3 += " + ' ' + ISNULL(psn_phone3, '')";
			expression3 += " + ' ' + ISNULL(psn_mail1, '')";
			expression3 += " + ' ' + ISNULL(psn_mail2, '')";
			expression3 += " + ' ' + ISNULL(psn_website, '')";
			expression3 += " + ' ' + ISNULL(x_psn_itm1, '')";
			expression3 += " + ' ' + ISNULL(x_psn_itm2, '')";
			expression3 += " + ' ' + ISNULL(x_psn_itm3, '')";
			expression3 += " + ' ' + ISNULL(psn_other, '')";
			expression3 += " + ' ' + ISNULL(x_psn_editor, '')";
			dataColumn3.Expression = expression3;
			_dv.Table.Columns.Add( dataColumn3 );

			// Set the Default values.
			_dv.Table.Columns["psn_name1"].DefaultValue = "";
			// These defaults give new rows empty strings instead of DBNull, so the bound text
			// boxes and the filter expression start from "" rather than null.
			_dv.Table.Columns["psn_name2"].DefaultValue = "";
			_dv.Table.Columns["psn_zip"].DefaultValue = "";
			_dv.Table.Columns["psn_address1"].DefaultValue = "";
			_dv.Table.Columns["psn_address2"].DefaultValue = "";
			_dv.Table.Columns["psn_phone1"].DefaultValue = "";
			_dv.Table.Columns["psn_phone2"].DefaultValue = "";
			_dv.Table.Columns["psn_phone3"].DefaultValue = "";
			_dv.Table.Columns["psn_mail1"].DefaultValue = "";
			_dv.Table.Columns["psn_mail2"].DefaultValue = "";
			_dv.Table.Columns["psn_website"].DefaultValue = "";
			// Item ids default to "0", so a new row starts with that id in each item combo.
			_dv.Table.Columns["psn_itm1_id"].DefaultValue = "0";
			_dv.Table.Columns["psn_itm2_id"].DefaultValue = "0";
			_dv.Table.Columns["psn_itm3_id"].DefaultValue = "0";
			_dv.Table.Columns["psn_other"].DefaultValue = "";
			_dv.Table.Columns["psn_editor_id"].DefaultValue = "";

			// Setting the DbNavigate.
			awDbNavigate1.SearchColName = "x_psn_filter";
			// Rows are listed by name, and rows with the same name are ordered by x_psn_id.
			awDbNavigate1.SortText = "psn_name1, x_psn_id";
			// Passing the list box lets the navigator move it together with its own row position.
			awDbNavigate1.NavigateListBox = listNavigate;

			// Setting the listNavigate.
			listNavigate.DataSource = _dv;
			listNavigate.DisplayMember = "psn_name1";

			// Setting the bind fields.
			textId.DataBindings.Add( "Text", _dv, "x_psn_id" );
			textName1.DataBindings.Add( "Text", _dv, "psn_name1" );
			textName2.DataBindings.Add( "Text", _dv, "psn_name2" );
			textZip.DataBindings.Add( "Text", _dv, "psn_zip" );
			textAddress1.DataBindings.Add( "Text", _dv, "psn_address1" );
			textAddress2.DataBindings.Add( "Text", _dv, "psn_address2" );
			textTelephone1.DataBindings.Add( "Text", _dv, "psn_phone1" );
			textTelephone2.DataBindings.Add( "Text", _dv, "psn_phone2" );
			textTelephone3.DataBindings.Add( "Text", _dv, "psn_phone3" );
			textMail1.DataBindings.Add( "Text", _dv, "psn_mail1" );
			textMail2.DataBindings.Add( "Text", _dv, "psn_mail2" );
			textWeb.DataBindings.Add( "Text", _dv, "psn_website" );
			textOther.DataBindings.Add( "Text", _dv, "psn_other" );
			textTimestamp.DataBindings.Add( "Text", _dv, "psn_timestamp" );
			// Combos bind SelectedValue, not Text, so the row stores the id column while the list
			// shows the matching name.
			comboItem1.DataBindings.Add( "SelectedValue", _dv, "psn_itm1_id" );
			comboItem2.DataBindings.Add( "SelectedValue", _dv, "psn_itm2_id" );
			comboItem3.DataBindings.Add( "SelectedValue", _dv, "psn_itm3_id" );
			comboEditor.DataBindings.Add( "SelectedValue", _dv, "psn_editor_id" );

			// Assign the data to combobox for reference.
			DataViewManager dataViewManager1 = new DataViewManager(AppCommon.CommonDs);
			comboItem1.DataSource = dataViewManager1.CreateDataView(AppCommon.CommonDs.Tables["dtItm1"]);
			comboItem1.ValueMember = "itm_id2";
			comboItem1.DisplayMember = "itm_name1";
			comboItem2.DataSource = dataViewManager1.CreateDataView(AppCommon.CommonDs.Tables["dtItm2"]);
			comboItem2.ValueMember = "itm_id2";
			comboItem2.DisplayMember = "itm_name1";
			comboItem3.DataSource = dataViewManager1.CreateDataView(AppCommon.CommonDs.Tables["dtItm3"]);
			comboItem3.ValueMember = "itm_id2";
			comboItem3.DisplayMember = "itm_name1";
			comboEditor.DataSource = dataViewManager1.CreateDataView(AppCommon.CommonDs.Tables["dtEditor"]);
			comboEditor.ValueMember = "itm_id2";
			comboEditor.DisplayMember = "itm_name1";
			// .NET pushes the current row's value again once a combo's list is set, Mono does not.
			foreach (ComboBox comboBox in new ComboBox[] { comboItem1, comboItem2, comboItem3, comboEditor })
				comboBox.DataBindings["SelectedValue"].ReadValue();
		}

		/// <summary>
		/// Builds the next psn_id2 for the current editor: it reads the largest psn_id2 stored
		/// under that editor's psn_id1 and adds one, with a floor of 1. Examples: no rows gives
		/// "00001", a maximum of 42 gives "00043", and a maximum of 0 gives "00001". The "00000"
		/// format pads to at least five digits but does not cut longer values, so a maximum of
		/// 99999 gives "100000".
		/// </summary>
		private string getNewId()
		{
			int ret_cnt = 1;

			// Create an AwDbData object.
			AwDbData dbData1 = new AwDbData(AppCommon.SrcFileName);

			// Create a SQL.
			string sqlStr;
			sqlStr = "SELECT MAX(psn_id2) ";
			sqlStr += "FROM psntbl ";
			// Single quotes in the editor id are doubled so the value stays inside the SQL string
			// literal.
			sqlStr += "WHERE psn_id1 = '" + AppCommon.EditorId.ToString().Replace("'", "''") + "'";

			// Run the SQL.
			object dbVal = dbData1.ExecuteScalar(sqlStr, true);
			int dbVal_int;
			if (dbVal == System.DBNull.Value)
			{
				ret_cnt = ret_cnt;
			} 
			else 
			{
				dbVal_int = System.Convert.ToInt32(dbVal);
				if (dbVal_int < ret_cnt) 
				{
					ret_cnt = ret_cnt;
				} 
				else 
				{
					ret_cnt = dbVal_int + 1;
				}
			}

			// Return the value.
			return ret_cnt.ToString("00000");
		}

		private bool checkDataForDelete()
		{
			return true;
		}

		/// <summary>
		/// Writes a header line from colsLabel and then one line per row of _dv, in the view's
		/// current filter and sort order, taking columns by colsName. Both arrays are expected to
		/// have the same length and order. Every field is quoted; "\r\n" and tabs become spaces,
		/// and quotes are doubled, so a name such as He said "hi" is written as "He said ""hi""". A
		/// lone "\n" is not replaced.
		/// </summary>
		private void csvOut(string[] colsName, string[] colsLabel)
		{
			// Confirming the existing of the target data.	
			if (_dv.Count == 0) 
			{
				string message1 = "Target data do not exist.    ";
				MessageBox.Show(message1, "Confirmation",
					MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}

			// Getting the file name.
			string fileName = AwFileDialog.GetSaveFileName("Output File Name", "", "",
				"CSV File (*.csv)|*.csv");
			// An empty name means the save dialog was cancelled, so nothing is written.
			if (fileName == "")
			{
				return;
			}

			// Open the file for writing.
			Cursor.Current = Cursors.WaitCursor;
			// The second argument false overwrites an existing file, and the file is written in
			// the system's default ANSI code page.
			StreamWriter sw = new StreamWriter(fileName, false, 
				System.Text.Encoding.Default);

			try
			{
				// Write the title records.
				string line; 
				line = "";
				for (int i = 0; i < colsLabel.Length; i++)
				{
					string val = colsLabel[i];
					val = val.Replace("\r\n", " ");
					val = val.Replace("\t", " ");
					val = val.Replace("\"", "\"\"");
					if (line != "")
					{
						line += ",";
					}
					line += ("\"" + val + "\"");
				}
				sw.WriteLine(line);

				// Write the data records.
				for (int j = 0; j < _dv.Count; j++)
				{
					line = "";
					for (int i = 0; i < colsName.Length; i++)
					{
						string val = _dv[j][colsName[i]].ToString();
						val = val.Replace("\r\n", " ");
						val = val.Replace("\t", " ");
						val = val.Replace("\"", "\"\"");
						if (line != "")
						{
							line += ",";
						}
						line += ("\"" + val + "\"");
					}
					sw.WriteLine(line);
				}
			}
			finally
			{
				// Close the file.
				sw.Close();
				// The finally block closes the file and resets the cursor even when a write fails,
				// but then the success message below is not shown.
				Cursor.Current = Cursors.Default;
			}
			string message = "Completed the output.    ";
			MessageBox.Show(message, "Confirmation",
				MessageBoxButtons.OK, MessageBoxIcon.Information);
		}

		/// <summary>
		/// Enables or disables the whole edit area depending on whether the view has any rows, so
		/// no field can be edited when there is no record. With no rows, focus moves to the
		/// navigator so the user can still add a record.
		/// </summary>
		private void setupControlsState()
		{
			// Setup the enabled properties.
			bool isEnabled = true;
			if (_dv.Count == 0) 
			{
				isEnabled = false;
				awDbNavigate1.Focus();
			}
			panel1.Enabled = isEnabled;

			// Setup the background color of the TextBox.
			foreach (System.Windows.Forms.Control subControl in panel3.Controls)
			{
				// The exact-type check only touches plain TextBox and ComboBox controls directly
				// on panel3; labels and buttons keep their own state.
				if (subControl.GetType() == typeof(System.Windows.Forms.TextBox) ||
					subControl.GetType() == typeof(System.Windows.Forms.ComboBox))
				{
					subControl.Enabled = isEnabled;

					if (isEnabled == true) 
					{
						subControl.BackColor = SystemColors.Window;
					} 
					else 
					{
						subControl.BackColor = SystemColors.Control;
					}
				}
			}
		}

		/// <summary>
		/// Disables features by edition name: "Light Edition" loses the search, preview and CSV
		/// toolbar buttons and every helper button, and "Standard Edition" loses search and
		/// preview. Any other name leaves everything enabled, and the two Get buttons are hidden in
		/// every edition.
		/// </summary>
		private void setupControlsState2()
		{
			switch (AppValue.EditionName)
			{
				case "Light Edition":
					toolBarButton2.Enabled = false;
					toolBarButton3.Enabled = false;
					toolBarButton4.Enabled = false;
					buttonGetZip.Enabled = false;
					buttonGetAddress.Enabled = false;
					buttonMail1.Enabled = false;
					buttonMail2.Enabled = false;
					buttonWeb.Enabled = false;
					break;
				case "Standard Edition":
					toolBarButton2.Enabled = false;
					toolBarButton3.Enabled = false;
					break;
			}

			buttonGetZip.Visible = false;
			buttonGetAddress.Visible = false;
		}

		private void FormEditPsn_Load(object sender, System.EventArgs e)
		{
			// Create a common data.
			AppCommon.LoadCommonData();

			// Open the database.
			setupData();

			// Restore the form's location and size.
			AwFormSetting awFormSetting1 = new AwFormSetting();
			awFormSetting1.RestoreLocation(this);
			awFormSetting1.RestoreSize(this);

			// Restore the other size.
			AwIni awIni1 = new AwIni();
			try
			{
				// A missing or unreadable stored width makes Parse throw, and the empty catch
				// keeps the designer width.
				panel2.Width = int.Parse(awIni1.GetValue(this.Name, "Panel2Width", 
					panel2.Width.ToString()));
			}
			catch
			{
			}

			// Setup the state of Controls. 
			setupControlsState();
			// Edition restrictions are applied after setupControlsState, because that method only
			// changes text boxes and combos and never undoes these button settings.
			setupControlsState2();
		}

		private void FormEditPsn_Closing(object sender, 
			System.ComponentModel.CancelEventArgs e)
		{
			// Update the list data.
			AwNavigateResult result1;
			// Saving the current row comes first; if the navigator reports it as uncompleted,
			// closing is cancelled so unsaved edits are not lost.
			result1 = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
			if (result1 == AwNavigateResult.Uncompleted)
			{
				e.Cancel = true;
			}

			// Save the form's location and size.
			AwFormSetting awFormSetting1 = new AwFormSetting();
			awFormSetting1.SaveLocation(this);
			awFormSetting1.SaveSize(this);

			// Save the other size.
			AwIni awIni1 = new AwIni();
			// The splitter width is only stored while the window is in its normal state.
			if (this.WindowState == FormWindowState.Normal)
			{
				awIni1.WriteValue(this.Name, "Panel2Width", panel2.Width.ToString());
			}
		}

		private void FormEditPsn_Resize(object sender, System.EventArgs e)
		{
			// Validating the relationship of the sizing.
			if (this.WindowState != FormWindowState.Minimized)
			{
				// Keeps the list panel at least as wide as the splitter's MinSize of 150 pixels,
				// because resizing can shrink it below that.
				if (panel2.Width <= splitter1.MinSize)
				{
					panel2.Width = splitter1.MinSize;
				}
			}
		}

		/// <summary>
		/// Runs before each navigator action. Every action marks the current row with the editor id
		/// and a timestamp, and Add also fills in the new row's two id parts and the same editor
		/// data. The timestamp goes through GetDateTimeForDB and back to DateTime, so the stored
		/// value matches that method's output.
		/// </summary>
		private void awDbNavigate1_NavigateRequested(object sender, 
			Telsano.Data.AwNavigateRequestedEventArgs e)
		{
			// Preparation
			e.CurrentRowModifyColsName = new string[]{"psn_editor_id", "psn_timestamp"};
			e.CurrentRowModifyColsValue = new object[]{AppCommon.EditorId,
						System.Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};
			switch (e.NavigateType)
			{
				case AwNavigateType.Add:
					e.NewRowModifyColsName = new string[]{"psn_id1", "psn_id2",
						"psn_editor_id", "psn_timestamp"};
					// The new row gets psn_id1 from the editor id and psn_id2 from getNewId, which
					// reads the saved table, so ids are numbered per editor.
					e.NewRowModifyColsValue = new object[]{AppCommon.EditorId,
						getNewId(), 
						AppCommon.EditorId,
						System.Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};
					break;
				case AwNavigateType.Delete:
					if (checkDataForDelete() == false) 
					{
						e.Cancel = true;
					}
					break;
				case AwNavigateType.Search:
					// A value picked in an item combo is only pushed into the data by an Update,
					// so it is run here before the search uses the filter column.
					if (_comboValueChanged == true)
					{
						awDbNavigate1.Navigate(AwNavigateType.Update);
						_comboValueChanged = false;
					}
					break;
			}
		}

		/// <summary>
		/// Runs after each navigator action to refresh control enablement, put the cursor in the
		/// name field after Add, and mark the shared common data as changed when the data was
		/// modified.
		/// </summary>
		private void awDbNavigate1_NavigateCompleted(object sender, Telsano.Data.AwNavigateCompletedEventArgs e)
		{
			// Setup the control state.
			setupControlsState();

			// Setup the focus for control.
			switch (e.NavigateType)
			{
				case AwNavigateType.Add:
					textName1.Focus();
					break;
			}

			// Update the CommonDs.
			if (e.DataState == AwDataState.Modified)
			{
				AppCommon.UpdateCommonDataTimestamp();
			}
		}

		private void comboData_Leave(object sender, System.EventArgs e)
		{
			// Selects the list item matching the typed text before the flag is set, so the later
			// Update stores a valid id.
			AwControlUtility.SetComboBoxMatchingItem((ComboBox) sender);
			_comboValueChanged = true;
		}

		private void toolBar1_ButtonClick(object sender,
			System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// Stop the operation until target data is updated.
			AwNavigateResult result1;
			// Each toolbar action first saves the current row and does nothing if that does not
			// complete, so dialogs, previews and exports see saved data.
			result1 = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
			if (result1 == AwNavigateResult.Uncompleted)
			{
				return;
			}

			// Processing for each enforcement message.
			Cursor.Current = Cursors.WaitCursor;
			// Buttons are matched by position: 0 is the separator, 1 search, 2 preview and 3 CSV
			// export.
			int buttonIndex = toolBar1.Buttons.IndexOf(e.Button);
			switch (buttonIndex)
			{
				case 1:
					Form formDlgSearch = new FormDlgSearch(awDbNavigate1.DbExData);
					formDlgSearch.ShowDialog(this);
					formDlgSearch.Dispose();
					// The search dialog can change the view's filter, so enablement and the
					// navigator's row display are refreshed afterwards.
					setupControlsState();
					awDbNavigate1.UpdateInformation();
					break;
				case 2:
					// The preview gets the current RowFilter, so it shows the same records as the
					// list.
					Form prv1 = new FormPrv01(_dv.RowFilter);
					Form[] aWnd1;
					aWnd1 = AwFormUtility.GetTargetMdiChildren(this.ParentForm, 
						prv1.Name, null);
					if (aWnd1 != null)
					{
						aWnd1[0].Close();
					}
					prv1.MdiParent = this.ParentForm;
					prv1.Show();
					break;
				case 3:
					// Columns and labels are matched by position; item columns export the
					// looked-up names rather than the ids.
					string[] cols1 = new string[] {"x_psn_id", "psn_name1", "psn_name2",
													  "psn_zip", "psn_address1", "psn_address2", 
													  "psn_phone1", "psn_phone2", "psn_phone3", 
													  "psn_mail1", "psn_mail2", "psn_website", 
													  "x_psn_itm1", "x_psn_itm2", "x_psn_itm3", 
													  "psn_other"};
					string[] labels1 = new string[] {"ID", "Name", "Nickname", 
														"Zip Code", "Address 1", "Address 2",
														"Phone 1", "Phone 2", "Phone 3", 
														"E-mail 1", "E-mail 2", "Web", 
														"Item 1", "Item 2", "Item 3",
														"Other"};
					csvOut(cols1, labels1);
					break;
			}
			Cursor.Current = Cursors.Default;
		}

		private void menuPreview01_Click(object sender, System.EventArgs e)
		{
			menuPreviewSub(0);
		}

		private void menuPreview02_Click(object sender, System.EventArgs e)
		{
			menuPreviewSub(1);
		}

		private void menuPreview03_Click(object sender, System.EventArgs e)
		{
			menuPreviewSub(2);
		}

		private void menuPreview04_Click(object sender, System.EventArgs e)
		{
			menuPreviewSub(3);
		}

		/// <summary>
		/// Opens one of four previews with the current row filter. The item lists use FormPrv02
		/// with the group value for Item 1, 2 or 3, plus a Tag of "1" to "3" that tells apart
		/// windows sharing the same form name. An open child with the same name and tag is closed
		/// before the new one is shown, so only one of each kind is open at a time.
		/// </summary>
		private void menuPreviewSub(int menuIndex)
		{
			// Mono's ToolBar opens the drop-down of the disabled Preview button on Up/Down.
			if (toolBarButton3.Enabled == false) return;
			// Stop the operation until target data is updated.
			AwNavigateResult result1;
			// The current row is saved first so the preview reads stored data; if saving does not
			// complete, no window is opened.
			result1 = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
			if (result1 == AwNavigateResult.Uncompleted)
			{
				return;
			}

			// Processing for each enforcement message.
			Cursor.Current = Cursors.WaitCursor;

			// Preparation
			Form targetForm = null;
			object targetTag = null;
			Form[] aWnd1;

			// Switching a sub-routine.
			switch (menuIndex)
			{
				case 0:
					targetForm = new FormPrv01(_dv.RowFilter);
					break;
				case 1:
					targetForm = new FormPrv02("201", _dv.RowFilter);
					targetTag = "1";
					break;
				case 2:
					targetForm = new FormPrv02("202", _dv.RowFilter);
					targetTag = "2";
					break;
				case 3:
					targetForm = new FormPrv02("203", _dv.RowFilter);
					targetTag = "3";
					break;
			}

			// Opening and setting.
			if (targetForm != null)
			{
				aWnd1 = AwFormUtility.GetTargetMdiChildren
					(this.ParentForm, targetForm.Name, targetTag);
				if (aWnd1 != null) 
				{
					aWnd1[0].Close();
				}
				targetForm.MdiParent = this.ParentForm;
				targetForm.Tag = targetTag;
				targetForm.Show();
			}

			Cursor.Current = Cursors.Default;
		}

		private void buttonGetZip_Click(object sender, System.EventArgs e)
		{
		}

		private void buttonGetAddress_Click(object sender, System.EventArgs e)
		{
		}

		private void buttonMail1_Click(object sender, System.EventArgs e)
		{
			// Confirming a value.
			string mailAddress;
			mailAddress = textMail1.Text;
			if (mailAddress == "") 
			{
				string message;
				message = "Mail address is empty.    ";
				MessageBox.Show(message, "Confirmation",
					MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}

			// Start the target process.
			Process process;
			process = new Process();
			// The "mailto:" prefix makes the shell open the system's default mail program with the
			// address filled in.
			process.StartInfo.FileName = "mailto:" + mailAddress;
			process.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
			process.Start();
		}

		private void buttonMail2_Click(object sender, System.EventArgs e)
		{
			// Confirming a value.
			string mailAddress;
			mailAddress = textMail2.Text;
			// An empty address shows a message instead of starting an empty mail.
			if (mailAddress == "") 
			{
				string message;
				message = "Mail address is empty.    ";
				MessageBox.Show(message, "Confirmation",
					MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}

			// Start the target process.
			Process process1;
			process1 = new Process();
			process1.StartInfo.FileName = "mailto:" + mailAddress;
			process1.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
			process1.Start();
		}

		private void buttonWeb_Click(object sender, System.EventArgs e)
		{
			// Confirming a value.
			string url = textWeb.Text;
			if (url == "") 
			{
				string message;
				message = "URL of the Web site is empty.    ";
				MessageBox.Show(message, "Confirmation",
					MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}

			// Start the target process.
			if ((url.IndexOf("https://") < 0) && 
				(url.IndexOf("http://") < 0))
			{
				url = "http://" + url;
			}
			Process process1;
			process1 = new Process();
			process1.StartInfo.FileName = url;
			process1.StartInfo.WindowStyle = ProcessWindowStyle.Normal;
			process1.Start();
		}
	}
}
