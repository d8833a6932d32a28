/*
 * Drives the Item 1 editor and the person editor through FormMain on a new data file. Items are
 * added and renamed with Ctrl shortcuts and checked in itmtbl. One of them is picked for a new
 * person, and deleting it is then refused while deleting the unused one is confirmed. OpenChild
 * sets _main and Open reuses it, so OpenChild must run first, and each editor is closed before the
 * next Open because Open expects exactly one MDI child.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telsano.Data;
using Xunit;
using static DataMgr.Tests.EditPsnTests;
using static DataMgr.Tests.TestSupport;

namespace DataMgr.Tests
{
	/// <summary>
	/// Edit › Item 1 Data opened by FormMain's menu handler (editor 07, Administrator), and its items
	/// in the person editor's combo.
	/// </summary>
	public class EditItmTests : IDisposable
	{
		/// <summary>
		/// xUnit builds a new instance for each test, so every test gets its own data file.
		/// </summary>
		private readonly string _file = OpenNewDataFile("07", AppEditModeType.Admin);
		/// <summary>
		/// Stays null until OpenChild assigns it through ref, which is why Dispose checks it.
		/// </summary>
		private FormMain _main;

		public void Dispose()
		{
			if (_main != null) _main.Close();
		}

		/// <summary>
		/// Gives the rows of item list 201 as "id|name|sort|editor", ordered by id; the string
		/// comparison skips ids not above '0'.
		/// </summary>
		private string[] Items()
		{
			return Query(_file, "SELECT itm_id2, itm_name1, itm_sort, itm_editor_id FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 > '0' ORDER BY itm_id2")
				.Rows.Cast<DataRow>().Select(r => string.Join("|", r.ItemArray)).ToArray();
		}

		/// <summary>
		/// Single throws if the previous editor is still open, so each child is closed before this
		/// is called.
		/// </summary>
		private Form Open(string handler)
		{
			Call(_main, handler, null, EventArgs.Empty);
			return _main.MdiChildren.Single();
		}

		[Fact]
		public void ItemsAddRenameAndDeleteButNotWhileUsedAndShowInThePersonEditor()
		{
			// An old stamp, so that the person editor sees the items changed within this second.
			new AwDbData(_file).Execute("UPDATE stmtbl SET stm_timestamp = #2001/01/01 00:00:00#", true);
			Form itm = OpenChild(ref _main, "menuEditItm1_Click");
			Assert.Equal("Item 1", itm.Text);
			Key(itm, Keys.Insert);
			Assert.Equal("00001", ((Control)Member(itm, "textId")).Text);
			Type((Control)Member(itm, "textName"), "Friends");
			Type((Control)Member(itm, "textSort"), "b");
			Key(itm, Keys.Insert);
			Type((Control)Member(itm, "textName"), "Work");
			Type((Control)Member(itm, "textSort"), "a");
			// Moving to another record saves the pending edits. After Home and End, both rows hold
			// their typed values, and Family keeps sort "b" from Friends.
			Key(itm, Keys.Home);
			Type((Control)Member(itm, "textName"), "Family");
			Key(itm, Keys.End);
			Assert.Equal(new[] { "00001|Family|b|07", "00002|Work|a|07" }, Items());
			itm.Close();

			Form psn = Open("menuEditPsn_Click");
			AwDbNavigate nav = (AwDbNavigate)Member(psn, "awDbNavigate1");
			nav.Navigate(AwNavigateType.Add);
			ComboBox combo = (ComboBox)Member(psn, "comboItem1");
			// The combo starts with a blank entry, then the two names, so the person editor has
			// reloaded the items added above.
			Assert.Equal(new[] { "", "Family", "Work" }, ((DataView)combo.DataSource).Cast<DataRowView>().Select(r => r["itm_name1"].ToString()));
			combo.Focus();
			combo.SelectedValue = "00001";
			nav.Navigate(AwNavigateType.Update);
			Assert.Equal("00001", Query(_file, "SELECT psn_itm1_id FROM psntbl").Rows[0][0]);
			psn.Close();
			psn = Open("menuEditPsn_Click");
			// Items 2 and 3 were never picked, so they show "0", and the editor combo shows the
			// current editor 07.
			Assert.Equal(new object[] { "00001", "0", "0", "07" }, new[] { "comboItem1", "comboItem2", "comboItem3", "comboEditor" }
				.Select(name => ((ComboBox)Member(psn, name)).SelectedValue));
			psn.Close();

			itm = Open("menuEditItm1_Click");
			Assert.Equal("07", ((ComboBox)Member(itm, "comboEditor")).SelectedValue);
			Key(itm, Keys.Home);
			// Family is used by the saved person, so its deletion is refused with a single message
			// and no question; Work is unused and is deleted once the question is answered Yes.
			Assert.StartsWith("Confirmation|Cannot delete this data because it is used.", Answer(() => Key(itm, Keys.Delete)).Single());
			Key(itm, Keys.End);
			Assert.StartsWith("Confirmation|Do you permit the deletion of this record?",
				Answer(() => Key(itm, Keys.Delete), f => f.DialogResult = DialogResult.Yes).Single());
			Assert.Equal(new[] { "00001|Family|b|07" }, Items());
		}
	}
}
