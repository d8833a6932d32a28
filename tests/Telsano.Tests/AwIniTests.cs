using System.IO;
using Telsano.Setting;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// AwIni through the kernel32 profile calls (the Windows API stand-in under Mono).
	/// </summary>
	public class AwIniTests
	{
		/// <summary>
		/// A fresh folder, and the ini path in it written the Windows way (with a backslash).
		/// </summary>
		private static string newIniPath(out string dir)
		{
			dir = Path.Combine(Path.GetTempPath(), "awini-" + Path.GetRandomFileName());
			Directory.CreateDirectory(dir);
			return dir + @"\DataMgr.ini";
		}

		[Fact]
		public void WritesReadsBackAndTrims()
		{
			string dir;
			AwIni ini = new AwIni(newIniPath(out dir));
			ini.WriteValue("DataMgr", "EditorID", "  07 ");
			ini.WriteValue("FormMain", "Panel2Width", "240");
			ini.WriteValue("FormMain", "Memory", "");
			ini.WriteValue("FormMain", "Panel2Width", "300");

			Assert.Equal("07", ini.GetValue("DataMgr", "EditorID", "x"));
			Assert.Equal("300", ini.GetValue("FormMain", "Panel2Width", "x"));
			Assert.Equal("", ini.GetValue("FormMain", "Memory", "x"));
			Assert.True(File.Exists(Path.Combine(dir, "DataMgr.ini")));

			// The value comes back in a 256-character buffer: 255 characters at most.
			ini.WriteValue("FormMain", "Long", new string('a', 300));
			Assert.Equal(new string('a', 255), ini.GetValue("FormMain", "Long", ""));
			Directory.Delete(dir, true);
		}

		[Fact]
		public void MissingKeySectionOrFileGivesDefault()
		{
			string dir;
			string path = newIniPath(out dir);
			Assert.Equal("def", new AwIni(path).GetValue("DataMgr", "EditorID", "def"));
			Assert.False(File.Exists(Path.Combine(dir, "DataMgr.ini")));

			AwIni ini = new AwIni(path);
			ini.WriteValue("DataMgr", "EditorID", "07");
			Assert.Equal("def", ini.GetValue("DataMgr", "Other", "def"));
			Assert.Equal("", ini.GetValue("FormMain", "EditorID", ""));
			Directory.Delete(dir, true);
		}
	}
}
