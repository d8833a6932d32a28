using System;
using System.Windows.Forms;

namespace Telsano.IO
{
	#region AwFileDialog
	/// <summary>
	/// Provides methods to use common dialog box.
	/// </summary>
	public class AwFileDialog
	{
		// Constructor
		private AwFileDialog()
		{
		}

		// Methods

        //-------------------
        // OpenFileDialog
        //-------------------
		/// <summary>
		/// Displays a dialog box for opening a single file.
		/// </summary>
		/// <param name="title">The value that overrides the default title bar display.</param>
		/// <param name="initialDirectory">The initial directory to be displayed in the dialog box for opening.</param>
		/// <param name="filter">
		/// The value that overrides the default file type, including the file extension to match the specified pattern in the dialog box.
		/// <para>The value contains the pair of a label and a pattern, which are separated by a vertical bar
		/// such as "Text file|*.txt|Word file|*.doc".</para>
		/// <para>This parameter may be Nothing or empty.</para>
		/// </param>
		/// <returns>The value that represents the selected file name, or empty if it is not selected.</returns>
		public static string GetOpenFileName(string title, string initialDirectory, string filter)
		{
			// A null owner makes the overload use ShowDialog without an owner.
			return GetOpenFileName(null, title, initialDirectory, filter);
		}

		/// <summary>
		/// Displays a dialog box for opening a single file.
		/// </summary>
		/// <param name="owner">The owner window object that owns the dialog box showing.</param>
		/// <param name="title">The value that overrides the default title bar display.</param>
		/// <param name="initialDirectory">The initial directory to be displayed in the dialog box for opening.</param>
		/// <param name="filter">
		/// The value that overrides the default file type, including the file extension to match the specified pattern in the dialog box.
		/// <para>The value contains the pair of a label and a pattern, which are separated by a vertical bar
		/// such as "Text file|*.txt|Word file|*.doc".</para>
		/// <para>This parameter may be Nothing or empty.</para>
		/// </param>
		/// <returns>The value that represents the selected file name, or empty if it is not selected.</returns>

		public static string GetOpenFileName(IWin32Window owner, string title, string initialDirectory, string filter)
		{
			string strReturn = "";
			OpenFileDialog ofd = new OpenFileDialog();
			// Only "" counts as unset; a null title is passed through to the dialog, and likewise
			// for the other arguments.
			if (title != "")
				ofd.Title = title;
			if (initialDirectory != "")
				ofd.InitialDirectory = initialDirectory;
			if (filter != "")
				ofd.Filter = filter;
			else
				ofd.Filter = "All files (*.*)|*.*";

			DialogResult dialogResult;
			if (owner != null)
				dialogResult = ofd.ShowDialog(owner);
			else
				dialogResult = ofd.ShowDialog();

			if (dialogResult == DialogResult.OK)
			{
				// Cancel or close leaves the empty-string result.
				strReturn = ofd.FileName;
			}
			return strReturn;
		}


        //-------------------
        // OpenFileDialogs
        //-------------------
		/// <summary>
		/// Displays a dialog box for opening one or more files.
		/// </summary>
		/// <param name="title">The value that overrides the default title bar display.</param>
		/// <param name="initialDirectory">The initial directory to be displayed in the dialog box for opening.</param>
		/// <param name="filter">
		/// The value that overrides the default file type, including the file extension to match the specified pattern in the dialog box.
		/// <para>The value contains the pair of a label and a pattern, which are separated by a vertical bar
		/// such as "Text file|*.txt|Word file|*.doc".</para>
		/// <para>This parameter may be Nothing or empty.</para>
		/// </param>
		/// <returns>The values that contains files names.
		/// if the Multiselect property is true, more than one file name returns, otherwise, only one returns.
		/// If no file name is selected, it return null.</returns>
		public static string[] GetOpenFileNames(string title, string initialDirectory, string filter)
		{
			// Same defaults as the single-file version, but here the result is null rather than
			// empty when nothing is chosen.
			return GetOpenFileNames(null, title, initialDirectory, filter);
		}

		/// <summary>
		/// Displays a dialog box for opening one or more files.
		/// </summary>
		/// <param name="owner">The owner window object that owns the dialog box showing.</param>
		/// <param name="title">The value that overrides the default title bar display.</param>
		/// <param name="initialDirectory">The initial directory to be displayed in the dialog box for opening.</param>
		/// <param name="filter">
		/// The value that overrides the default file type, including the file extension to match the specified pattern in the dialog box.
		/// <para>The value contains the pair of a label and a pattern, which are separated by a vertical bar
		/// such as "Text file|*.txt|Word file|*.doc".</para>
		/// <para>This parameter may be Nothing or empty.</para>
		/// </param>
		/// <returns>The values that contains files names.
		/// if the Multiselect property is true, more than one file name returns, otherwise, only one returns.
		/// If no file name is selected, it return null.</returns>
		public static string[] GetOpenFileNames(IWin32Window owner, string title, string initialDirectory, string filter)
		{
			string[] strReturn = null;
			OpenFileDialog ofd = new OpenFileDialog();
			if (title != "")
				ofd.Title = title;
			if (initialDirectory != "")
				ofd.InitialDirectory = initialDirectory;
			if (filter != "")
				ofd.Filter = filter;
			else
				ofd.Filter = "All files (*.*)|*.*";
			
			// Multiselect is always on, so FileNames can hold several paths.
			ofd.Multiselect = true;
			// Exceptions from showing the dialog are reported in a message box and give a null
			// result. The single-file methods do not catch them.
			try
			{
				DialogResult dialogResult;
				if (owner != null)
					dialogResult = ofd.ShowDialog(owner);
				else
					dialogResult = ofd.ShowDialog();

				if (dialogResult == DialogResult.OK)
				{
					strReturn = ofd.FileNames;
				}
			}
			catch (Exception e)
			{
				string strMessage = e.Message + "    ";
				MessageBox.Show(strMessage, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
			}
			return strReturn;
		}


        //-------------------
        // SaveFileDialog
        //-------------------
		/// <summary>
		/// Displays a dialog box for saving a file.
		/// </summary>
		/// <param name="title">The value that overrides the default title bar display.</param>
		/// <param name="initialDirectory">The initial directory to be displayed in the dialog box for saving.</param>
		/// <param name="fileName">The file name.</param>
		/// <param name="filter">
		/// The value that overrides the default file type, including the file extension to match the specified pattern in the dialog box.
		/// <para>The value contains the pair of a label and a pattern, which are separated by a vertical bar
		/// such as "Text file|*.txt|Word file|*.doc".</para>
		/// <para>This parameter may be Nothing or empty.</para>
		/// </param>
		/// <returns>The value that represents the selected file name, or empty if it is not selected.</returns>
		public static string GetSaveFileName(string title, string initialDirectory, string fileName, string filter)
		{
			// A null owner makes the overload use ShowDialog without an owner.
			return GetSaveFileName(null, title, initialDirectory, fileName, filter);
		}

		/// <summary>
		/// Displays a dialog box for saving a file.
		/// </summary>
		/// <param name="owner">The owner window object that owns the dialog box showing.</param>
		/// <param name="title">The value that overrides the default title bar display.</param>
		/// <param name="initialDirectory">The initial directory to be displayed in the dialog box for saving.</param>
		/// <param name="fileName">The file name.</param>
		/// <param name="filter">
		/// The value that overrides the default file type, including the file extension to match the specified pattern in the dialog box.
		/// <para>The value contains the pair of a label and a pattern, which are separated by a vertical bar
		/// such as "Text file|*.txt|Word file|*.doc".</para>
		/// <para>This parameter may be Nothing or empty.</para>
		/// </param>
		/// <returns>The value that represents the selected file name, or empty if it is not selected.</returns>
		public static string GetSaveFileName(IWin32Window owner, string title, string initialDirectory, string fileName, string filter)
		{
			string strReturn = "";
			SaveFileDialog ofd = new SaveFileDialog();
			if (title != "")
				ofd.Title = title;
			if (initialDirectory != "")
				ofd.InitialDirectory = initialDirectory;
			// An empty file name leaves the dialog's default name in place.
			if (fileName != "")
				ofd.FileName = fileName;
			if (filter != "")
				ofd.Filter = filter;
			else
				ofd.Filter = "All files (*.*)|*.*";

			DialogResult dialogResult;
			if (owner != null)
				dialogResult = ofd.ShowDialog(owner);
			else
				dialogResult = ofd.ShowDialog();

			if (dialogResult == DialogResult.OK)
			{
				// An empty string means the user cancelled.
				strReturn = ofd.FileName;
			}
			return strReturn;
		}

	}
	#endregion

}
