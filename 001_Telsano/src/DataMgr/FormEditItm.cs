/*
 * A Windows Forms editor for the rows of itmtbl that belong to the item group passed to the
 * constructor. On load, setupData binds an AwDbNavigate navigator to a query of that group and
 * adds a computed search column. It then binds the list box, text boxes and editor combo to the
 * navigator's DataView. Before each operation the navigator raises NavigateRequested, where the
 * form stamps editor and timestamp values, assigns ids to new rows and vetoes deletes of items
 * still used in psntbl. Afterwards NavigateCompleted re-enables or disables the editing controls
 * by row count, and window location, size and list panel width are restored on load and saved on
 * closing.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using Telsano.Data;
using Telsano.Setting;
using Telsano.Utility;



namespace DataMgr
{
	/// <summary>
	/// Item Data
	/// </summary>
	public class FormEditItm : System.Windows.Forms.Form
	{
		#region Form Members

		private System.Windows.Forms.ListBox listNavigate;
		private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.Panel panel2;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.TextBox textName;
		private System.Windows.Forms.TextBox textId;
		private System.Windows.Forms.TextBox textSort;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.TextBox textTimestamp;
		private System.Windows.Forms.ComboBox comboEditor;
		private System.Windows.Forms.Label labelEditor;
		private System.Windows.Forms.Label labelTimestamp;
		private System.Windows.Forms.Label labelName;
		private System.Windows.Forms.Label labelSort;
		private System.Windows.Forms.Label labelId;

		/// <summary>
		/// Owns the bound DataView and the current row; its NavigateRequested and NavigateCompleted
		/// events drive all editing logic below.
		/// </summary>
		private AwDbNavigate awDbNavigate1;

		#endregion


		private System.ComponentModel.IContainer components;

		//--------------------
		// Instance Variables 
		//--------------------

		private string _itemGroupId;
		/// <summary>
		/// Taken from awDbNavigate1.View in setupData, so it is null until Load has run;
		/// setupControlsState reads it and must come after setupData.
		/// </summary>
		private DataView _dv;


		#region Constructor And Destructor
		
		/// <summary>
		/// The group id becomes the itm_id1 filter, the group of generated ids, and the key for the
		/// title and the psntbl column checked on delete.
		/// </summary>
		public FormEditItm(string itemGroupId)
		{
			InitializeComponent();

			_itemGroupId = itemGroupId;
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
		#endregion


		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FormEditItm));
			this.panel2 = new System.Windows.Forms.Panel();
			this.listNavigate = new System.Windows.Forms.ListBox();
			this.panel1 = new System.Windows.Forms.Panel();
			this.panel3 = new System.Windows.Forms.Panel();
			this.comboEditor = new System.Windows.Forms.ComboBox();
			this.labelEditor = new System.Windows.Forms.Label();
			this.labelTimestamp = new System.Windows.Forms.Label();
			this.textTimestamp = new System.Windows.Forms.TextBox();
			this.textName = new System.Windows.Forms.TextBox();
			this.textId = new System.Windows.Forms.TextBox();
			this.labelName = new System.Windows.Forms.Label();
			this.labelSort = new System.Windows.Forms.Label();
			this.labelId = new System.Windows.Forms.Label();
			this.textSort = new System.Windows.Forms.TextBox();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.awDbNavigate1 = new Telsano.Data.AwDbNavigate();
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.panel2.SuspendLayout();
			this.panel1.SuspendLayout();
			this.panel3.SuspendLayout();
			this.SuspendLayout();
			// 
			// panel2
			// 
			this.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel2.Controls.AddRange(new System.Windows.Forms.Control[] {
																				 this.listNavigate});
			this.panel2.Dock = System.Windows.Forms.DockStyle.Left;
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(204, 399);
			this.panel2.TabIndex = 0;
			// 
			// listNavigate
			// 
			this.listNavigate.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.listNavigate.ItemHeight = 12;
			this.listNavigate.Location = new System.Drawing.Point(15, 15);
			this.listNavigate.Name = "listNavigate";
			this.listNavigate.ScrollAlwaysVisible = true;
			this.listNavigate.Size = new System.Drawing.Size(174, 364);
			this.listNavigate.TabIndex = 0;
			this.listNavigate.TabStop = false;
			this.listNavigate.Tag = "";
			// 
			// panel1
			// 
			this.panel1.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.panel1.Controls.AddRange(new System.Windows.Forms.Control[] {
																				 this.panel3,
																				 this.splitter1,
																				 this.panel2});
			this.panel1.Location = new System.Drawing.Point(0, 24);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(592, 399);
			this.panel1.TabIndex = 1;
			// 
			// panel3
			// 
			this.panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel3.Controls.AddRange(new System.Windows.Forms.Control[] {
																				 this.comboEditor,
																				 this.labelEditor,
																				 this.labelTimestamp,
																				 this.textTimestamp,
																				 this.textName,
																				 this.textId,
																				 this.labelName,
																				 this.labelSort,
																				 this.labelId,
																				 this.textSort});
			this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel3.Location = new System.Drawing.Point(206, 0);
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(386, 399);
			this.panel3.TabIndex = 2;
			// 
			// comboEditor
			// 
			this.comboEditor.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.comboEditor.BackColor = System.Drawing.SystemColors.Window;
			this.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple;

			this.comboEditor.ForeColor = System.Drawing.SystemColors.WindowText;
			this.comboEditor.Location = new System.Drawing.Point(110, 89);
			this.comboEditor.Name = "comboEditor";
			this.comboEditor.Size = new System.Drawing.Size(259, 20);
			this.comboEditor.TabIndex = 7;
			this.comboEditor.TabStop = false;
			this.comboEditor.Leave += new System.EventHandler(this.comboData_Leave);

			// 
			// labelEditor
			// 
			this.labelEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelEditor.Location = new System.Drawing.Point(15, 90);
			this.labelEditor.Name = "labelEditor";
			this.labelEditor.Size = new System.Drawing.Size(90, 19);
			this.labelEditor.TabIndex = 6;
			this.labelEditor.Text = "Editor";
			this.labelEditor.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// labelTimestamp
			// 
			this.labelTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelTimestamp.Location = new System.Drawing.Point(15, 115);
			this.labelTimestamp.Name = "labelTimestamp";
			this.labelTimestamp.Size = new System.Drawing.Size(90, 19);
			this.labelTimestamp.TabIndex = 8;
			this.labelTimestamp.Text = "Edit Date";
			this.labelTimestamp.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// textTimestamp
			// 
			this.textTimestamp.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.textTimestamp.BackColor = System.Drawing.SystemColors.Window;
			this.textTimestamp.Location = new System.Drawing.Point(110, 115);
			this.textTimestamp.Name = "textTimestamp";
			this.textTimestamp.ReadOnly = true;
			this.textTimestamp.Size = new System.Drawing.Size(259, 19);
			this.textTimestamp.TabIndex = 9;
			this.textTimestamp.TabStop = false;
			this.textTimestamp.Text = "";
			// 
			// textName
			// 
			this.textName.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.textName.Location = new System.Drawing.Point(110, 40);
			this.textName.Name = "textName";
			this.textName.Size = new System.Drawing.Size(259, 19);
			this.textName.TabIndex = 3;
			this.textName.Tag = "";
			this.textName.Text = "";
			// 
			// textId
			// 
			this.textId.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.textId.BackColor = System.Drawing.SystemColors.Window;
			this.textId.Location = new System.Drawing.Point(110, 15);
			this.textId.Name = "textId";
			this.textId.ReadOnly = true;
			this.textId.Size = new System.Drawing.Size(259, 19);
			this.textId.TabIndex = 1;
			this.textId.TabStop = false;
			this.textId.Tag = "";
			this.textId.Text = "";
			// 
			// labelName
			// 
			this.labelName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelName.Location = new System.Drawing.Point(15, 40);
			this.labelName.Name = "labelName";
			this.labelName.Size = new System.Drawing.Size(90, 19);
			this.labelName.TabIndex = 2;
			this.labelName.Text = "Item Name";
			this.labelName.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// labelSort
			// 
			this.labelSort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelSort.Location = new System.Drawing.Point(15, 65);
			this.labelSort.Name = "labelSort";
			this.labelSort.Size = new System.Drawing.Size(90, 19);
			this.labelSort.TabIndex = 4;
			this.labelSort.Text = "Sort Text";
			this.labelSort.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// labelId
			// 
			this.labelId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.labelId.Location = new System.Drawing.Point(15, 15);
			this.labelId.Name = "labelId";
			this.labelId.Size = new System.Drawing.Size(90, 19);
			this.labelId.TabIndex = 0;
			this.labelId.Text = "ID";
			this.labelId.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// textSort
			// 
			this.textSort.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.textSort.Location = new System.Drawing.Point(110, 65);
			this.textSort.Name = "textSort";
			this.textSort.Size = new System.Drawing.Size(259, 19);
			this.textSort.TabIndex = 5;
			this.textSort.Tag = "";
			this.textSort.Text = "";
			// 
			// splitter1
			// 
			this.splitter1.Location = new System.Drawing.Point(204, 0);
			this.splitter1.MinExtra = 300;
			this.splitter1.MinSize = 150;
			this.splitter1.Name = "splitter1";
			this.splitter1.Size = new System.Drawing.Size(2, 399);
			this.splitter1.TabIndex = 1;
			this.splitter1.TabStop = false;
			// 
			// awDbNavigate1
			// 
			this.awDbNavigate1.BackColor = System.Drawing.SystemColors.Control;
			this.awDbNavigate1.CurrentRowPosition = -1;
			this.awDbNavigate1.Name = "awDbNavigate1";
			this.awDbNavigate1.NavigateListBox = null;
			this.awDbNavigate1.RowCountDisplayText = "0";
			this.awDbNavigate1.RowNumberDisplayText = "0";
			this.awDbNavigate1.SearchColName = "";
			this.awDbNavigate1.SearchDisplayText = "";
			this.awDbNavigate1.Size = new System.Drawing.Size(592, 24);
			this.awDbNavigate1.SortEnabled = false;
			this.awDbNavigate1.SortText = "";
			this.awDbNavigate1.TabIndex = 0;
			this.awDbNavigate1.NavigateCompleted += new Telsano.Data.AwNavigateCompletedEventHandler(this.awDbNavigate1_NavigateCompleted);
			this.awDbNavigate1.NavigateRequested += new Telsano.Data.AwNavigateRequestedEventHandler(this.awDbNavigate1_NavigateRequested);
			// 
			// FormEditItm
			// 
			this.AutoScale = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(592, 423);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.panel1,
																		  this.awDbNavigate1});
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.KeyPreview = true;
			this.Name = "FormEditItm";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.Text = "Item Data";
			this.Resize += new System.EventHandler(this.FormEditItm_Resize);
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormEditItm_Closing);
			this.Load += new System.EventHandler(this.FormEditItm_Load);
			this.panel2.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.panel3.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion


		#region Form Procedure

		/// <summary>
		/// Set whenever the editor combo loses focus and consumed by the next Search request, which
		/// first pushes an Update and then clears it.
		/// </summary>
		private bool _comboValueChanged = false;


		/// <summary>
		/// Doubles single quotes so a value can sit inside a SQL string literal, e.g. O'Neil
		/// becomes O''Neil; null becomes an empty string.
		/// </summary>
		private static string quoteSql(string value)
		{
			return (value == null) ? "" : value.Replace("'", "''");
		}


		private void setupData()
		{
			AppCommon.LoadCommonData();

			//---------------------------------------------
			// Create 'itm_filter' for search

			string sqlSelect = "SELECT *, ";
			// Resolves each row's editor id to the itm_name1 held in group '101' of the same
			// table, giving the x_itm_editor column used by the filter expression.
			sqlSelect +=  "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = tblX.itm_editor_id) AS x_itm_editor ";
 
			sqlSelect +=	"FROM itmtbl AS tblX ";
			// This is a text comparison, so ids such as '0' or an empty string are left out of the
			// view.
			sqlSelect +=	"WHERE itm_id1 = '" + quoteSql(_itemGroupId) + "' AND itm_id2 > '0'";

			awDbNavigate1.BindData(AppCommon.SrcFileName, "itmtbl", sqlSelect);
			// Must follow BindData, because the view only exists once the navigator has loaded the
			// query.
			_dv = awDbNavigate1.View;

			DataColumn dc = new DataColumn();
			dc.ColumnName = "x_itm_filter";
			dc.DataType   = typeof(string);
			// Example: id 00003, name Red, null sort and editor name Admin give "00003 Red
			// Admin", with two spaces where the empty sort text sits.
			string expr = "itm_id2";
			expr += " + ' ' + ISNULL(itm_name1, '')";
			expr += " + ' ' + ISNULL(itm_sort, '')";
			// In a DataColumn expression a null operand makes the whole concatenation null, so
			// nullable operands are replaced with empty strings.
			expr += " + ' ' + ISNULL(x_itm_editor, '')";
			dc.Expression = expr;
			_dv.Table.Columns.Add(dc);

			// Empty-string defaults keep new rows from holding nulls in these columns.
			_dv.Table.Columns["itm_name1"].DefaultValue     = "";
			_dv.Table.Columns["itm_name2"].DefaultValue     = "";
			_dv.Table.Columns["itm_sort"].DefaultValue      = "";
			_dv.Table.Columns["itm_editor_id"].DefaultValue = "";

			// Set Search Column and Sort Condition
			awDbNavigate1.SearchColName = "x_itm_filter";			
			// Pointing the search at the computed column lets one search text match the id, name,
			// sort text or editor name.
			awDbNavigate1.SortText      = "itm_sort, itm_name1";

			// Bind Data to Controls
			awDbNavigate1.NavigateListBox = listNavigate;           // Navigator ListBox

			listNavigate.DataSource    = _dv;
			listNavigate.DisplayMember = "itm_name1";

			textId.DataBindings.Add("Text", _dv, "itm_id2");
			textName.DataBindings.Add("Text", _dv, "itm_name1");
			textSort.DataBindings.Add("Text", _dv, "itm_sort");
			textTimestamp.DataBindings.Add("Text", _dv, "itm_timestamp");
			comboEditor.DataBindings.Add("SelectedValue", _dv, "itm_editor_id");

			DataViewManager dvm = new DataViewManager(AppCommon.CommonDs);
			// The editor list comes from dtEditor in AppCommon.CommonDs, filled by LoadCommonData
			// at the top of this method; its itm_id2 values are what itm_editor_id holds.
			comboEditor.DataSource    = dvm.CreateDataView(AppCommon.CommonDs.Tables["dtEditor"]);
			comboEditor.ValueMember   = "itm_id2";
			comboEditor.DisplayMember = "itm_name1";
			// .NET pushes the current row's value again once the combo's list is set, Mono does not.
			comboEditor.DataBindings["SelectedValue"].ReadValue();
		}


		/// <summary>
		/// Reads MAX(itm_id2) over the whole group, including rows the view hides, and returns the
		/// next number padded to five digits. For a max of "00041" that is 41 + 1 = "00042". A
		/// DBNull result gives "00001", and a max below 1 also restarts at 1.
		/// </summary>
		private string getNewId()
		{
			#region Getting New ID
			
			int minNum = 1;
			int maxNum;
			int newNum;

			// Execute sql
			AwDbData dbData = new AwDbData(AppCommon.SrcFileName);

			string sql = "SELECT MAX(itm_id2) ";
			sql +=       "FROM itmtbl ";
			sql +=       "WHERE itm_id1 = '" + quoteSql(_itemGroupId) + "'";
			object obj = dbData.ExecuteScalar(sql, true);

			if (obj == System.DBNull.Value)
			{
				newNum = minNum;
			}
			else
			{
				maxNum = Convert.ToInt32(obj);
				newNum = (maxNum < minNum) ? minNum : maxNum + 1;
			}

			return newNum.ToString("00000");

			#endregion
		}


		/// <summary>
		/// Returns true only when a current row exists and no psntbl row refers to its itm_id2 in
		/// the column that belongs to this group. A null query result fails silently, while a
		/// non-zero count also shows a message.
		/// </summary>
		private bool checkDataForDelete()
		{
			//---------------------
			// Check Corrent Record
			//---------------------

			// Execute sql
			AwDbData dbData = new AwDbData(AppCommon.SrcFileName);
			DataRowView currentRow = awDbNavigate1.CurrentRow;
			
			// Check Curent Row
			if (currentRow == null)
			{
				return false;
			}


			string colName = "";

			// Set Item ID Column Name
			switch (_itemGroupId)
			{
				case "201":
					colName = "psn_itm1_id";
					break;

				case "202":
					colName = "psn_itm2_id";
					break;

				case "203":
					colName = "psn_itm3_id";
					break;
			}


			// Get Item ID
			string itemId = currentRow["itm_id2"].ToString();

			// Check Using Item
			string sql = "SELECT COUNT(*) FROM psntbl WHERE " + colName + " = '" + quoteSql(itemId)  + "'";
			object obj = dbData.ExecuteScalar(sql, true);

			if (obj == null)
			{
				return false;
			}

			if (int.Parse(obj.ToString()) == 0)
			{
				return true;
			}
			else
			{
				// Display Message
				string message = "Cannot delete this data because it is used.    ";
				MessageBox.Show(message, "Confirmation", 
								MessageBoxButtons.OK, MessageBoxIcon.Information);

				return false;
			}
		}


		/// <summary>
		/// With an empty view, panel1 is disabled, text boxes and combos are greyed, and focus goes
		/// to the navigator, whose Add stays reachable. The exact-type test skips labels and any
		/// subclass of TextBox or ComboBox.
		/// </summary>
		private void setupControlsState()
		{
			bool isEnabled;


			if (_dv.Count == 0)
			{
				isEnabled = false;
				awDbNavigate1.Focus();
			}
			else
			{
				isEnabled = true;
			}


			panel1.Enabled = isEnabled;

			foreach (Control ctrl in panel3.Controls)
			{
				if (ctrl.GetType() == typeof(TextBox) || ctrl.GetType() == typeof(ComboBox))
				{
					ctrl.Enabled = isEnabled;

					if (isEnabled)
					{
						ctrl.BackColor = SystemColors.Window;
					}
					else
					{
						ctrl.BackColor = SystemColors.Control;
					}
				}
			}
		}


		#endregion


		#region Form Event
		/// <summary>
		/// Order matters: the title is set first, then setupData creates _dv, then saved state is
		/// restored, and setupControlsState runs last because it reads _dv.
		/// </summary>
		private void FormEditItm_Load(object sender, System.EventArgs e)
		{
			switch (_itemGroupId)
			{
				case "201":
					Text = "Item 1"; 
					break;

				case "202":
					Text = "Item 2";
					break;

				case "203":
					Text = "Item 3";
					break;
			}


			//------------------------
			// Prepare Data Navigation
			//------------------------
			setupData();


			//--------------------
			// Restore Form State
			//--------------------

			// Restore Location
			AwFormSetting formSetting = new AwFormSetting();

			formSetting.RestoreLocation(this);
			formSetting.RestoreSize(this);

			
			// Restore Splitter Bar Position
			AwIni setting = new AwIni();

			try
			{
				// A missing value falls back to the current width; an unparsable one is swallowed
				// by the empty catch, leaving the designer width.
				panel2.Width = int.Parse(setting.GetValue(Name, "Panel2Width", panel2.Width.ToString()));
			}
			catch
			{
			}

			// Setup Controls State
			setupControlsState();
		}


		private void FormEditItm_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			//----------------------
			// Save Form State 
			//----------------------

			// Commit lastest Cell Data
			AwNavigateResult moveResult = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
			
			if (moveResult == AwNavigateResult.Uncompleted)
			{
				e.Cancel = true;
			}


			// Save Location and Size
			AwFormSetting formSetting = new AwFormSetting();

			formSetting.SaveLocation(this);
			formSetting.SaveSize(this);


			// Save Splitter Bar Position
			AwIni setting = new AwIni();

			// Only a normal-state width is stored, so a minimized or maximized layout does not
			// overwrite the saved splitter position.
			if (this.WindowState == FormWindowState.Normal)
			{
				setting.WriteValue(Name, "Panel2Width", panel2.Width.ToString());
			}
		}


		private void FormEditItm_Resize(object sender, System.EventArgs e)
		{
			//-------------------------------------------------
			// Hide ListBox, if Form is Too Narrow (# Bug Fix #)
			//-------------------------------------------------

			if (WindowState != FormWindowState.Minimized)
			{
				// Keeps the list panel from shrinking below the splitter's MinSize of 150 while
				// the form is not minimized.
				if (panel2.Width <= splitter1.MinSize)
				{
					panel2.Width = splitter1.MinSize;
				}
			}
		}
		#endregion


		#region awDbNavigate1 Event

		/// <summary>
		/// Every request stamps the current row with the editor id and the current time. Add also
		/// seeds the new row's group, generated id, editor and time. An allowed Delete jumps to the
		/// Update case, which does nothing, so the delete proceeds.
		/// </summary>
		private void awDbNavigate1_NavigateRequested(object sender, AwNavigateRequestedEventArgs e)
		{
			//---------------
			// Check Procedure
			//---------------

			// Set Each Operation
			e.CurrentRowModifyColsName  = new string[]{"itm_editor_id", "itm_timestamp"};
			// The time goes through GetDateTimeForDB and is converted back, so the stored value
			// has the form the database helper produces.
			e.CurrentRowModifyColsValue = new object[]{AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};


			switch (e.NavigateType)
			{
				case AwNavigateType.Add:
					e.NewRowModifyColsName  = new string[]{"itm_id1", "itm_id2", "itm_editor_id", "itm_timestamp"};
					e.NewRowModifyColsValue = new object[]{_itemGroupId, getNewId(), AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};

					break;


				case AwNavigateType.Delete:
					if (!checkDataForDelete())
					{
						e.Cancel = true;
					}
					else
					{
						// ---> No Break!
						goto case AwNavigateType.Update;
					}

					break;


				case AwNavigateType.Search:
					// Update recored when Combo Value has Changed
					if (_comboValueChanged)
					{
						// This nested Navigate raises NavigateRequested again with Update before
						// the search continues; the flag is cleared only after it returns.
						awDbNavigate1.Navigate(AwNavigateType.Update);
						_comboValueChanged = false;
					}

					break;

				case AwNavigateType.Update:
					// Do Nothing Here
					break;

				case AwNavigateType.Sort:
					// Do Nothing Here
					break;
			}
		}


		/// <summary>
		/// Runs after every navigator operation, so the enabled state always follows the current
		/// row count.
		/// </summary>
		private void awDbNavigate1_NavigateCompleted(object sender, AwNavigateCompletedEventArgs e)
		{
			//---------------
			// Check Procedure
			//---------------

			// Check Data Visible or Hide
			setupControlsState();


			switch(e.NavigateType)
			{
				case AwNavigateType.Add:
					// Focus Name Field
					textName.Focus();
					break;
			}

			// Update Common Data Timestamp
			if (e.DataState == AwDataState.Modified)
			{
				// Only operations that changed data refresh the shared common-data timestamp.
				AppCommon.UpdateCommonDataTimestamp();
			}
		}
		#endregion


		#region Event of the Control Composed
		/// <summary>
		/// Matches the typed text to a list item, then flags the row for update on every leave,
		/// whether or not the value actually changed.
		/// </summary>
		private void comboData_Leave(object sender, System.EventArgs e)
		{
			AwControlUtility.SetComboBoxMatchingItem((ComboBox)sender);

			// Update recored when Combo Value has Changed
			_comboValueChanged = true;

		}
		#endregion
	}
}
