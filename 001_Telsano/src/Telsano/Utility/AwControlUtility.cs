using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Telsano.Utility
{
	/// <summary>
	/// Controlを便利に扱うためのクラス
	/// </summary>
	public class AwControlUtility
	{
		// Win32APIで使用するC#定数
		private const int WM_USER	= 0x400; // 1024
		/// <summary>
		/// These rich edit messages pass a POINT by pointer in lParam, which is why apiSendMessage
		/// takes a ref Point.
		/// </summary>
		private const int EM_GETSCROLLPOS	= (WM_USER + 221); // 1245
		private const int EM_SETSCROLLPOS	= (WM_USER + 222); // 1246


		private AwControlUtility()
		{
		}


		/// <summary>
		/// Win32 APIのSendMessageを呼びます。
		/// </summary>
		/// <param name="hWnd">Window Handle</param>
		/// <param name="Msg">メッセージの内容</param>
		/// <param name="wParam">-</param>
		/// <param name="lParam">-</param>
		/// <returns></returns>
		[DllImport("User32.dll", EntryPoint = "SendMessage", CharSet = CharSet.Ansi)]
		private static extern int apiSendMessage( 
			IntPtr	hWnd, 
			int		Msg, 
			int		wParam, 
			ref Point	lParam);


		/// <summary>
		/// RichTextBoxの親コントロールに対する表示されている原点座標を取得します。
		/// </summary>
		/// <param name="target">対象とするRichTextBox</param>
		/// <returns></returns>
		public static System.Drawing.Point GetPoint(RichTextBox target)
		{
			Point p = new Point();
			p.X = 0;
			p.Y = 0;

			// Reading Handle creates the control's window if it does not exist yet. The message
			// writes the scroll origin into p.
			apiSendMessage(target.Handle, EM_GETSCROLLPOS, 0, ref p);

			return p;
		}


		/// <summary>
		/// RichTextBoxの親コントロールに対する表示する原点座標を設定します。
		/// </summary>
		/// <param name="target">対象とするRichTextBox</param>
		/// <param name="p">表示する原点座標</param>
		public static void SetPoint(RichTextBox target, Point p)
		{
			apiSendMessage(target.Handle, EM_SETSCROLLPOS, 0, ref p);
		}


		/// <summary>
		/// ComboBoxで一致する項目を選択します
		/// </summary>
		/// <param name="target">対象とするComboBox</param>
		public static void SetComboBoxMatchingItem(ComboBox target)
		{
			int	selectedIndex;

			// Empty text selects the first item.
			if (target.Text == "")
			{
				selectedIndex = 0;
			}
			else
			{
				// FindString does a case-insensitive prefix match and returns -1 when nothing
				// matches. Assigning -1 clears the selection.
				selectedIndex = target.FindString(target.Text);
			}
			try
			{
				// An out-of-range index, such as 0 on an empty list, throws here. The exception is
				// swallowed and the selection is left as it was.
				target.SelectedIndex = selectedIndex;
			}
			catch
			{
			}
		}
	}
}
