using System;
using System.Drawing;

namespace Telsano.PrintPreview
{
	/// <summary>
	/// PrintPageイベントに渡すデータを保持するEventArgs派生クラス
	/// </summary>
	public class AwGraphicsEventArgs : EventArgs
	{
		/// <summary>
		/// Set only in the constructor and exposed read-only, so a handler cannot replace the
		/// Graphics or the page number it was given.
		/// </summary>
		private Graphics _graphics;
		private bool _isPrinter;
		private int _pageNumber;


		/// <summary>
		/// AwGraphicsEventArgsクラスの新しいインスタンスを生成します。
		/// </summary>
		/// <param name="graphics">印刷時のGraphicsオブジェクト</param>
		/// <param name="isPrinter">印刷時がtrue、プレビュー時がfalse</param>
		/// <param name="pageNumber">ページ番号</param>
		public AwGraphicsEventArgs(Graphics graphics, bool isPrinter, int pageNumber)
		{
			this._graphics = graphics;
			// Handlers can branch on this flag to draw differently for the printer than for the
			// on-screen preview.
			this._isPrinter = isPrinter;
			this._pageNumber = pageNumber;
		}


		/// <summary>
		/// 印刷時のGraphicsオブジェクトを取得します。
		/// </summary>
		public Graphics Graphics
		{
			get {return this._graphics;}
		}

		/// <summary>
		/// 印刷時はtrue、プレビューはfalseを返します。
		/// </summary>
		public bool IsPrinter
		{
			get {return this._isPrinter;}
		}

		/// <summary>
		/// ページ番号を取得します。
		/// </summary>
		public int PageNumber
		{
			get {return	this._pageNumber;}
		}
	}
}
