using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Telsano.Setting;
using Telsano.Utility;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// AwFormSetting: a form's position and size kept from one run to the next.
	/// </summary>
	public class AwFormSettingTests
	{
		/// <summary>
		/// An AwFormSetting over an ini of its own (the program's ini would be in the runner's folder).
		/// </summary>
		private static AwFormSetting newSetting(string ini)
		{
			AwFormSetting awfs = new AwFormSetting();
			typeof(AwFormSetting).GetField("_ini", BindingFlags.NonPublic | BindingFlags.Instance)
				.SetValue(awfs, new AwIni(ini));
			return awfs;
		}

		private static Form newForm()
		{
			Form f = new Form();
			f.Name = "FormEditItm";
			f.StartPosition = FormStartPosition.Manual;
			f.Location = new Point(10, 20);
			f.Size = new Size(300, 200);
			return f;
		}

		[Fact]
		public void RestoresWhatWasSavedButNotAMinimizedPosition()
		{
			string ini = Path.Combine(Path.GetTempPath(), "awfs-" + Path.GetRandomFileName() + ".ini");
			AwFormSetting awfs = newSetting(ini);

			// Nothing saved yet: the designer's position and size stay.
			Form f = newForm();
			awfs.RestoreLocation(f);
			awfs.RestoreSize(f);
			Assert.Equal(new Rectangle(10, 20, 300, 200), f.Bounds);

			f.Bounds = new Rectangle(123, 145, 420, 310);
			Rectangle saved = f.Bounds;
			awfs.SaveLocation(f);
			awfs.SaveSize(f);

			// Minimized, Windows reports the icon's place and size: they must not be kept. (The form
			// is not shown: without a window manager Mono would report it Normal.)
			f.WindowState = FormWindowState.Minimized;
			f.Bounds = new Rectangle(-32000, -32000, 160, 24);
			awfs.SaveLocation(f);
			awfs.SaveSize(f);
			f.Dispose();

			Form g = newForm();
			awfs = newSetting(ini);
			awfs.RestoreLocation(g);
			awfs.RestoreSize(g);
			Assert.Equal(saved, g.Bounds);
			Assert.Equal("123", new AwIni(ini).GetValue("FormEditItm", "Left", ""));
			g.Dispose();
			File.Delete(ini);
		}
	}
}
