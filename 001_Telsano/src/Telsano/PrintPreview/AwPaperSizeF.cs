/*
 * Stores a paper width and height in a SizeF and exposes each one as a property. The
 * ShouldSerialize methods are found by the designer through their naming convention. Each reports
 * a change when either dimension differs from its default, so width and height are saved as a pair
 * or not at all.
 */
using System;
using System.Drawing;
using System.ComponentModel;

namespace Telsano.PrintPreview
{
	/// <summary>
	///	用紙サイズ(SizeF)を保持します。
	/// </summary>
	[Serializable]
	public class AwPaperSizeF
	{
		private SizeF _sizeF;
		private float _defaultWidth;
		private float _defaultHeight;


		[RefreshProperties(RefreshProperties.Repaint)] // プロパティ値の変更に応じて表示を再描画
		public float Width
		{
			get {return this._sizeF.Width;}
			set {this._sizeF.Width = value;}
		}

		[RefreshProperties(RefreshProperties.Repaint)] // プロパティ値の変更に応じて表示を再描画
		public float Height
		{
			get {return this._sizeF.Height;}
			set {this._sizeF.Height = value;}
		}


		private bool ShouldSerializeWidth()
		{
			if (this._sizeF.Width != this._defaultWidth || this._sizeF.Height != this._defaultHeight)
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		private bool ShouldSerializeHeight()
		{
			if (this._sizeF.Width != this._defaultWidth || this._sizeF.Height != this._defaultHeight)
			{
				return true;
			}
			else
			{
				return false;
			}
		}
	}
}
