/*
 * Event data for drawing handlers: the target Graphics, whether it is a printer, and the page
 * number. All three are fixed by the constructor and exposed read-only.
 */
using System;
using System.Drawing;

namespace Telsano.PrintPreview
{
    /// <summary>
	/// AwGraphicsEventArgs 概要の説明
	/// </summary>
	public class AwGraphicsEventArgs : EventArgs
	{
		private Graphics _graphics;
		private bool _isPrinter;
		private int _pageNumber;

		/// <summary>イベントデータを初期化します。</summary>
		public AwGraphicsEventArgs(Graphics graphics , bool isPrinter , int pageNumber)
		{
			_graphics = graphics;
			_isPrinter = isPrinter;
			_pageNumber = pageNumber;
		}

		/// <summary>描画先を取得します。</summary>
		public Graphics Graphics
		{
			get
			{return _graphics;}
		}

		/// <summary>描画先がプリンタであるかを示す値を取得します。</summary>
		public bool IsPrinter
		{
			get
			{return _isPrinter;}
		}

		/// <summary>印刷ページ番号を取得します。</summary>
		public int PageNumber
		{
			get
			{return _pageNumber;}
		}
	}
}
