using System;
using System.Windows.Forms;

namespace Telsano.PrintPreview
{
	/// <summary>
	/// SKELETON: signatures only, to be written for real.
	/// </summary>
	public class AwPrintPreview : UserControl
	{
		public event AwCurrentPageChangedEventHandler CurrentPageChanged;
		public bool HandCursorEnabled { get; set; }
		public float PreviewScale { get; set; }
		public int PageCount { get; set; }
		public int PageNumber { get { return 1; } }
	}
}
