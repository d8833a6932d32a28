using System;
using System.Windows.Forms;

namespace Telsano.Utility
{
	/// <summary>
	/// SKELETON: signatures only, to be written for real.
	/// </summary>
	public class AwFormSetting
	{
		public AwFormSetting() { }
		public void RestoreLocation(Form f) { }
		public void RestoreSize(Form f) { }
		public void SaveLocation(Form f) { }
		public void SaveSize(Form f) { }
	}
}
