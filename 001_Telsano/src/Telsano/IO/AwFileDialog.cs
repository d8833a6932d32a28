/*
 * Shows the standard open and save file dialogs through static methods and returns the chosen
 * path; the private constructor keeps the class from being instantiated. Each overload without an
 * owner passes null, so the dialog is shown with no owner window. The full overloads apply only
 * non-empty title, folder and file-name arguments, and fall back to an all-files filter when the
 * filter is empty. If the user does not press OK, they return an empty string, or null for the
 * multi-select version.
 */
using System;
using System.Windows.Forms;

namespace Telsano.IO
{
	/// <summary>
	/// 標準ファイルダイアログを表示するクラス
	/// </summary>
	public class AwFileDialog
	{
		#region コンストラクタ
		/// <summary>
		/// コンストラクタ
		/// </summary>
		private AwFileDialog()
		{
		}
		#endregion

		#region 公開メソッド
		/// <summary>
		/// オープンダイアログの表示
		/// </summary>
		/// <param name="title">ダイアログタイトル</param>
		/// <param name="initialDirectory">初期表示フォルダ名</param>
		/// <param name="filter">ファイルフィルタ</param>
		/// <returns>選択したファイル名(+パス)</returns>
		public static string GetOpenFileName(string title, string initialDirectory, string filter)
		{
			return AwFileDialog.GetOpenFileName(null, title, initialDirectory, filter);
		}

		/// <summary>
		/// オープンダイアログの表示
		/// </summary>
		/// <param name="owner">ダイアログのオーナー</param>
		/// <param name="title">ダイアログタイトル</param>
		/// <param name="initialDirectory">初期表示フォルダ名</param>
		/// <param name="filter">ファイルフィルタ</param>
		/// <returns>選択したファイル名(+パス)</returns>
		public static string GetOpenFileName(IWin32Window owner, string title, string initialDirectory, string filter)
		{
			// Stays empty when the dialog is cancelled, so callers test for an empty string.
			string openFileName = "";

			//	オープンダイアログクラスのインスタンス生成
			System.Windows.Forms.OpenFileDialog openFileDialog = new System.Windows.Forms.OpenFileDialog();

			//	ダイアログタイトル
			if(title != "")
			{
				openFileDialog.Title = title;
			}

			//	初期表示のディレクトリ名
			if(initialDirectory != "")
			{
				openFileDialog.InitialDirectory = initialDirectory;
			}
	
			//	ファイルフィルタ
			if(filter != "")
			{
				openFileDialog.Filter = filter;
			}
			else
			{
				// Filter strings are description|pattern pairs, and this default lists every file.
				openFileDialog.Filter = "All files (*.*)|*.*";
			}

			//	モーダル(親フォーム指定あり)ダイアログを表示
			DialogResult result;
			// With an owner, the dialog is shown modal to that window; otherwise the no-argument
			// ShowDialog is used.
			if(owner != null)
			{
				result = openFileDialog.ShowDialog(owner);
			}
			else
			{
				result = openFileDialog.ShowDialog();
			}

			//	[開く]ボタンが押された場合
			if(result == DialogResult.OK)
			{
				openFileName = openFileDialog.FileName;
			}
	
			return openFileName;
		}

		/// <summary>
		/// オープンダイアログの表示
		/// </summary>
		/// <param name="title">ダイアログタイトル</param>
		/// <param name="initialDirectory">初期表示フォルダ名</param>
		/// <param name="filter">ファイルフィルタ</param>
		/// <returns>選択した複数ファイル名(+パス)</returns>
		public static string[] GetOpenFileNames(string title, string initialDirectory, string filter)
		{
			return AwFileDialog.GetOpenFileNames(null, title, initialDirectory, filter);
		}

		/// <summary>
		/// オープンダイアログの表示
		/// </summary>
		/// <param name="owner">ダイアログのオーナー</param>
		/// <param name="title">ダイアログタイトル</param>
		/// <param name="initialDirectory">初期表示フォルダ名</param>
		/// <param name="filter">ファイルフィルタ</param>
		/// <returns>選択した複数ファイル名(+パス)</returns>
		public static string[] GetOpenFileNames(IWin32Window owner, string title, string initialDirectory, string filter)
		{
			// Stays null when the dialog is cancelled or fails, unlike the empty string from the
			// single-file version.
			string[] openFileNames = null;

			// オープンダイアログクラスのインスタンス生成
			System.Windows.Forms.OpenFileDialog openFileDialog = new System.Windows.Forms.OpenFileDialog();

			//	ダイアログタイトル
			if(title != "")
			{
				openFileDialog.Title = title;
			}

			//	初期表示のディレクトリ名
			if(initialDirectory != "")
			{
				openFileDialog.InitialDirectory = initialDirectory;
			}
	
			//	ファイルフィルタ
			if(filter != "")
			{
				openFileDialog.Filter = filter;
			}
			else
			{
				openFileDialog.Filter = "All files (*.*)|*.*";
			}

			//	複数選択可能
			openFileDialog.Multiselect = true;

			// Exceptions from showing the dialog are reported in a message box and not rethrown,
			// so the method then returns null.
			try
			{
				//	モーダル(親フォーム指定あり)ダイアログを表示
				DialogResult result;
				if(owner != null)
				{
					result = openFileDialog.ShowDialog(owner);
				}
				else
				{
					result = openFileDialog.ShowDialog();
				}

				//	[開く]ボタンが押された場合
				if(result == DialogResult.OK)
				{
					// FileNames holds every path the user selected.
					openFileNames = openFileDialog.FileNames;
				}

			}
			catch(Exception e)
			{
				// 警告内容メッセージ
				string Msg;
				Msg = e.Message + "    ";
				MessageBox.Show(Msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
	
			return openFileNames;
		}

		/// <summary>
		/// セーブダイアログの表示
		/// </summary>
		/// <param name="title">ダイアログタイトル</param>
		/// <param name="initialDirectory">初期表示フォルダ</param>
		/// <param name="fileName">初期ファイル名</param>
		/// <param name="filter">ファイルフィルタ</param>
		/// <returns>保存ファイル名(+パス)</returns>
		public static string GetSaveFileName(string title, string initialDirectory, string fileName, string filter)
		{
			return AwFileDialog.GetSaveFileName(null, title, initialDirectory, fileName, filter);
		}

		/// <summary>
		/// セーブダイアログの表示
		/// </summary>
		/// <param name="owner">ダイアログのオーナー</param>
		/// <param name="title">ダイアログタイトル</param>
		/// <param name="initialDirectory">初期表示フォルダ</param>
		/// <param name="fileName">初期ファイル名</param>
		/// <param name="filter">ファイルフィルタ</param>
		/// <returns>保存ファイル名(+パス)</returns>
		public static string GetSaveFileName(IWin32Window owner, string title, string initialDirectory, string fileName, string filter)
		{
			string saveFileName = "";

			//	セーブイダイアログクラスのインスタンス生成
			System.Windows.Forms.SaveFileDialog saveFileDialog = new System.Windows.Forms.SaveFileDialog();

			//	ダイアログタイトル
			if(title != "")
			{
				saveFileDialog.Title = title;
			}

			//	初期表示のディレクトリ名
			if(initialDirectory != "")
			{
				saveFileDialog.InitialDirectory = initialDirectory;
			}
	
			//	保存ファイル名
			if(fileName != "")
			{
				// A non-empty file name pre-fills the name box.
				saveFileDialog.FileName = fileName;
			}

			//	ファイルフィルタ
			if(filter != "")
			{
				saveFileDialog.Filter = filter;
			}
			else
			{
				saveFileDialog.Filter = "All files (*.*)|*.*";
			}

			//	モーダル(親フォーム指定あり)ダイアログを表示
			DialogResult result;
			if(owner != null)
			{
				result = saveFileDialog.ShowDialog(owner);
			}
			else
			{
				result = saveFileDialog.ShowDialog();
			}

			//	[開く]ボタンが押された場合
			if(result == DialogResult.OK)
			{
				// As in GetOpenFileName, anything other than OK leaves the result empty.
				saveFileName = saveFileDialog.FileName;
			}
	
			return saveFileName;
		}
		#endregion

	}
}
