/*
 * A modal dialog that turns twenty search-row controls into a row filter for an external DataView.
 * Rows 0–9 are ANDed into one base condition. Each non-empty row from 10–19 is ANDed with that
 * base, and those results are ORed together. Each row's SettingText is kept in the AwIni store
 * under one of twenty memory slots, and choosing a slot saves the current one before loading the
 * new one. Load fills the rows, restores the slot and sets the markers; Closing saves, and on OK
 * either applies the filter or cancels the close.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;

namespace DataMgr
{
	public class FormDlgSearch : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button buttonClear;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonOk;
		private System.Windows.Forms.Panel panelSearch1;
		private System.Windows.Forms.Panel panelSearch2;
		private System.Windows.Forms.RadioButton radioPageChange1;
		private System.Windows.Forms.RadioButton radioPageChange2;
		private System.Windows.Forms.ComboBox comboMemory;
		private System.Windows.Forms.Label labelMarker1;
		private System.Windows.Forms.Label labelMarker2;
		private System.Windows.Forms.TextBox textDummy;
		private System.Windows.Forms.Panel panel2;
		private System.Windows.Forms.Label labelMemory;
		private System.Windows.Forms.Label labelSearch1;
		private System.Windows.Forms.Label labelSearch2;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Label labelLine1;
		private System.Windows.Forms.Label labelLine2;
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Stays empty until setupSearchControl runs on Load, so the helper methods must not be
		/// called before then. The index, not the screen position, decides a row's role.
		/// </summary>
		private Telsano.Data.AwDbSearch[] _dbSearch = new Telsano.Data.AwDbSearch[FILTER_COUNT];	// Search condition
		private string _baseCondition;		// Base condition
		private string[] _addedCondition;	// Add condition
		/// <summary>
		/// A value of -1 means no slot has been read yet. restoreSetting loads the stored slot only
		/// in that state.
		/// </summary>
		private int _memoryIndex = -1;		// Memory Index
		private const int FILTER_COUNT = 20;	// Number of filters
		private const int FILTER1_FIRST_INDEX = 0;	// The index for filter 1st
		/// <summary>
		/// setupMarker splits the rows at this index. getFilter uses the same boundary through its
		/// i &lt;= 9 test.
		/// </summary>
		private const int FILTER2_FIRST_INDEX = 10;	// The index for filter 2nd

		private Telsano.Data.AwDbExData _dbExData;	// External database control
		/// <summary>
		/// Taken from dbExData.View in the constructor. Only its RowFilter is replaced, and only
		/// when OK closes the dialog.
		/// </summary>
		private DataView _dv;							// External display data view
		private Telsano.Data.AwDbSearch awDbSearch9;
		private Telsano.Data.AwDbSearch awDbSearch8;
		private Telsano.Data.AwDbSearch awDbSearch7;
		private Telsano.Data.AwDbSearch awDbSearch6;
		private Telsano.Data.AwDbSearch awDbSearch5;
		private Telsano.Data.AwDbSearch awDbSearch4;
		private Telsano.Data.AwDbSearch awDbSearch3;
		private Telsano.Data.AwDbSearch awDbSearch2;
		private Telsano.Data.AwDbSearch awDbSearch1;
		private Telsano.Data.AwDbSearch awDbSearch0;
		private Telsano.Data.AwDbSearch awDbSearch10;
		private Telsano.Data.AwDbSearch awDbSearch11;
		private Telsano.Data.AwDbSearch awDbSearch12;
		private Telsano.Data.AwDbSearch awDbSearch13;
		private Telsano.Data.AwDbSearch awDbSearch14;
		private Telsano.Data.AwDbSearch awDbSearch15;
		private Telsano.Data.AwDbSearch awDbSearch16;
		private Telsano.Data.AwDbSearch awDbSearch17;
		private Telsano.Data.AwDbSearch awDbSearch18;
		private Telsano.Data.AwDbSearch awDbSearch19;

		/// <summary>
		/// dbExData is dereferenced at once, so it must be non-null.
		/// </summary>
		public FormDlgSearch(Telsano.Data.AwDbExData dbExData)
		{
			InitializeComponent();

			_dbExData = dbExData;
			_dv = dbExData.View;
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		//****************************************
		//Designer generates code
		//****************************************
		private void InitializeComponent()
		{
			this.buttonClear = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonOk = new System.Windows.Forms.Button();
			this.panel2 = new System.Windows.Forms.Panel();
			this.labelMemory = new System.Windows.Forms.Label();
			this.comboMemory = new System.Windows.Forms.ComboBox();
			this.panelSearch1 = new System.Windows.Forms.Panel();
			this.labelSearch1 = new System.Windows.Forms.Label();
			this.awDbSearch9 = new Telsano.Data.AwDbSearch();
			this.awDbSearch8 = new Telsano.Data.AwDbSearch();
			this.awDbSearch7 = new Telsano.Data.AwDbSearch();
			this.awDbSearch6 = new Telsano.Data.AwDbSearch();
			this.awDbSearch5 = new Telsano.Data.AwDbSearch();
			this.awDbSearch4 = new Telsano.Data.AwDbSearch();
			this.awDbSearch3 = new Telsano.Data.AwDbSearch();
			this.awDbSearch2 = new Telsano.Data.AwDbSearch();
			this.awDbSearch1 = new Telsano.Data.AwDbSearch();
			this.awDbSearch0 = new Telsano.Data.AwDbSearch();
			this.panelSearch2 = new System.Windows.Forms.Panel();
			this.labelSearch2 = new System.Windows.Forms.Label();
			this.awDbSearch10 = new Telsano.Data.AwDbSearch();
			this.awDbSearch11 = new Telsano.Data.AwDbSearch();
			this.awDbSearch12 = new Telsano.Data.AwDbSearch();
			this.awDbSearch13 = new Telsano.Data.AwDbSearch();
			this.awDbSearch14 = new Telsano.Data.AwDbSearch();
			this.awDbSearch15 = new Telsano.Data.AwDbSearch();
			this.awDbSearch16 = new Telsano.Data.AwDbSearch();
			this.awDbSearch17 = new Telsano.Data.AwDbSearch();
			this.awDbSearch18 = new Telsano.Data.AwDbSearch();
			this.awDbSearch19 = new Telsano.Data.AwDbSearch();
			this.panel1 = new System.Windows.Forms.Panel();
			this.radioPageChange1 = new System.Windows.Forms.RadioButton();
			this.radioPageChange2 = new System.Windows.Forms.RadioButton();
			this.labelMarker2 = new System.Windows.Forms.Label();
			this.labelMarker1 = new System.Windows.Forms.Label();
			this.labelLine1 = new System.Windows.Forms.Label();
			this.labelLine2 = new System.Windows.Forms.Label();
			this.textDummy = new System.Windows.Forms.TextBox();
			this.panel2.SuspendLayout();
			this.panelSearch1.SuspendLayout();
			this.panelSearch2.SuspendLayout();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonClear
			// 
			this.buttonClear.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonClear.Location = new System.Drawing.Point(265, 5);
			this.buttonClear.Name = "buttonClear";
			this.buttonClear.Size = new System.Drawing.Size(125, 21);
			this.buttonClear.TabIndex = 2;
			this.buttonClear.Text = "Clear Condition";
			this.buttonClear.Click += new System.EventHandler(this.buttonClear_Click);
			// 
			// buttonCancel
			// 
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonCancel.Location = new System.Drawing.Point(425, 360);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(90, 23);
			this.buttonCancel.TabIndex = 8;
			this.buttonCancel.Text = "Cancel";
			// 
			// buttonOk
			// 
			this.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonOk.Location = new System.Drawing.Point(325, 360);
			this.buttonOk.Name = "buttonOk";
			this.buttonOk.Size = new System.Drawing.Size(90, 23);
			this.buttonOk.TabIndex = 7;
			this.buttonOk.Text = "OK";
			// 
			// panel2
			// 
			this.panel2.Controls.AddRange(new System.Windows.Forms.Control[] {
																				this.labelMemory,
																				this.comboMemory});
			this.panel2.Location = new System.Drawing.Point(410, 10);
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(110, 30);
			this.panel2.TabIndex = 2;
			// 
			// labelMemory
			// 
			this.labelMemory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelMemory.Location = new System.Drawing.Point(5, 5);
			this.labelMemory.Name = "labelMemory";
			this.labelMemory.Size = new System.Drawing.Size(50, 20);
			this.labelMemory.TabIndex = 0;
			this.labelMemory.Text = "Memory";
			this.labelMemory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// comboMemory
			// 
			this.comboMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboMemory.Location = new System.Drawing.Point(60, 5);
			this.comboMemory.MaxDropDownItems = 20;
			this.comboMemory.Name = "comboMemory";
			this.comboMemory.Size = new System.Drawing.Size(45, 20);
			this.comboMemory.TabIndex = 1;
			this.comboMemory.SelectionChangeCommitted += new System.EventHandler(this.comboMemory_SelectionChangeCommitted);
			// 
			// panelSearch1
			// 
			this.panelSearch1.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this.labelSearch1,
																					   this.awDbSearch9,
																					   this.awDbSearch8,
																					   this.awDbSearch7,
																					   this.awDbSearch6,
																					   this.awDbSearch5,
																					   this.awDbSearch4,
																					   this.awDbSearch3,
																					   this.awDbSearch2,
																					   this.awDbSearch1,
																					   this.awDbSearch0});
			this.panelSearch1.Location = new System.Drawing.Point(10, 50);
			this.panelSearch1.Name = "panelSearch1";
			this.panelSearch1.Size = new System.Drawing.Size(510, 295);
			this.panelSearch1.TabIndex = 4;
			// 
			// labelSearch1
			// 
			this.labelSearch1.Location = new System.Drawing.Point(5, 3);
			this.labelSearch1.Name = "labelSearch1";
			this.labelSearch1.Size = new System.Drawing.Size(500, 20);
			this.labelSearch1.TabIndex = 0;
			this.labelSearch1.Text = "Search data that matched the following all conditions.";
			this.labelSearch1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// awDbSearch9
			// 
			this.awDbSearch9.Location = new System.Drawing.Point(5, 268);
			this.awDbSearch9.Name = "awDbSearch9";
			this.awDbSearch9.SettingText = "-1;;-1;-1";
			this.awDbSearch9.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch9.TabIndex = 10;
			// 
			// awDbSearch8
			// 
			this.awDbSearch8.Location = new System.Drawing.Point(5, 241);
			this.awDbSearch8.Name = "awDbSearch8";
			this.awDbSearch8.SettingText = "-1;;-1;-1";
			this.awDbSearch8.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch8.TabIndex = 9;
			// 
			// awDbSearch7
			// 
			this.awDbSearch7.Location = new System.Drawing.Point(5, 214);
			this.awDbSearch7.Name = "awDbSearch7";
			this.awDbSearch7.SettingText = "-1;;-1;-1";
			this.awDbSearch7.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch7.TabIndex = 8;
			// 
			// awDbSearch6
			// 
			this.awDbSearch6.Location = new System.Drawing.Point(5, 187);
			this.awDbSearch6.Name = "awDbSearch6";
			this.awDbSearch6.SettingText = "-1;;-1;-1";
			this.awDbSearch6.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch6.TabIndex = 7;
			// 
			// awDbSearch5
			// 
			this.awDbSearch5.Location = new System.Drawing.Point(5, 160);
			this.awDbSearch5.Name = "awDbSearch5";
			this.awDbSearch5.SettingText = "-1;;-1;-1";
			this.awDbSearch5.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch5.TabIndex = 6;
			// 
			// awDbSearch4
			// 
			this.awDbSearch4.Location = new System.Drawing.Point(5, 133);
			this.awDbSearch4.Name = "awDbSearch4";
			this.awDbSearch4.SettingText = "-1;;-1;-1";
			this.awDbSearch4.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch4.TabIndex = 5;
			// 
			// awDbSearch3
			// 
			this.awDbSearch3.Location = new System.Drawing.Point(5, 106);
			this.awDbSearch3.Name = "awDbSearch3";
			this.awDbSearch3.SettingText = "-1;;-1;-1";
			this.awDbSearch3.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch3.TabIndex = 4;
			// 
			// awDbSearch2
			// 
			this.awDbSearch2.Location = new System.Drawing.Point(5, 79);
			this.awDbSearch2.Name = "awDbSearch2";
			this.awDbSearch2.SettingText = "-1;;-1;-1";
			this.awDbSearch2.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch2.TabIndex = 3;
			// 
			// awDbSearch1
			// 
			this.awDbSearch1.Location = new System.Drawing.Point(5, 52);
			this.awDbSearch1.Name = "awDbSearch1";
			this.awDbSearch1.SettingText = "-1;;-1;-1";
			this.awDbSearch1.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch1.TabIndex = 2;
			// 
			// awDbSearch0
			// 
			this.awDbSearch0.Location = new System.Drawing.Point(5, 25);
			this.awDbSearch0.Name = "awDbSearch0";
			this.awDbSearch0.SettingText = "-1;;-1;-1";
			this.awDbSearch0.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch0.TabIndex = 1;
			// 
			// panelSearch2
			// 
			this.panelSearch2.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this.labelSearch2,
																					   this.awDbSearch10,
																					   this.awDbSearch11,
																					   this.awDbSearch12,
																					   this.awDbSearch13,
																					   this.awDbSearch14,
																					   this.awDbSearch15,
																					   this.awDbSearch16,
																					   this.awDbSearch17,
																					   this.awDbSearch18,
																					   this.awDbSearch19});
			this.panelSearch2.Location = new System.Drawing.Point(10, 50);
			this.panelSearch2.Name = "panelSearch2";
			this.panelSearch2.Size = new System.Drawing.Size(510, 295);
			this.panelSearch2.TabIndex = 5;
			// 
			// labelSearch2
			// 
			this.labelSearch2.Location = new System.Drawing.Point(5, 3);
			this.labelSearch2.Name = "labelSearch2";
			this.labelSearch2.Size = new System.Drawing.Size(500, 20);
			this.labelSearch2.TabIndex = 0;
			this.labelSearch2.Text = "Search data that matched one of the following conditions.";
			this.labelSearch2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// awDbSearch10
			// 
			this.awDbSearch10.Location = new System.Drawing.Point(5, 268);
			this.awDbSearch10.Name = "awDbSearch10";
			this.awDbSearch10.SettingText = "-1;;-1;-1";
			this.awDbSearch10.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch10.TabIndex = 10;
			// 
			// awDbSearch11
			// 
			this.awDbSearch11.Location = new System.Drawing.Point(5, 241);
			this.awDbSearch11.Name = "awDbSearch11";
			this.awDbSearch11.SettingText = "-1;;-1;-1";
			this.awDbSearch11.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch11.TabIndex = 9;
			// 
			// awDbSearch12
			// 
			this.awDbSearch12.Location = new System.Drawing.Point(5, 214);
			this.awDbSearch12.Name = "awDbSearch12";
			this.awDbSearch12.SettingText = "-1;;-1;-1";
			this.awDbSearch12.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch12.TabIndex = 8;
			// 
			// awDbSearch13
			// 
			this.awDbSearch13.Location = new System.Drawing.Point(5, 187);
			this.awDbSearch13.Name = "awDbSearch13";
			this.awDbSearch13.SettingText = "-1;;-1;-1";
			this.awDbSearch13.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch13.TabIndex = 7;
			// 
			// awDbSearch14
			// 
			this.awDbSearch14.Location = new System.Drawing.Point(5, 160);
			this.awDbSearch14.Name = "awDbSearch14";
			this.awDbSearch14.SettingText = "-1;;-1;-1";
			this.awDbSearch14.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch14.TabIndex = 6;
			// 
			// awDbSearch15
			// 
			this.awDbSearch15.Location = new System.Drawing.Point(5, 133);
			this.awDbSearch15.Name = "awDbSearch15";
			this.awDbSearch15.SettingText = "-1;;-1;-1";
			this.awDbSearch15.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch15.TabIndex = 5;
			// 
			// awDbSearch16
			// 
			this.awDbSearch16.Location = new System.Drawing.Point(5, 106);
			this.awDbSearch16.Name = "awDbSearch16";
			this.awDbSearch16.SettingText = "-1;;-1;-1";
			this.awDbSearch16.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch16.TabIndex = 4;
			// 
			// awDbSearch17
			// 
			this.awDbSearch17.Location = new System.Drawing.Point(5, 79);
			this.awDbSearch17.Name = "awDbSearch17";
			this.awDbSearch17.SettingText = "-1;;-1;-1";
			this.awDbSearch17.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch17.TabIndex = 3;
			// 
			// awDbSearch18
			// 
			this.awDbSearch18.Location = new System.Drawing.Point(5, 52);
			this.awDbSearch18.Name = "awDbSearch18";
			this.awDbSearch18.SettingText = "-1;;-1;-1";
			this.awDbSearch18.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch18.TabIndex = 2;
			// 
			// awDbSearch19
			// 
			this.awDbSearch19.Location = new System.Drawing.Point(5, 25);
			this.awDbSearch19.Name = "awDbSearch19";
			this.awDbSearch19.SettingText = "-1;;-1;-1";
			this.awDbSearch19.Size = new System.Drawing.Size(500, 24);
			this.awDbSearch19.TabIndex = 1;
			// 
			// panel1
			// 
			this.panel1.Controls.AddRange(new System.Windows.Forms.Control[] {
																				 this.radioPageChange1,
																				 this.radioPageChange2,
																				 this.buttonClear,
																				 this.labelMarker2,
																				 this.labelMarker1});
			this.panel1.Location = new System.Drawing.Point(10, 10);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(400, 30);
			this.panel1.TabIndex = 1;
			// 
			// radioPageChange1
			// 
			this.radioPageChange1.Appearance = System.Windows.Forms.Appearance.Button;
			this.radioPageChange1.Checked = true;
			this.radioPageChange1.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.radioPageChange1.ForeColor = System.Drawing.SystemColors.ControlText;
			this.radioPageChange1.Location = new System.Drawing.Point(5, 5);
			this.radioPageChange1.Name = "radioPageChange1";
			this.radioPageChange1.Size = new System.Drawing.Size(125, 21);
			this.radioPageChange1.TabIndex = 0;
			this.radioPageChange1.TabStop = true;
			this.radioPageChange1.Text = "Necessary Condition";
			this.radioPageChange1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.radioPageChange1.CheckedChanged += new System.EventHandler(this.radioPageChange1_CheckedChanged);
			// 
			// radioPageChange2
			// 
			this.radioPageChange2.Appearance = System.Windows.Forms.Appearance.Button;
			this.radioPageChange2.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.radioPageChange2.Location = new System.Drawing.Point(135, 5);
			this.radioPageChange2.Name = "radioPageChange2";
			this.radioPageChange2.Size = new System.Drawing.Size(125, 21);
			this.radioPageChange2.TabIndex = 1;
			this.radioPageChange2.Text = "Selection Condition";
			this.radioPageChange2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// labelMarker2
			// 
			this.labelMarker2.BackColor = System.Drawing.Color.Yellow;
			this.labelMarker2.Location = new System.Drawing.Point(136, 0);
			this.labelMarker2.Name = "labelMarker2";
			this.labelMarker2.Size = new System.Drawing.Size(123, 2);
			this.labelMarker2.TabIndex = 4;
			this.labelMarker2.Visible = false;
			// 
			// labelMarker1
			// 
			this.labelMarker1.BackColor = System.Drawing.Color.Yellow;
			this.labelMarker1.Location = new System.Drawing.Point(6, 0);
			this.labelMarker1.Name = "labelMarker1";
			this.labelMarker1.Size = new System.Drawing.Size(123, 2);
			this.labelMarker1.TabIndex = 3;
			this.labelMarker1.Visible = false;
			// 
			// labelLine1
			// 
			this.labelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelLine1.Location = new System.Drawing.Point(15, 45);
			this.labelLine1.Name = "labelLine1";
			this.labelLine1.Size = new System.Drawing.Size(500, 2);
			this.labelLine1.TabIndex = 3;
			// 
			// labelLine2
			// 
			this.labelLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelLine2.Location = new System.Drawing.Point(15, 350);
			this.labelLine2.Name = "labelLine2";
			this.labelLine2.Size = new System.Drawing.Size(500, 2);
			this.labelLine2.TabIndex = 6;
			// 
			// textDummy
			// 
			this.textDummy.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textDummy.Location = new System.Drawing.Point(20, 20);
			this.textDummy.Name = "textDummy";
			this.textDummy.Size = new System.Drawing.Size(12, 12);
			this.textDummy.TabIndex = 0;
			this.textDummy.Text = "";
			// 
			// FormDlgSearch
			// 
			this.AcceptButton = this.buttonOk;
			this.AutoScale = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.CancelButton = this.buttonCancel;
			this.ClientSize = new System.Drawing.Size(529, 395);
			this.ControlBox = false;
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.labelLine1,
																		  this.panel1,
																		  this.panel2,
																		  this.buttonCancel,
																		  this.buttonOk,
																		  this.labelLine2,
																		  this.panelSearch1,
																		  this.panelSearch2,
																		  this.textDummy});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormDlgSearch";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Search";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormDlgSearch_Closing);
			this.Load += new System.EventHandler(this.FormDlgSearch_Load);
			this.panel2.ResumeLayout(false);
			this.panelSearch1.ResumeLayout(false);
			this.panelSearch2.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		private void setupSearchControl()
		{
			// CreateDataView gives each row its own lookup views over the shared tables.
			DataViewManager dataViewManager = new DataViewManager(AppCommon.CommonDs);

			// Create search control
			_dbSearch[0] = awDbSearch0;
			// The index follows the number in the control name. In the second panel awDbSearch19
			// sits at the top and awDbSearch10 at the bottom.
			_dbSearch[1] = awDbSearch1;
			_dbSearch[2] = awDbSearch2;
			_dbSearch[3] = awDbSearch3;
			_dbSearch[4] = awDbSearch4;
			_dbSearch[5] = awDbSearch5;
			_dbSearch[6] = awDbSearch6;
			_dbSearch[7] = awDbSearch7;
			_dbSearch[8] = awDbSearch8;
			_dbSearch[9] = awDbSearch9;
			_dbSearch[10] = awDbSearch10;
			_dbSearch[11] = awDbSearch11;
			_dbSearch[12] = awDbSearch12;
			_dbSearch[13] = awDbSearch13;
			_dbSearch[14] = awDbSearch14;
			_dbSearch[15] = awDbSearch15;
			_dbSearch[16] = awDbSearch16;
			_dbSearch[17] = awDbSearch17;
			_dbSearch[18] = awDbSearch18;
			_dbSearch[19] = awDbSearch19;

			// Apply condition for controler
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				// Standard, sentence or number
				_dbSearch[i].AddItem("ID", "x_psn_id", true, true, System.Windows.Forms.ImeMode.Off);
				// Every row gets the same item list in the same order. That keeps SettingText
				// strings usable on any row.
				_dbSearch[i].AddItem("Name", "psn_name1", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Nickname", "psn_name2", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Zip Code", "psn_zip", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Address", "x_psn_address", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Phone 1", "psn_phone1", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Phone 2", "psn_phone2", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Phone 3", "psn_phone3", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("E-mail 1", "psn_mail1", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("E-mail 2", "psn_mail2", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Web", "psn_website", true, false, System.Windows.Forms.ImeMode.Off);
				// Lookup items pass a view over a shared table plus two of its column names, so
				// those tables must already be loaded.
				_dbSearch[i].AddItem("Item 1", "psn_itm1_id", false, dataViewManager.CreateDataView(AppCommon.CommonDs.Tables["dtItm1"]), "itm_name1", "itm_id2");
				_dbSearch[i].AddItem("Item 2", "psn_itm2_id", false, dataViewManager.CreateDataView(AppCommon.CommonDs.Tables["dtItm2"]), "itm_name1", "itm_id2");
				_dbSearch[i].AddItem("Item 3", "psn_itm3_id", false, dataViewManager.CreateDataView(AppCommon.CommonDs.Tables["dtItm3"]), "itm_name1", "itm_id2");
				_dbSearch[i].AddItem("Others", "psn_other", true, false, System.Windows.Forms.ImeMode.Off);
				_dbSearch[i].AddItem("Editor", "psn_editor_id", false, dataViewManager.CreateDataView(AppCommon.CommonDs.Tables["dtEditor"]), "itm_name1", "itm_id2");
			}
		}

		/// <summary>
		/// Worked case: row 0 gives A, row 3 gives B, row 12 gives C and row 15 gives D. The result
		/// is "(A AND B AND C) OR (A AND B AND D)". With no second-panel rows the result is "(A AND
		/// B)", and with no rows at all it is "". The method returns null only when a row reports
		/// an entry error.
		/// </summary>
		private string getFilter()
		{
			bool error = false;
			string rtrn = "";
			string tempString;

			// Check whether an error exists
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				if( _dbSearch[i].EntryError )
				{
					error = true;
				}
			}
			if( error == true )
			{
				tempString = "Entered search conditions are not right.    ";
				MessageBox.Show(tempString, "Confirmation",MessageBoxButtons.OK, MessageBoxIcon.Information);
				return null;
			}						

			_baseCondition = "";
			// Rebuilt on each call. Slots 0–9 stay "", so they never join the OR list.
			_addedCondition = new string[FILTER_COUNT];
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				_addedCondition[i] = "";
			}

			// Create filter of condition (base and add1 through 9)
			// Necessary condition
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				if( i <= 9 )
				{
					_baseCondition = getConnectedCondition(_baseCondition, _dbSearch[i].Filter);
				}
				else
				{
					// Each slot gets exactly one row's filter, because connecting to "" only trims
					// it.
					_addedCondition[i] = getConnectedCondition(_addedCondition[i], _dbSearch[i].Filter);
				}
			}

			// Optional condition
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				if( _addedCondition[i].Trim() != "" )
				{
					_addedCondition[i] = getConnectedCondition(_baseCondition, _addedCondition[i]);
				}
			}

			// Create filter of all condition
			for( int i = 0; i < FILTER_COUNT; i++ )
			{				
				if( _addedCondition[i].Trim() != "" )
				{
					if( rtrn == "" )
					{
						rtrn = "(" + _addedCondition[i].Trim() +")";
					}
					else
					{
						rtrn = rtrn + " OR (" + _addedCondition[i].Trim() +")";
					}
				}
			}

			// Without this fallback, a first-panel-only search would return "" and clear the
			// filter.
			if( rtrn == "" && _baseCondition != "" )
			{
				rtrn = "(" + _baseCondition +")";
			}			

			return rtrn;
		}

		// Connect condition of X and Y by AND
		private string getConnectedCondition(string condition1, string condition2)
		{
			// Null is treated as empty and both sides are trimmed. The texts are joined as they
			// are, with no parentheses added.
			string rtrn;

			if( condition1 == null )
			{
				condition1 = "";
			}
			if( condition2 == null )
			{
				condition2 = "";
			}
			condition1 = condition1.Trim();
			condition2 = condition2.Trim();

			if( condition1 != "" && condition2 != "" )
			{
				rtrn = condition1 +" AND " +condition2;
			}
			else if( condition1 != "" && condition2 == "" )
			{
				rtrn =condition1;
			}
			else if( condition1 == "" && condition2 != "" )
			{
				rtrn = condition2;
			}
			else
			{
				rtrn = "";	
			}

			return rtrn;
		}

		private void restoreSetting()
		{
			Telsano.Setting.AwIni setting = new Telsano.Setting.AwIni();

			// Restore memory index
			try
			{
				// Restore memory index when memory index is -1
				if( _memoryIndex == -1 )
				{
					// Key layout: section is the form Name and the key is "<slot>-<control name>",
					// for example "3-awDbSearch12". If Parse throws, the index stays -1 and the
					// rows load from "-1-…" keys.
					_memoryIndex = int.Parse(setting.GetValue(this.Name, "Memory", "0"));
					comboMemory.SelectedIndex = _memoryIndex;
				}
			}
			catch
			{}

			// Restore search condition of each memory index
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				// A missing key yields "", which is handed to each row as its setting.
				_dbSearch[i].SettingText = setting.GetValue(this.Name, _memoryIndex +"-" +_dbSearch[i].Name, "");
			}
		}

		/// <summary>
		/// Runs on every close, Cancel included, so row edits persist even when no filter is
		/// applied.
		/// </summary>
		private void saveSetting()
		{
			Telsano.Setting.AwIni setting = new Telsano.Setting.AwIni();

			// Save memory index
			setting.WriteValue(this.Name, "Memory", _memoryIndex.ToString());

			// Save search condition of each memory index
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				setting.WriteValue(this.Name, _memoryIndex +"-" +_dbSearch[i].Name, _dbSearch[i].SettingText);
			}
		}

		private void setupMarker()
		{
			bool necessaryCondiotion = false;
			bool optionalCondiotion = false;

			try
			{
				// Yellow strips above the two page buttons show whether each panel holds any
				// non-empty filter. An exception keeps whatever flags were set so far.
				for( int i = 0; i < FILTER2_FIRST_INDEX; i++ )
				{
					if( _dbSearch[i].Filter != "" )
					{
						necessaryCondiotion = true;
						break;
					}
				}

				for( int i = FILTER2_FIRST_INDEX; i < FILTER_COUNT; i++ )
				{
					if( _dbSearch[i].Filter != "" )
					{
						optionalCondiotion = true;
						break;
					}
				}
			}
			catch
			{}

			labelMarker1.Visible = necessaryCondiotion;
			labelMarker2.Visible = optionalCondiotion;
		}
		
		private void FormDlgSearch_Load(object sender, System.EventArgs e)
		{
			// Must come before setupSearchControl, which reads tables from AppCommon.CommonDs.
			AppCommon.LoadCommonData();

			setupSearchControl();

			// Create memory index combo box items
			for( int i = 0; i < FILTER_COUNT; i++ )
			{
				// Items "01" to "20" have to exist before restoreSetting sets SelectedIndex.
				comboMemory.Items.Add((i+1).ToString("00"));
			}
			
			// Retrieve filter information
			restoreSetting();

			// Set maker
			setupMarker();
		}

		private void FormDlgSearch_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Save filter update conditions
			saveSetting();

			// Settings are saved before validation, so even an invalid entry is written to the
			// store.
			if(this.DialogResult == DialogResult.OK )
			{
				// Set new filter to DataView
				string filter = getFilter();
				if( filter != null )
				{
					// An empty string is accepted here and makes the view show all rows.
					_dv.RowFilter = filter;
				}
				else
				{
					// Keeps the dialog open after the error message so the user can correct the
					// rows.
					e.Cancel = true;
				}
			}
		}

		private void radioPageChange1_CheckedChanged(object sender, System.EventArgs e)
		{
			// Both panels share one location, and panelSearch1 comes first in the form's control
			// order, so hiding it shows panelSearch2. This handler also fires when the button is
			// unchecked because radioPageChange2 was chosen.
			panelSearch1.Visible = this.radioPageChange1.Checked;

			// Set maker
			setupMarker();
		}

		private void buttonClear_Click(object sender, System.EventArgs e)
		{
			// Clear search condition
			for( int i = 0; i < FILTER_COUNT; i ++ )
			{
				// Clears rows on both panels, not just the visible one. Nothing is written to the
				// store until the next save.
				_dbSearch[i].Clear();
			}

			// Set maker
			setupMarker();
		}

		private void comboMemory_SelectionChangeCommitted(object sender, System.EventArgs e)
		{
			// The old slot must be saved before _memoryIndex changes, or the new slot would be
			// overwritten with the old rows. SelectionChangeCommitted fires only on user choices,
			// so the SelectedIndex set in restoreSetting does not re-enter here.
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

			// Save memory index
			saveSetting();

			// Change memory index
			_memoryIndex = comboMemory.SelectedIndex;

			// Retrieve filter information
			restoreSetting();

			// Set maker
			setupMarker();

			System.Windows.Forms.Cursor.Current = Cursors.Default;
		}
	}
}
