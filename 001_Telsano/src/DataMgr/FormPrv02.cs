/*
 * Shows a paged print preview of the person table (psntbl), titled, grouped and sorted by one of
 * three item groups chosen by the id "201", "202" or "203". On Load the form restores its window
 * placement and calls loadData, which fills a DataView with lookup and computed columns and
 * applies the given row filter and sort. It then builds an AwDbPrintSupport over that view to get
 * the page count. Each time the preview control raises CurrentPageChanged, drawDocument paints
 * that page, asking the print support for the page's row count, first row index and grouping
 * value. The toolbar either clears the filter or opens a search dialog on the same data object,
 * then rebuilds the print support and page count.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Telsano.Data;

namespace DataMgr
{
	/// <summary>
	/// Summary description for FormPrv02.
	/// </summary>
	public class FormPrv02 : System.Windows.Forms.Form
	{
		private Telsano.PrintPreview.AwPrintPreview awPrintPreview1;

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FormPrv02));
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
			this.awPrintPreview1.PreviewScale = 1;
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
			this.toolBarButton1.ImageIndex = 0;
			this.toolBarButton1.ToolTipText = "Clear Search Condition";
			// 
			// toolBarButton2
			// 
			this.toolBarButton2.ImageIndex = 1;
			this.toolBarButton2.ToolTipText = "Search";
			// 
			// imageList1
			// 
			this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// FormPrv02
			// 
			this.AutoScale = false;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(692, 473);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.panelToolBar,
																		  this.awPrintPreview1});
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "FormPrv02";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Preview";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormPrv02_Closing);
			this.Load += new System.EventHandler(this.FormPrv02_Load);
			this.panelToolBar.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if (disposing && (components != null)) 
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Rows per page. drawDocument divides the body height by it, so with 50 each row is (297 -
		/// 42 - 18) / 50 = 4.74 high, and it is passed to AwDbPrintSupport.
		/// </summary>
		private int _pageRowMax = 50;
		/// <summary>
		/// A RowFilter expression that loadData applies once; an empty string leaves all rows
		/// visible.
		/// </summary>
		private string _filter = "";
		private string _itemGroupId;
		private Telsano.Data.AwDbExData _dbExData;
		/// <summary>
		/// The same view as _dbExData.View, so filters set through _dbExData by the search dialog
		/// change what _dv shows.
		/// </summary>
		private System.Data.DataView _dv;
		/// <summary>
		/// Rebuilt after every filter change so that page counts and row indexes match the current
		/// rows of _dv.
		/// </summary>
		private AwDbPrintSupport _printSupport;

		private System.Windows.Forms.ToolBar toolBar1;
		private System.Windows.Forms.ToolBarButton toolBarButton2;
		private System.Windows.Forms.ImageList imageList1;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ToolBarButton toolBarButton1;
		private System.Windows.Forms.Panel panelToolBar;

		/// <summary>
		/// Only stores the arguments; data is loaded in the Load handler, not here.
		/// </summary>
		public FormPrv02(string itemGroupId, string filterText)
		{
			InitializeComponent();

			// Constructor
			_itemGroupId = itemGroupId;
			_filter = filterText;
		}

		private bool loadData()
		{
			_dbExData = new Telsano.Data.AwDbExData(AppCommon.SrcFileName, "psntbl");

			// ##################################################

			string strSql = "SELECT *, ";

			// Correlated subqueries look up each person's item names in itmtbl, where itm_id1
			// selects the item group and itm_id2 matches the person's item id.
			strSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, ";
			strSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, ";
			strSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, ";

			// These itmtbl sort values become the first sort key, so groups follow itmtbl's order
			// rather than the alphabetical order of the names.
			strSql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, ";
			strSql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, ";
			strSql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, ";
			
			strSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor ";
			
			strSql += "FROM psntbl";

			// On failure the caller closes the form without building any pages.
			if (_dbExData.Fill(strSql) == false)
			{
				return false;
			}

			// ##################################################

			{
				// Expression columns are added to the filled table and computed by ADO.NET from
				// other columns; for example psn_id1 "A" and psn_id2 "7" give "A-7".
				System.Data.DataColumn dc = new System.Data.DataColumn();
    
				// Column
				dc.ColumnName = "x_psn_id";
				dc.DataType = typeof(String);
				dc.Expression = "psn_id1 + '-' + psn_id2";

				_dbExData.View.Table.Columns.Add(dc);
			}

			{
				System.Data.DataColumn dc = new System.Data.DataColumn();
    
				// Column
				dc.ColumnName = "x_psn_address";
				dc.DataType = typeof(String);
				// ISNULL keeps a null in one address part from making the whole result null.
				dc.Expression = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')";

				_dbExData.View.Table.Columns.Add(dc);
			}

			{
				System.Data.DataColumn dc = new System.Data.DataColumn();
    
				// Column
				dc.ColumnName = "x_psn_filter";
				// Joins the searchable fields into one space-separated string that a single
				// RowFilter expression can test. It refers to x_psn_id, so that column must be
				// added first.
				dc.DataType = typeof(String);

				string sFilterText = "ISNULL(x_psn_id, '')";
				sFilterText += " + ' ' + ISNULL(psn_name1, '')";
				sFilterText += " + ' ' + ISNULL(psn_name2, '')";
				sFilterText += " + ' ' + ISNULL(psn_zip, '')";
				sFilterText += " + ' ' + ISNULL(psn_address1, '')";
				sFilterText += " + ' ' + ISNULL(psn_address2, '')";
				sFilterText += " + ' ' + ISNULL(psn_phone1, '')";
				sFilterText += " + ' ' + ISNULL(psn_phone2, '')";
				sFilterText += " + ' ' + ISNULL(psn_phone3, '')";
				sFilterText += " + ' ' + ISNULL(psn_mail1, '')";
				sFilterText += " + ' ' + ISNULL(psn_mail2, '')";
				sFilterText += " + ' ' + ISNULL(psn_website, '')";
				sFilterText += " + ' ' + ISNULL(x_psn_itm1, '')";
				sFilterText += " + ' ' + ISNULL(x_psn_itm2, '')";
				sFilterText += " + ' ' + ISNULL(x_psn_itm3, '')";
				sFilterText += " + ' ' + ISNULL(psn_other, '')";
				sFilterText += " + ' ' + ISNULL(x_psn_editor, '')";

				dc.Expression = sFilterText;

				_dbExData.View.Table.Columns.Add(dc);
			}

			// ##################################################

			_dv = _dbExData.View;

			// RowFilter
			_dv.RowFilter = _filter;

			// Sort
			string sSortText = "";

			// For "201" the final sort is "x_psn_itm1_sort, psn_itm1_id, psn_name1, x_psn_id":
			// group order, then item id, then name, then ID.
			switch (_itemGroupId)
			{
				case "201":
					sSortText += "x_psn_itm1_sort";
					sSortText += ", psn_itm1_id";
					break;
				case "202":
					sSortText += "x_psn_itm2_sort";
					sSortText += ", psn_itm2_id";
					break;
				case "203":
					sSortText += "x_psn_itm3_sort";
					sSortText += ", psn_itm3_id";
					break;
			}

			sSortText += ", psn_name1";
			sSortText += ", x_psn_id";

			_dv.Sort = sSortText;

			return true;
		}

		private void drawDocument(Telsano.PrintPreview.AwGraphicsEventArgs e)
		{
			SolidBrush sb = new SolidBrush(Color.Black);
			Pen p1 = new Pen(Color.Black, 0.1F);
			Pen p2 = new Pen(Color.Black, 0.2F);
			Pen p3 = new Pen(Color.Black, 0.3F);

			StringFormat sfLeft = new StringFormat();
			StringFormat sfCenter = new StringFormat();
			StringFormat sfRight = new StringFormat();
			StringFormat sfMulti = new StringFormat();

			sfLeft.Alignment = StringAlignment.Near;
			sfCenter.Alignment = StringAlignment.Center;
			sfRight.Alignment = StringAlignment.Far;

			sfLeft.FormatFlags = StringFormatFlags.NoWrap;
			sfCenter.FormatFlags = StringFormatFlags.NoWrap;
			sfRight.FormatFlags = StringFormatFlags.NoWrap;
			sfMulti.FormatFlags = StringFormatFlags.LineLimit;

			float pageHeight;
			float bodyTop;
			float bottomMargin;

			pageHeight = 297;

			bodyTop = 42;
			bottomMargin = 18;

			float bodyHeight;

			bodyHeight = pageHeight - bodyTop - bottomMargin;

			// ########################################

			float h;

			// Row height; each row's top edge is rowPosY[i], so rowPosY[1] is 42 and rowPosY[50]
			// is 42 + 4.74 * 49 = 274.26.
			h = bodyHeight / _pageRowMax;

			// Index 0 is unused; row i (1-based) starts at rowPosY[i].
			float[] rowPosY = new float[_pageRowMax + 1];

			for (int i = 1 ; i <= _pageRowMax ; i++)
			{
				rowPosY[i] = bodyTop + h * (i - 1);
			}

			// ########################################

			string str = "";

			// Page Frame
			e.Graphics.DrawRectangle(p2, 15, 23, 180, 10);
			// The body frame runs from 37 to 279, which equals pageHeight minus bottomMargin. The
			// band from 37 to 42, above the first row line, holds the column headings.
			e.Graphics.DrawRectangle(p2, 15, 37, 180, 242);

			// horizontal line
			for (int i = 1 ; i <= _pageRowMax ; i++)
			{
				e.Graphics.DrawLine(p1, 15, rowPosY[i], 195, rowPosY[i]); 
			}

			// vertical line
			e.Graphics.DrawLine(p1, 35, 37, 35, 279); 
			e.Graphics.DrawLine(p1, 75, 37, 75, 279); 
			e.Graphics.DrawLine(p1, 100, 37, 100, 279); 

			// Title
			str = this.Text;
			// The title is the form's Text, which the Load handler sets for each item group.
			e.Graphics.DrawString(str, new Font("Arial Black", 12), sb, new RectangleF(15, 15, 180, 5), sfCenter);

			str = "Printed Date " + System.DateTime.Now.ToString("g");
			e.Graphics.DrawString(str, new Font("Arial", 7), sb, new RectangleF(15, 15, 180, 5), sfRight);

			//　in case, condition item group.
			str = _printSupport.GetPageGroupingValue(awPrintPreview1.PageNumber).ToString();
			e.Graphics.DrawString(str, new Font("Arial", 11), Brushes.Black, new RectangleF(18, 26, 100, 5), sfLeft);

			// field name
			e.Graphics.DrawString("ID", new Font("Arial", 9), Brushes.Black, new RectangleF(15, 38, 20, 5), sfCenter);
			e.Graphics.DrawString("Name", new Font("Arial", 9), Brushes.Black, new RectangleF(35, 38, 40, 5), sfCenter);
			e.Graphics.DrawString("Zip Code", new Font("Arial", 9), Brushes.Black, new RectangleF(75, 38, 25, 5), sfCenter);
			e.Graphics.DrawString("Address", new Font("Arial", 9), Brushes.Black, new RectangleF(100, 38, 95, 5), sfCenter);

			// Details
			int rows = _printSupport.GetPageRowCount(awPrintPreview1.PageNumber);
			int ix = _printSupport.GetPageFirstRowIndex(awPrintPreview1.PageNumber);;

			for (int i = 1; i <= rows; i++)
			{
				str = _dv[ix]["x_psn_id"].ToString();
				// Text sits 1 below the row line and 2 right of the column line, and each cell is
				// 2 narrower than its column.
				e.Graphics.DrawString(str, new Font("Arial", 9), Brushes.Black, new RectangleF(17, rowPosY[i] + 1, 18, 5), sfLeft);

				str = _dv[ix]["psn_name1"].ToString();
				e.Graphics.DrawString(str, new Font("Arial", 9), Brushes.Black, new RectangleF(37, rowPosY[i] + 1, 38, 5), sfLeft);

				str = "" + _dv[ix]["psn_zip"].ToString();
				e.Graphics.DrawString(str, new Font("Arial", 9), Brushes.Black, new RectangleF(77, rowPosY[i] + 1, 23, 5), sfLeft);

				str = _dv[ix]["psn_address1"].ToString() + " " + _dv[ix]["psn_address2"].ToString();
				e.Graphics.DrawString(str, new Font("Arial", 9), Brushes.Black, new RectangleF(102, rowPosY[i] + 1, 93, 5), sfLeft);

				++ix;
			}

			// Page number
			int pageNo = awPrintPreview1.PageNumber;
			int pageMax = awPrintPreview1.PageCount;

			// The footer sits at 282, below the frame bottom of 279; for example "3 / 7".
			str = pageNo.ToString() + " / " + pageMax.ToString();
			e.Graphics.DrawString(str, new Font("Arial", 8.5F), Brushes.Black, new RectangleF(15, 282, 180, 5), sfCenter);
		}

		private void FormPrv02_Load(object sender, System.EventArgs e)
		{
			// Placement is restored before loading so the window appears where it was last saved
			// by the Closing handler.
			Telsano.Utility.AwFormSetting awfs = new Telsano.Utility.AwFormSetting();

			awfs.RestoreLocation(this);
			awfs.RestoreSize(this);

			if (!loadData())
			{
				// The form is closed through BeginInvoke, so the close runs from the message queue
				// after Load has returned.
				this.BeginInvoke(new MethodInvoker(this.Close));
				return;
			}

			// Title
			switch (_itemGroupId)
			{
				case "201":
					this.Text = "List by Item 1";
					_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm1");
					break;
				case "202":
					this.Text = "List by Item 2";
					_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm2");
					break;
				case "203":
					this.Text = "List by Item 3";
					_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm3");
					break;
			}
			
			// Setting PageCount and then calling Refresh makes the preview raise
			// CurrentPageChanged, which repaints through drawDocument.
			this.awPrintPreview1.PageCount = _printSupport.GetPageCount();

			this.awPrintPreview1.Refresh();
		}

		private void FormPrv02_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			Telsano.Utility.AwFormSetting awfs = new Telsano.Utility.AwFormSetting();

			awfs.SaveLocation(this);
			awfs.SaveSize(this);
		}

		private void toolBar1_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			switch (toolBar1.Buttons.IndexOf(e.Button))
			{
				case 0:		// Clear Search Condition
                    // This also removes the filter passed to the constructor, so every row is
                    // shown.
                    _dv.RowFilter = "";
					break;

				case 1:		// Search
					// The dialog works on the same data object, so any filter it sets shows up in
					// _dv.
					// No page while the dialog changes the filter (Mono paints the page before ShowDialog returns)
					awPrintPreview1.PageCount = 0;
					FormDlgSearch frm = new FormDlgSearch(_dbExData);
					frm.ShowDialog(this);
					frm.Dispose();
					break;
			}

			// Recalc page count
			switch (_itemGroupId)
			{
				case "201":
					_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm1");
					break;
				case "202":
					_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm2");
					break;
				case "203":
					_printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm3");
					break;
			}

			this.awPrintPreview1.PageCount = _printSupport.GetPageCount();

			this.awPrintPreview1.Refresh();
		}
		
		/// <summary>
		/// Each page the preview asks for is painted on demand with the graphics object it
		/// supplies.
		/// </summary>
		private void awPrintPreview1_CurrentPageChanged(object sender, Telsano.PrintPreview.AwGraphicsEventArgs e)
		{
			drawDocument(e);
		}
	}
}
