using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Telsano.PrintPreview
{
	/// <summary>
	/// ページのプレビューと印刷を行うコントロール
	/// </summary>
	/// <remarks>
	/// The control never sees the data: it pages, and for the shown page and for every printed page it
	/// raises CurrentPageChanged with a Graphics in the unit of Unit (millimetres by default), its
	/// origin at the paper's top-left corner, and PageNumber set to the page being drawn.
	/// Its own tool strip (paging, zoom, print) stays left of x = 338, where the preview forms lay
	/// their own buttons over it.
	/// </remarks>
	public class AwPrintPreview : UserControl
	{
		/// <summary>
		/// 表示するページ、印刷する各ページを描画する時に発生します
		/// </summary>
		public event AwCurrentPageChangedEventHandler CurrentPageChanged;

		/// <summary>
		/// Paper sizes in millimetres (portrait), in the order of AwPaperKind; B is the JIS series.
		/// Custom has no size property of its own and takes A4's.
		/// </summary>
		private static readonly float[,] _paperMillimeters = new float[,] {
			{297, 420}, {210, 297}, {148, 210}, {105, 148}, {364, 515}, {257, 364},
			{182, 257}, {128, 182}, {215.9F, 279.4F}, {215.9F, 355.6F}, {100, 148}, {210, 297}};

		private bool _handCursorEnabled = false;
		private float _previewScale = 1F;
		private int _pageCount = 0;
		private int _pageNumber = 1;
		private int _printPage;
		private AwPaperKind _paperKind = AwPaperKind.A4;
		private AwScale _unit = AwScale.Millimeter;
		private float _screenDpi;
		private Point _dragStart;
		private Point _dragScroll;

		private ToolStrip _toolStrip;
		private ToolStripButton _buttonFirst;
		private ToolStripButton _buttonPrevious;
		private ToolStripLabel _labelPage;
		private ToolStripButton _buttonNext;
		private ToolStripButton _buttonLast;
		private ToolStripComboBox _comboZoom;
		private ToolStripButton _buttonPrint;
		private Panel _area;
		private PictureBox _page;


		/// <summary>
		/// AwPrintPreviewクラスの新しいインスタンスを初期化します
		/// </summary>
		public AwPrintPreview()
		{
			this._buttonFirst = new ToolStripButton("|<", null, new EventHandler(this.button_Click));
			this._buttonPrevious = new ToolStripButton("<", null, new EventHandler(this.button_Click));
			this._labelPage = new ToolStripLabel("0 / 0");
			this._labelPage.AutoSize = false;
			this._labelPage.Width = 64;
			this._buttonNext = new ToolStripButton(">", null, new EventHandler(this.button_Click));
			this._buttonLast = new ToolStripButton(">|", null, new EventHandler(this.button_Click));
			this._comboZoom = new ToolStripComboBox();
			this._comboZoom.DropDownStyle = ComboBoxStyle.DropDownList;
			this._comboZoom.Items.AddRange(new object[] {"50%", "75%", "100%", "150%", "200%"});
			this._comboZoom.AutoSize = false;
			this._comboZoom.Width = 60;
			this._comboZoom.SelectedIndexChanged += new EventHandler(this.comboZoom_SelectedIndexChanged);
			this._buttonPrint = new ToolStripButton("Print", null, new EventHandler(this.button_Click));
			this._toolStrip = new ToolStrip();
			this._toolStrip.Items.AddRange(new ToolStripItem[] {
				this._buttonFirst, this._buttonPrevious, this._labelPage, this._buttonNext, this._buttonLast,
				new ToolStripSeparator(), this._comboZoom, new ToolStripSeparator(), this._buttonPrint});
			this._toolStrip.GripStyle = ToolStripGripStyle.Hidden;
			this._toolStrip.Dock = DockStyle.Top;

			this._page = new PictureBox();
			this._page.BackColor = Color.White;
			this._page.Paint += new PaintEventHandler(this.page_Paint);
			this._page.MouseDown += new MouseEventHandler(this.page_MouseDown);
			this._page.MouseMove += new MouseEventHandler(this.page_MouseMove);
			this._area = new Panel();
			this._area.AutoScroll = true;
			this._area.BackColor = SystemColors.AppWorkspace;
			this._area.Dock = DockStyle.Fill;
			this._area.Controls.Add(this._page);
			this._area.Resize += new EventHandler(this.area_Resize);

			this.Controls.AddRange(new Control[] {this._area, this._toolStrip});
			using (Graphics g = Graphics.FromHwnd(IntPtr.Zero))
			{
				this._screenDpi = g.DpiX;
			}
			this.updatePage();
		}


		/// <summary>
		/// ページをドラッグしてスクロールできるか（ハンドカーソル）を取得、設定します
		/// </summary>
		[DefaultValue(false)]
		public bool HandCursorEnabled
		{
			get {return this._handCursorEnabled;}
			set
			{
				this._handCursorEnabled = value;
				this._page.Cursor = value ? Cursors.Hand : Cursors.Default;
			}
		}

		/// <summary>
		/// 表示倍率を取得、設定します　※1が100%
		/// </summary>
		[DefaultValue(1F)]
		public float PreviewScale
		{
			get {return this._previewScale;}
			set
			{
				if (value > 0)
				{
					this._previewScale = value;
					this.updatePage();
				}
			}
		}

		/// <summary>
		/// ページ数を取得、設定します　※表示中のページ番号はこの範囲に収めます
		/// </summary>
		[DefaultValue(0)]
		public int PageCount
		{
			get {return this._pageCount;}
			set
			{
				this._pageCount = Math.Max(0, value);
				this._pageNumber = Math.Max(1, Math.Min(this._pageNumber, this._pageCount));
				this.updatePage();
			}
		}

		/// <summary>
		/// 描画中のページ番号（1から）を取得します
		/// </summary>
		[Browsable(false)]
		public int PageNumber
		{
			get {return this._pageNumber;}
		}

		/// <summary>
		/// 用紙の種類を取得、設定します　※縦向き
		/// </summary>
		[DefaultValue(AwPaperKind.A4)]
		public AwPaperKind PaperKind
		{
			get {return this._paperKind;}
			set
			{
				this._paperKind = value;
				this.updatePage();
			}
		}

		/// <summary>
		/// CurrentPageChangedで渡すGraphicsの単位を取得、設定します
		/// </summary>
		[DefaultValue(AwScale.Millimeter)]
		public AwScale Unit
		{
			get {return this._unit;}
			set
			{
				this._unit = value;
				this._page.Invalidate();
			}
		}


		/// <summary>
		/// 指定のページを表示します
		/// </summary>
		private void showPage(int pageNumber)
		{
			this._pageNumber = Math.Max(1, Math.Min(pageNumber, this._pageCount));
			this.updatePage();
		}


		/// <summary>
		/// ページの大きさ、位置、ツールバーの状態を更新して再描画します
		/// </summary>
		private void updatePage()
		{
			int kind = (int)this._paperKind;
			float pixelsPerMillimeter = this._screenDpi / 25.4F * this._previewScale;
			this._page.Size = new Size((int)(_paperMillimeters[kind, 0] * pixelsPerMillimeter),
				(int)(_paperMillimeters[kind, 1] * pixelsPerMillimeter));
			this.area_Resize(this, EventArgs.Empty);

			this._labelPage.Text = (this._pageCount == 0 ? 0 : this._pageNumber) + " / " + this._pageCount;
			this._buttonFirst.Enabled = this._buttonPrevious.Enabled = this._pageNumber > 1;
			this._buttonNext.Enabled = this._buttonLast.Enabled = this._pageNumber < this._pageCount;
			this._buttonPrint.Enabled = this._pageCount > 0;
			this._comboZoom.SelectedIndex = this._comboZoom.Items.IndexOf((int)Math.Round(this._previewScale * 100) + "%");
			this._page.Invalidate();
		}


		/// <summary>
		/// CurrentPageChangedを発生させます　※ページがない時は発生させません
		/// </summary>
		private void raiseCurrentPageChanged(Graphics g, bool isPrinter)
		{
			if (this._pageCount > 0 && this.CurrentPageChanged != null)
			{
				this.CurrentPageChanged(this, new AwGraphicsEventArgs(g, isPrinter, this._pageNumber));
			}
		}


		/// <summary>
		/// The Graphics unit of Unit, and how many of it make a hundredth of an inch.
		/// </summary>
		private GraphicsUnit getGraphicsUnit(Graphics g, out float perHundredthInch)
		{
			switch (this._unit)
			{
				case AwScale.Inch:
					perHundredthInch = 0.01F;
					return GraphicsUnit.Inch;
				case AwScale.Pixel:
					perHundredthInch = g.DpiX / 100;
					return GraphicsUnit.Pixel;
				default:
					perHundredthInch = 0.254F;
					return GraphicsUnit.Millimeter;
			}
		}


		/// <summary>
		/// 印刷するPrintDocumentを作ります　※用紙はPaperKindの縦向き
		/// </summary>
		private PrintDocument newPrintDocument()
		{
			PrintDocument document = new PrintDocument();
			Form form = this.FindForm();
			document.DocumentName = form != null ? form.Text : this.Name;
			int kind = (int)this._paperKind;
			PaperSize paper = new PaperSize(this._paperKind.ToString(),
				(int)Math.Round(_paperMillimeters[kind, 0] / 0.254F), (int)Math.Round(_paperMillimeters[kind, 1] / 0.254F));
			// The printer's own entry of that size is taken when it has one (with no printer
			// installed, Mono's PaperSizes throws).
			if (document.PrinterSettings.IsValid)
			{
				foreach (PaperSize size in document.PrinterSettings.PaperSizes)
				{
					if (size.Kind != System.Drawing.Printing.PaperKind.Custom
						&& Math.Abs(size.Width - paper.Width) <= 2 && Math.Abs(size.Height - paper.Height) <= 2)
					{
						paper = size;
						break;
					}
				}
			}
			document.DefaultPageSettings.PaperSize = paper;
			document.DefaultPageSettings.Landscape = false;
			document.BeginPrint += new PrintEventHandler(this.document_BeginPrint);
			document.PrintPage += new PrintPageEventHandler(this.document_PrintPage);
			return document;
		}


		private void document_BeginPrint(object sender, PrintEventArgs e)
		{
			this._printPage = 1;
			e.Cancel = this._pageCount == 0;
		}


		private void document_PrintPage(object sender, PrintPageEventArgs e)
		{
			// Handlers read PageNumber: it is the printed page while the event runs, then the shown
			// page again.
			int shownPage = this._pageNumber;
			float perHundredthInch;
			e.Graphics.PageUnit = this.getGraphicsUnit(e.Graphics, out perHundredthInch);
			// (0,0) is the paper's corner rather than the corner of the printable area.
			e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX * perHundredthInch,
				-e.PageSettings.HardMarginY * perHundredthInch);
			this._pageNumber = this._printPage;
			try
			{
				this.raiseCurrentPageChanged(e.Graphics, true);
			}
			finally
			{
				this._pageNumber = shownPage;
			}
			this._printPage++;
			e.HasMorePages = this._printPage <= this._pageCount;
		}


		private void page_Paint(object sender, PaintEventArgs e)
		{
			float perHundredthInch;
			e.Graphics.PageUnit = this.getGraphicsUnit(e.Graphics, out perHundredthInch);
			// A scale transform zooms (libgdiplus ignores PageScale in a unit other than Pixel).
			e.Graphics.ScaleTransform(this._previewScale, this._previewScale);
			this.raiseCurrentPageChanged(e.Graphics, false);
		}


		private void button_Click(object sender, EventArgs e)
		{
			if (sender == this._buttonFirst)
			{
				this.showPage(1);
			}
			else if (sender == this._buttonPrevious)
			{
				this.showPage(this._pageNumber - 1);
			}
			else if (sender == this._buttonNext)
			{
				this.showPage(this._pageNumber + 1);
			}
			else if (sender == this._buttonLast)
			{
				this.showPage(this._pageCount);
			}
			else if (sender == this._buttonPrint)
			{
				PrintDocument document = this.newPrintDocument();
				PrintDialog dialog = new PrintDialog();
				dialog.Document = document;
				if (dialog.ShowDialog(this) == DialogResult.OK)
				{
					document.Print();
				}
				dialog.Dispose();
				document.Dispose();
			}
		}


		private void comboZoom_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (this._comboZoom.SelectedIndex >= 0)
			{
				this.PreviewScale = float.Parse(this._comboZoom.Text.TrimEnd('%')) / 100;
			}
		}


		/// <summary>
		/// ページを中央に置きます　※余白10ピクセル
		/// </summary>
		private void area_Resize(object sender, EventArgs e)
		{
			Point scroll = this._area.AutoScrollPosition;
			this._page.Location = new Point(Math.Max(10, (this._area.ClientSize.Width - this._page.Width) / 2) + scroll.X,
				10 + scroll.Y);
			this._area.AutoScrollMinSize = new Size(this._page.Width + 20, this._page.Height + 20);
		}


		private void page_MouseDown(object sender, MouseEventArgs e)
		{
			this._dragStart = Control.MousePosition;
			this._dragScroll = new Point(-this._area.AutoScrollPosition.X, -this._area.AutoScrollPosition.Y);
		}


		private void page_MouseMove(object sender, MouseEventArgs e)
		{
			if (this._handCursorEnabled && e.Button == MouseButtons.Left)
			{
				Point now = Control.MousePosition;
				this._area.AutoScrollPosition = new Point(this._dragScroll.X - (now.X - this._dragStart.X),
					this._dragScroll.Y - (now.Y - this._dragStart.Y));
			}
		}
	}
}
