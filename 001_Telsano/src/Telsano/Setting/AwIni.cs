using System;
using System.Text;
using System.Runtime.InteropServices;
using System.Windows.Forms;


namespace Telsano.Setting
{
	/// <summary>
	/// Win32 APIを使ってiniファイルの操作を行います。
	/// </summary>
	public class AwIni
	{
		private	string _fileName;


		/// <summary>
		/// WritePrivateProfileStringを呼びます
		/// </summary>
		/// <param name="lpAppName">セクション名</param>
		/// <param name="lpKeyName">キー名</param>
		/// <param name="lpValue">値</param>
		/// <param name="lpFileName">ファイルパス名</param>
		/// <returns></returns>
		[DllImport("kernel32.dll", EntryPoint = "WritePrivateProfileString", CharSet = CharSet.Ansi)]
		private static extern int apiWritePrivateProfileString(
			String lpAppName,
			String lpKeyName,
			String lpValue, 
			String lpFileName);


		/// <summary>
		/// GetPrivateProfileStringを呼びます
		/// </summary>
		/// <param name="lpAppName">セクション名</param>
		/// <param name="lpKeyName">キー名</param>
		/// <param name="lpDefault">値</param>
		/// <param name="lpReturnedString">バッファ</param>
		/// <param name="nSize">バッファサイズ</param>
		/// <param name="lpFileName">ファイルパス名</param>
		/// <returns></returns>
		[DllImport("kernel32.dll", EntryPoint = "GetPrivateProfileString", CharSet = CharSet.Ansi)]
		private static extern int apiGetPrivateProfileString(
			String lpAppName,
			String lpKeyName,
			String lpDefault,
			StringBuilder lpReturnedString,
			int nSize,
			String lpFileName);	


		/// <summary>
		/// AwIniクラスの新しいインスタンスを初期化します
		/// </summary>
		/// <param name="fileName">iniファイルのパス名</param>
		public AwIni(string fileName)
		{
			this._fileName = fileName;
		}


		/// <summary>
		/// AwIniクラスの新しいインスタンスを初期化します
		/// </summary>
		public AwIni()
		{
			// The file is named after the product and placed in the startup folder. For example,
			// product "Foo" started from folder X uses X\Foo.ini.
			this._fileName = Application.StartupPath + @"\" + Application.ProductName + ".ini";
		}


		/// <summary>
		/// 値を取得します
		/// </summary>
		/// <param name="section">セクション名</param>
		/// <param name="key">キー名</param>
		/// <param name="defaultValue">もし値がなかったら返す値</param>
		/// <returns></returns>
		public string GetValue(string section, string key, string defaultValue)
		{
			// The API truncates anything longer than the buffer. With 256 characters, 255
			// characters plus the terminator is the longest value read back whole.
			StringBuilder sb = new StringBuilder(256);
			// The returned character count is ignored. A missing key, section or file yields the
			// text of defaultValue.
			int resultStatus = apiGetPrivateProfileString(section, key, defaultValue, sb, 256, _fileName);
			return (sb.ToString());
		}


		/// <summary>
		/// キーに値を書き込みます
		/// </summary>
		/// <param name="section">セクション名</param>
		/// <param name="key">キー名</param>
		/// <param name="value">書き込む値</param>
		public void WriteValue(string section, string key, string value)
		{
			// An empty value is written as is. A null value fails this test and reaches Trim,
			// which throws NullReferenceException.
			if (value == "")
			{
				int resultStatus = apiWritePrivateProfileString(section, key,"", this._fileName);
			}
			else
			{
				// The value is stored trimmed, so "  abc " is written as "abc". With CharSet.Ansi,
				// text is marshalled in the system ANSI code page.
				value = value.Trim(); // 前後のスペースはトリミング
				int resultStatus = apiWritePrivateProfileString(section, key, value, this._fileName);
			}
		}
	}
}
