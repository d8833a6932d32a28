using System;
using System.Drawing;
using System.Windows.Forms;
using Telsano.Setting;

namespace Telsano.Utility
{
	/// <summary>
	/// Formの位置とサイズを前回終了時の状態に戻すためのクラス
	/// </summary>
	/// <remarks>
	/// The values are kept in the program's ini file (AwIni), in the section named after the form's
	/// Name, under the keys Left, Top, Width and Height. Forms of one Name share one entry.
	/// </remarks>
	public class AwFormSetting
	{
		private AwIni _ini;


		/// <summary>
		/// AwFormSettingクラスの新しいインスタンスを初期化します
		/// </summary>
		public AwFormSetting()
		{
			this._ini = new AwIni();
		}


		/// <summary>
		/// 保存されている位置をFormに設定します　※なければデザイナの位置のままです
		/// </summary>
		/// <param name="f"></param>
		public void RestoreLocation(Form f)
		{
			int left, top;
			if (this.getValue(f, "Left", out left) && this.getValue(f, "Top", out top))
			{
				// A position that would leave the form out of sight (another screen resolution, or
				// an MDI child beyond the parent's client area) is not applied.
				Rectangle area = SystemInformation.VirtualScreen;
				if (f.IsMdiChild && f.Parent != null)
				{
					area = f.Parent.ClientRectangle;
				}
				if (area.IntersectsWith(new Rectangle(left, top, f.Width, f.Height)))
				{
					// Manual, so that StartPosition (CenterScreen) is not applied after Load.
					f.StartPosition = FormStartPosition.Manual;
					f.Location = new Point(left, top);
				}
			}
		}


		/// <summary>
		/// 保存されているサイズをFormに設定します　※なければデザイナのサイズのままです
		/// </summary>
		/// <param name="f"></param>
		public void RestoreSize(Form f)
		{
			int width, height;
			if (this.getValue(f, "Width", out width) && this.getValue(f, "Height", out height)
				&& width > 0 && height > 0)
			{
				f.Size = new Size(width, height);
			}
		}


		/// <summary>
		/// Formの位置を保存します　※通常サイズの時だけです
		/// </summary>
		/// <param name="f"></param>
		public void SaveLocation(Form f)
		{
			// Minimized or maximized coordinates are not stored; the last normal ones stay.
			if (f.WindowState == FormWindowState.Normal)
			{
				this.setValue(f, "Left", f.Left);
				this.setValue(f, "Top", f.Top);
			}
		}


		/// <summary>
		/// Formのサイズを保存します　※通常サイズの時だけです
		/// </summary>
		/// <param name="f"></param>
		public void SaveSize(Form f)
		{
			if (f.WindowState == FormWindowState.Normal)
			{
				this.setValue(f, "Width", f.Width);
				this.setValue(f, "Height", f.Height);
			}
		}


		/// <summary>
		/// 保存されている値を取得します　※なければfalse
		/// </summary>
		private bool getValue(Form f, string key, out int value)
		{
			// The callers have no try/catch: a missing or unreadable ini counts as nothing saved.
			value = 0;
			try
			{
				return int.TryParse(this._ini.GetValue(f.Name, key, ""), out value);
			}
			catch (Exception)
			{
				return false;
			}
		}


		/// <summary>
		/// 値を保存します
		/// </summary>
		private void setValue(Form f, string key, int value)
		{
			try
			{
				this._ini.WriteValue(f.Name, key, value.ToString());
			}
			catch (Exception)
			{
			}
		}
	}
}
