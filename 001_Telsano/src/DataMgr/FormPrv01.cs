/*
 * Loads person records with scalar-subquery lookups, adds computed columns, and draws them as a
 * paged preview. Records are filtered and sorted through a DataView, and each page holds up to
 * five record boxes. The constructor stores an initial row filter, and Load applies it through
 * loadData. Load then builds an AwDbPrintSupport over the view; that object supplies the page
 * count and each page's row range. On each CurrentPageChanged event, drawDocument paints the page
 * whose number the preview control currently holds. The toolbar clears the filter or opens a
 * search dialog, after which the print support and page count are rebuilt; Load and Closing
 * restore and save the window placement.
 */
namespace DataMgr {
	using System;
	using System.Drawing;
	using System.Drawing.Text;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Data;
	using System.Data.SqlClient;
	using System.Data.OleDb;
	using System.Data.Odbc;
	using Telsano;
	using Telsano.Data;
	using Telsano.Utility;
	using Telsano.PrintPreview;

	public class FormPrv01 : System.Windows.Forms.Form
	{
		/// <summary>
		/// Its PageNumber and PageCount drive what drawDocument paints and the footer it prints.
		/// </summary>
		private AwPrintPreview awPrintPreview1;
		private System.Windows.Forms.ToolBar toolBar1;
		private System.Windows.Forms.ToolBarButton toolBarButton1;
		private System.Windows.Forms.ToolBarButton toolBarButton2;
		private System.Windows.Forms.ImageList imageList1;
		private System.Windows.Forms.Panel panelToolBar;
		private System.ComponentModel.IContainer components;

		//----- Added member data definition
		private int _pageRowMax = 5;
		/// <summary>
		/// Holds the filled person table; loadData adds computed columns to its table and the
		/// search dialog receives this object.
		/// </summary>
		private AwDbExData _dbExData;
		/// <summary>
		/// The view that drawDocument indexes by row; its RowFilter and Sort determine which
		/// records appear and in what order.
		/// </summary>
		private DataView _dv;
		/// <summary>
		/// Null until Load succeeds; rebuilt after every toolbar action because page ranges depend
		/// on the filtered row count.
		/// </summary>
		private AwDbPrintSupport _printSupport;
		/// <summary>
		/// Initial row filter; an empty string leaves every row visible.
		/// </summary>
		private string _filter = "";

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
					components.Dispose();
			}
			base.Dispose( disposing );
		}


		#region Form Designer generated code
		/// <summary>
		/// はこのメソッドの内容をコード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FormPrv01));
			this.awPrintPreview1 = new Telsano.PrintPreview.AwPrintPreview();
			this.panelToolBar = new System.Windows.Forms.Panel();
			this.toolBar1 = new System.Windows.Forms.ToolBar();
			this.toolBarButton1 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton2 = new System.Windows.Forms.ToolBarButton();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.panelToolBar.SuspendLayout();
			this.SuspendLayout();
			// 
			// awPrintPreview1
			// 
			this.awPrintPreview1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.awPrintPreview1.HandCursorEnabled = true;
			this.awPrintPreview1.Name = "awPrintPreview1";
			this.awPrintPreview1.PreviewScale = 1F;
			this.awPrintPreview1.Size = new System.Drawing.Size(692, 473);
			this.awPrintPreview1.TabIndex = 0;
			this.awPrintPreview1.CurrentPageChanged += new Telsano.PrintPreview.AwCurrentPageChangedEventHandler(this.awPrintPreview1_CurrentPageChanged);
			// 
			// panelToolBar
			// 
			this.panelToolBar.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this.toolBar1});
			this.panelToolBar.Location = new System.Drawing.Point(338, 1);
			this.panelToolBar.Name = "panelToolBar";
			this.panelToolBar.Size = new System.Drawing.Size(200, 22);
			this.panelToolBar.TabIndex = 1;
			// 
			// toolBar1
			// 
			this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																						this.toolBarButton1,
																						this.toolBarButton2});
			this.toolBar1.Divider = false;
			this.toolBar1.DropDownArrows = true;
			this.toolBar1.ImageList = this.imageList1;
			this.toolBar1.Name = "toolBar1";
			this.toolBar1.ShowToolTips = true;
			this.toolBar1.Size = new System.Drawing.Size(200, 23);
			this.toolBar1.TabIndex = 0;
			this.toolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
			// 
			// toolBarButton1
			// 
			this.toolBarButton1.ToolTipText = "Clear Search Condition";
			this.toolBarButton1.ImageIndex = 0;
			// 
			// toolBarButton2
			// 
			this.toolBarButton2.ToolTipText = "Search";
			this.toolBarButton2.ImageIndex = 1;
			// 
			// imageList1
			// 
			this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// FormPrv01
			// 
			this.AutoScale = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(692, 473);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.panelToolBar,
																		  this.awPrintPreview1});
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "FormPrv01";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Preview";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormPrv01_Closing);
			this.Load += new System.EventHandler(this.FormPrv01_Load);
			this.panelToolBar.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
		
		//----- Form constructor
		public FormPrv01(string filterText)
		{
			InitializeComponent();

			// Only stored here; loadData applies it during Load.
			_filter = filterText;
		}


		//----- Form Load
		private bool loadData()
		{
			// Bound to the source file name and the person table.
			_dbExData = new AwDbExData(AppCommon.SrcFileName, "psntbl");
			
			string sql = "SELECT *, ";
			sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, ";
			sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, ";
			sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, ";
			sql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, ";
			sql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, ";
			sql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, ";
			sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor ";
			sql += "FROM psntbl";

			// On failure no view or computed columns exist, so Load closes the form instead of
			// building print support.
			if(!_dbExData.Fill(sql))
			{
				return false;
			}
			
			//----- Add computation camp (before).
			//x_psn_id
			DataColumn col1 = new DataColumn();
			// Example: psn_id1 "A" and psn_id2 "7" give "A-7"; drawDocument prints this and it is
			// the second sort key.
			col1.ColumnName = "x_psn_id";
			col1.DataType = typeof(System.String);
			string exp1 = "psn_id1 + '-' + psn_id2";
			col1.Expression = exp1;
			_dbExData.View.Table.Columns.Add(col1);

			//x_psn_address
			DataColumn col2 = new DataColumn();
			col2.ColumnName = "x_psn_address";
			col2.DataType = typeof(System.String);
			// ISNULL keeps one missing part from blanking the other, e.g. "Main St" plus null
			// gives "Main St".
			string exp2 = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')";
			col2.Expression = exp2;
			_dbExData.View.Table.Columns.Add(col2);

			//x_psn_filter
			DataColumn col3 = new DataColumn();
			// Joins the ID and the text fields into one space-separated string, so a single
			// RowFilter condition can test all of them through one column.
			col3.ColumnName = "x_psn_filter";
			col3.DataType = typeof(System.String);
			string exp3 = "";
			// References x_psn_id, so col1 must be added before this column, and the x_psn_itm and
			// x_psn_editor names must exist in the SELECT.
			exp3 += "x_psn_id";
			exp3 += " + ' ' + ISNULL(psn_name1, '')";
			exp3 += " + ' ' + ISNULL(psn_name2, '')";
			exp3 += " + ' ' + ISNULL(psn_zip, '')";
			exp3 += " + ' ' + ISNULL(psn_address1, '')";
			exp3 += " + ' ' + ISNULL(psn_address2, '')";
			exp3 += " + ' ' + ISNULL(psn_phone1, '')";
			exp3 += " + ' ' + ISNULL(psn_phone2, '')";
			exp3 += " + ' ' + ISNULL(psn_phone3, '')";
			exp3 += " + ' ' + ISNULL(psn_mail1, '')";
			exp3 += " + ' ' + ISNULL(psn_mail2, '')";
			exp3 += " + ' ' + ISNULL(psn_website, '')";
			exp3 += " + ' ' + ISNULL(x_psn_itm1, '')";
			exp3 += " + ' ' + ISNULL(x_psn_itm2, '')";
			exp3 += " + ' ' + ISNULL(x_psn_itm3, '')";
			exp3 += " + ' ' + ISNULL(psn_other, '')";
			exp3 += " + ' ' + ISNULL(x_psn_editor, '')";
			col3.Expression = exp3;
			_dbExData.View.Table.Columns.Add(col3);

			//----- Add computation camp (after)

			//----- Create data-view object
			_dv = _dbExData.View;

			//----- Set Row filter
			_dv.RowFilter = _filter;

			//----- Sort
			string sort = "psn_name1";
			// The ID breaks ties between records that share a name.
			sort += ", x_psn_id";
			_dv.Sort = sort;


			return true;
		}


		//----- Draw print preview frcm PaintEventArgs

		private void drawDocument(AwGraphicsEventArgs e)
		{
			//----- Color
			SolidBrush brush = new SolidBrush(Color.Black);

			//----- Pen
			Pen thinPen = new Pen(Color.Black, 0.1f);
			// Widths are in the page units used by every coordinate below.
			Pen normalPen = new Pen(Color.Black, 0.2f);
			Pen thickPen = new Pen(Color.Black, 0.3f);

			//----- Alignment
			StringFormat sfLeft = new StringFormat();
			StringFormat sfCenter = new StringFormat();
			StringFormat sfRight = new StringFormat();
			StringFormat sfMulti = new StringFormat();

			// NoWrap keeps single-line cells on one line; LineLimit on sfMulti shows only the
			// whole lines that fit the Others cell.
			sfLeft.Alignment = StringAlignment.Near;
			sfCenter.Alignment = StringAlignment.Center;
			sfRight.Alignment = StringAlignment.Far;

			sfLeft.FormatFlags = StringFormatFlags.NoWrap;
			sfCenter.FormatFlags = StringFormatFlags.NoWrap;
			sfRight.FormatFlags = StringFormatFlags.NoWrap;
			sfMulti.FormatFlags = StringFormatFlags.LineLimit;

			//----- Default print-location
			float pageRectHeight = 297f;
			float pageTopMargin = 27f;
			float pageBottomMargin = 21f;

			// Example: 297 - 27 - 21 = 249, so with five rows per page each slot is 249 / 5 = 49.8
			// tall.
			float pageRectBodyHeight = pageRectHeight - pageTopMargin - pageBottomMargin;
			float singleRowHeight = pageRectBodyHeight / (float)_pageRowMax;

			// Index 0 is unused. posY[1] = 27, posY[2] = 76.8 and posY[5] = 226.2; each 45-tall
			// box starts 2 below its slot top, so the last box ends at 273.2, above the footer
			// rule at 278.
			float[] posY = new float[_pageRowMax + 1];		//-- 1-origin
			for(int i = 1; i <= _pageRowMax; ++i)
			{
				posY[i] = pageTopMargin + singleRowHeight * (i - 1);
			}

			//----- Set header
			string strTmp = "";
			strTmp = "Personal Data List";
			// Title and date share one rectangle; the center and far alignments keep them apart.
			e.Graphics.DrawString(strTmp, new Font("Arial Black", 12.0f), brush, new RectangleF(15f, 15, 180, 5), sfCenter);
			strTmp = "Printed Date " + DateTime.Now.ToString("g");
			e.Graphics.DrawString(strTmp, new Font("Arial", 7.0f), brush, new RectangleF(15f, 15, 180, 5), sfRight);

			e.Graphics.DrawLine(normalPen, 15, 24, 195, 24);

			//----- Set the number of rows for each page
			int rowCount = _printSupport.GetPageRowCount(awPrintPreview1.PageNumber);
			// rowIndex is the view index of this page's first record, and rowCount is how many
			// records this page shows.
			int rowIndex = _printSupport.GetPageFirstRowIndex(awPrintPreview1.PageNumber);

			//----- Set data
			for(int i = 1; i <= rowCount; i++)
			{
				//----- Draw line
				e.Graphics.DrawRectangle(thinPen, 17.5f, posY[i] + 2f, 175f, 45f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 7f, 192.5f, posY[i] + 7f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 12f, 192.5f, posY[i] + 12f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 17f, 192.5f, posY[i] + 17f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 22f, 192.5f, posY[i] + 22f);
				// The left half has no rule at 27, so Address spans two rows; the right half stops
				// at 32, leaving Others a merged 15-unit cell.
				e.Graphics.DrawLine(thinPen, 105f, posY[i] + 27f, 192.5f, posY[i] + 27f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 32f, 192.5f, posY[i] + 32f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 37f, 105f, posY[i] + 37f);
				e.Graphics.DrawLine(thinPen, 17.5f, posY[i] + 42f, 105f, posY[i] + 42f);
				e.Graphics.DrawLine(thinPen, 37.5f, posY[i] + 2f, 37.5f, posY[i] + 47f);
				e.Graphics.DrawLine(thinPen, 105f, posY[i] + 2f, 105f, posY[i] + 47f);
				e.Graphics.DrawLine(thinPen, 125f, posY[i] + 2f, 125f, posY[i] + 47f);

				//----- heading
				e.Graphics.DrawString("ID", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 3f, 20, 5), sfCenter);
				e.Graphics.DrawString("Name", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 8f, 20, 5), sfCenter);
				e.Graphics.DrawString("Nickname", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 13f, 20, 5), sfCenter);
				e.Graphics.DrawString("Zip Code", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 18f, 20, 5), sfCenter);
				// Placed at 25.5 to sit centered across the two merged address rows.
				e.Graphics.DrawString("Address", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 25.5f, 20, 5), sfCenter);
				e.Graphics.DrawString("Phone 1", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 33f, 20, 5), sfCenter);
				e.Graphics.DrawString("Phone 2", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 38f, 20, 5), sfCenter);
				e.Graphics.DrawString("Phone 3", new Font("Arial", 9.0f), brush, new RectangleF(17.5f, posY[i] + 43f, 20, 5), sfCenter);
				e.Graphics.DrawString("E-mail 1", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 3f, 20, 5), sfCenter);
				e.Graphics.DrawString("E-mail 2", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 8f, 20, 5), sfCenter);
				e.Graphics.DrawString("Web", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 13f, 20, 5), sfCenter);
				e.Graphics.DrawString("Item 1", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 18f, 20, 5), sfCenter);
				e.Graphics.DrawString("Item 2", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 23f, 20, 5), sfCenter);
				e.Graphics.DrawString("Item 3", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 28f, 20, 5), sfCenter);
				// Drawn at 38, mid-height within the merged Others cell.
				e.Graphics.DrawString("Others", new Font("Arial", 9.0f), brush, new RectangleF(105f, posY[i] + 38f, 20, 5), sfCenter);

				//----- Data
				//--- ID
				strTmp = _dv[rowIndex]["x_psn_id"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 3f, 65, 5), sfLeft);
				//--- Name
				strTmp = _dv[rowIndex]["psn_name1"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 8f, 65, 5), sfLeft);
				//--- Nickname
				strTmp = _dv[rowIndex]["psn_name2"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 13f, 65, 5), sfLeft);
				//--- Zip Code
				strTmp = _dv[rowIndex]["psn_zip"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 18f, 65, 5), sfLeft);
				//--- Address
				strTmp = _dv[rowIndex]["psn_address1"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 23f, 65, 5), sfLeft);
				//--- "
				strTmp = _dv[rowIndex]["psn_address2"].ToString();
				// Second address line, in the lower half of the merged Address cell, under the
				// same label.
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 28f, 65, 5), sfLeft);
				//--- Phone 1
				strTmp = _dv[rowIndex]["psn_phone1"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 33f, 65, 5), sfLeft);
				//--- Phone 2
				strTmp = _dv[rowIndex]["psn_phone2"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 38f, 65, 5), sfLeft);
				//--- Phone 3
				strTmp = _dv[rowIndex]["psn_phone3"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(39f, posY[i] + 43f, 65, 5), sfLeft);
				//--- E-mail 1
				strTmp = _dv[rowIndex]["psn_mail1"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 3f, 65, 5), sfLeft);
				//--- E-mail 2
				strTmp = _dv[rowIndex]["psn_mail2"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 8f, 65, 5), sfLeft);
				//--- Web
				strTmp = _dv[rowIndex]["psn_website"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 13f, 65, 5), sfLeft);
				//--- Item 1
				strTmp = _dv[rowIndex]["x_psn_itm1"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 18f, 65, 5), sfLeft);
				//--- Item 2
				strTmp = _dv[rowIndex]["x_psn_itm2"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 23f, 65, 5), sfLeft);
				//--- Item 3
				strTmp = _dv[rowIndex]["x_psn_itm3"].ToString();
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 28f, 65, 5), sfLeft);
				//--- Others
				strTmp = _dv[rowIndex]["psn_other"].ToString();
				// The rectangle is 14 tall, enough for multiple lines; with LineLimit a partly
				// fitting line is not drawn.
				e.Graphics.DrawString(strTmp, new Font("Arial", 9.0f), brush, new RectangleF(126.5f, posY[i] + 33f, 65, 14), sfMulti);

				// Moves to the next record in view order for the next box.
				rowIndex++;
			}

			e.Graphics.DrawLine(normalPen, 15, 278, 195, 278);

			//----- Print page number
			int nowPage = awPrintPreview1.PageNumber;
			int pageCount = awPrintPreview1.PageCount;
			strTmp = nowPage.ToString() + " / " + pageCount.ToString();
			// Example: page 2 of 7 prints "2 / 7".
			e.Graphics.DrawString(strTmp, new Font("Arial", 8.5f), System.Drawing.Brushes.Black, new RectangleF(15f, 282, 180, 5f), sfCenter);
		}

		
		private void FormPrv01_Load(object sender, System.EventArgs e)
		{
			this.Text = "Personal Data List";

			//----- Restore window size
			AwFormSetting fs = new AwFormSetting();
			// Window placement is restored before the data load so the form opens where it was
			// last saved.
			fs.RestoreLocation(this);
			fs.RestoreSize(this);

			//----- Open & create data
			if(!loadData())
			{
				// Queues Close to run after this handler returns instead of closing from inside
				// Load; print support is never built in this path.
				this.BeginInvoke(new MethodInvoker(this.Close));
				return;
			}

			//----- Create print support object
			_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "");

			//----- Print Preview
			awPrintPreview1.PageCount = _printSupport.GetPageCount();
			// Repaints the preview with the new page count.
			awPrintPreview1.Refresh();
		}

		private void FormPrv01_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			//----- Save window size
			AwFormSetting fs = new AwFormSetting();
			// Saves the current placement for the next RestoreLocation and RestoreSize in Load.
			fs.SaveLocation(this);
			fs.SaveSize(this);
		}


		//----- Search operation
		private void toolBar1_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// Cases follow the order of buttons in toolBar1.Buttons; reordering the buttons
			// changes which action runs.
			switch(toolBar1.Buttons.IndexOf(e.Button))
			{
				case 0:		//-- Clear Search Condition
					// Also removes the filter passed to the constructor, so every row shows.
					_dv.RowFilter = "";
					break;
				case 1:		//-- Search
					//-- No page while the dialog changes the filter (Mono paints the page before ShowDialog returns)
					awPrintPreview1.PageCount = 0;
					// The dialog receives _dbExData, not _dv; the rebuild below reads whatever
					// filter _dv holds once the dialog closes.
					FormDlgSearch frm = new FormDlgSearch(_dbExData);
					frm.ShowDialog(this);
					frm.Dispose();
					break;
			}

			//----- Create print support object
			_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "");

			//----- Print Preview
			awPrintPreview1.PageCount = _printSupport.GetPageCount();
			awPrintPreview1.Refresh();
		}

		/// <summary>
		/// Each page change repaints only the current page; drawDocument takes the page number from
		/// the preview control, not from e.
		/// </summary>
		private void awPrintPreview1_CurrentPageChanged(object sender, AwGraphicsEventArgs e)
		{
			//----- Draw print preview frcm PaintEventArgs(use Event-handler)
			drawDocument(e);
		}
	}
}
