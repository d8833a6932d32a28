using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DataMgr;
using Telsano.Data;

namespace DataMgr.Tests
{
	/// <summary>
	/// What the tests share: private members of a form, the texts of a window, modal windows answered
	/// from a timer, and a data file made and opened as the program makes and opens it.
	/// </summary>
	public static class TestSupport
	{
		public static object Member(object target, string name)
		{
			BindingFlags flags = BindingFlags.NonPublic | BindingFlags.Instance;
			FieldInfo field = target.GetType().GetField("_" + name, flags) ?? target.GetType().GetField(name, flags);
			return field.GetValue(target);
		}

		public static object Call(object target, string name, params object[] args)
		{
			return target.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(target, args);
		}

		public static string Texts(Control control)
		{
			string result = control.Text;
			FieldInfo msg = control.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
			if (msg != null) result += "|" + ((string)msg.GetValue(control)).Trim();
			foreach (Control child in control.Controls) result += "|" + Texts(child);
			return result;
		}

		/// <summary>Runs the action while a timer answers every modal window it opens (look may set its
		/// DialogResult; otherwise it is closed); returns their texts.</summary>
		public static List<string> Answer(Action action, Action<Form> look = null)
		{
			List<string> seen = new List<string>();
			Timer timer = new Timer { Interval = 300 };
			timer.Tick += delegate
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().Where(x => x.Modal && x.Visible).ToArray())
				{
					seen.Add(Texts(f));
					if (look != null) look(f);
					if (f.Visible) f.Close();
				}
			};
			timer.Start();
			try { action(); }
			finally { timer.Stop(); timer.Dispose(); }
			return seen;
		}

		/// <summary>Makes a new data file through FormMain's own createNewDataFile, as File › Create does,
		/// and opens it as File › Open does for the editor and mode given (AppCommon).</summary>
		public static string OpenNewDataFile(string editorId, AppEditModeType mode)
		{
			string fileName = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".mdb");
			using (FormMain main = new FormMain())
			{
				if (!(bool)Call(main, "createNewDataFile", fileName) || !new AwDao().ConvertToAllowZeroLength(fileName))
					throw new InvalidOperationException("createNewDataFile");
			}
			AppCommon.SrcFileName = fileName;
			AppCommon.EditorId = editorId;
			AppCommon.EditMode = mode;
			AppCommon.CommonDataTimestamp = "";
			return fileName;
		}
	}
}
