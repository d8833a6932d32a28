/*
 * Drives the person editor through FormMain on a new data file with Ctrl shortcuts, its navigator,
 * its tool bars and its buttons, then checks psntbl and stmtbl directly. The tests cover id
 * numbering per editor, when timestamps are written, conflicts with changes written straight to
 * the file, CSV output, and buttons that stay shut. The static helpers are shared with the other
 * test classes. OpenChild, Key and Click reach private members by reflection, and Query reads the
 * file apart from the open form, so an assertion sees only what the editor has actually written.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Telsano.Data;
using Xunit;
using static DataMgr.Tests.TestSupport;

namespace DataMgr.Tests
{
	/// <summary>
	/// Edit › Personal Data opened by FormMain's menu handler on a new data file (editor 07,
	/// Administrator), driven through its navigator, shortcut keys and buttons.
	/// </summary>
	public class EditPsnTests : IDisposable
	{
		private readonly string _file = OpenNewDataFile("07", AppEditModeType.Admin);
		private FormMain _main;

		public void Dispose()
		{
			if (_main != null) _main.Close();
		}

		/// <summary>FormMain shown, and its Edit › Personal Data (or another menu handler) clicked.</summary>
		internal static Form OpenChild(ref FormMain main, string handler)
		{
			// Showing the form and pumping messages lets it load before the handler runs.
			// Assigning through ref lets the caller's Dispose close the window even if an
			// assertion fails later.
			main = new FormMain();
			main.Show();
			Application.DoEvents();
			Call(main, handler, null, EventArgs.Empty);
			return main.MdiChildren.Single();
		}

		/// <summary>Types into a field as a user does: the focus stays in it.</summary>
		internal static void Type(Control control, string text)
		{
			control.Focus();
			control.Text = text;
		}

		internal static void Key(Form form, Keys keys)
		{
			// The Control modifier is always added, so Keys.Insert reaches the form as Ctrl+Insert
			// and Keys.Home as Ctrl+Home.
			Call(form, "OnKeyDown", new KeyEventArgs(Keys.Control | keys));
		}

		/// <summary>Clicks a button of one of the navigator's tool bars (toolBar1..3) or of the form's.</summary>
		internal static void Click(Control owner, string toolBar, int index)
		{
			ToolBar bar = (ToolBar)Member(owner, toolBar);
			// Invokes the protected OnButtonClick so that ButtonClick is raised for the button at
			// that index without a mouse.
			typeof(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic | BindingFlags.Instance)
				.Invoke(bar, new object[] { new ToolBarButtonClickEventArgs(bar.Buttons[index]) });
		}

		internal static DataTable Query(string file, string sql)
		{
			DataTable table = new DataTable();
			new AwDbData(file).Fill(table, sql, true);
			return table;
		}

		private string[] Psn(string cols)
		{
			// Joins each row's columns with "|", ordered by id. A DateTime appears as its year
			// only, so a fresh stamp compares with DateTime.Now.Year and an old one with 2001,
			// whatever the time of day.
			return Query(_file, "SELECT " + cols + " FROM psntbl ORDER BY psn_id1, psn_id2").Rows.Cast<DataRow>()
				.Select(r => string.Join("|", r.ItemArray.Select(v => v is DateTime ? ((DateTime)v).ToString("yyyy") : v.ToString()))).ToArray();
		}

		private string Text(Form form, string name)
		{
			return ((Control)Member(form, name)).Text;
		}

		[Fact]
		public void PersonalDataAddMoveSearchSortDeleteAndSaveOnClose()
		{
			AppCommon.UpdateCommonDataTimestamp();
			// The common stamp is set to 2001 so the later check can see that saving persons
			// rewrites it.
			new AwDbData(_file).Execute("UPDATE stmtbl SET stm_timestamp = #2001/01/01 00:00:00#", true);
			Form psn = OpenChild(ref _main, "menuEditPsn_Click");
			AwDbNavigate nav = (AwDbNavigate)Member(psn, "awDbNavigate1");
			Assert.Equal("Personal Data", psn.Text);

			Key(psn, Keys.Insert);
			// A new id is the editor id and a five-digit number joined by a hyphen.
			Assert.Equal("07-00001", Text(psn, "textId"));
			Type((Control)Member(psn, "textName1"), "Suzuki");
			Key(psn, Keys.Insert);
			Type((Control)Member(psn, "textName1"), "Abe");
			ComboBox item1 = (ComboBox)Member(psn, "comboItem1");
			// A new file lists only the blank item, id "0".
			Assert.Equal(new[] { "0" }, ((DataView)item1.DataSource).Cast<DataRowView>().Select(r => r["itm_id2"].ToString()));
			Key(psn, Keys.Home);
			Assert.Equal("Suzuki", Text(psn, "textName1"));
			Assert.Equal(new[] { "07|00001|Suzuki|07|" + DateTime.Now.Year, "07|00002|Abe|07|" + DateTime.Now.Year }, Psn("psn_id1, psn_id2, psn_name1, psn_editor_id, psn_timestamp"));
			Assert.NotEqual(2001, ((DateTime)Query(_file, "SELECT stm_timestamp FROM stmtbl").Rows[0][0]).Year);

			// Sort toggle, row-number box, list pick, quick search and its clearing.
			Click(nav, "toolBar2", 7);
			Assert.Equal("Abe", nav.View[0]["psn_name1"]);
			nav.RowNumberDisplayText = "2";
			nav.Navigate(AwNavigateType.Move);
			Assert.Equal("Suzuki", Text(psn, "textName1"));
			ListBox list = (ListBox)Member(psn, "listNavigate");
			Call(nav, "navigateListBox_MouseDown", list, null);
			list.SelectedIndex = 0;
			Call(nav, "navigateListBox_MouseUp", list, null);
			Assert.Equal("Abe", Text(psn, "textName1"));
			nav.SearchDisplayText = "zuk";
			Click(nav, "toolBar3", 0);
			Assert.Equal(new[] { "1", "1", "Suzuki" }, new[] { nav.RowNumberDisplayText, nav.RowCountDisplayText, Text(psn, "textName1") });
			// "k*i" finds no row, although Suzuki has a "k" followed by an "i", so the asterisk is
			// not matched as a wildcard.
			nav.SearchDisplayText = "k*i";
			Click(nav, "toolBar3", 0);
			Assert.Equal("0", nav.RowCountDisplayText);
			Click(nav, "toolBar3", 1);
			Assert.Equal("2", nav.RowCountDisplayText);

			// Delete after the question, then an edit saved by closing the window.
			Key(psn, Keys.End);
			Assert.Equal("Suzuki", Text(psn, "textName1"));
			Assert.StartsWith("Confirmation|Do you permit the deletion of this record?",
				Answer(() => Key(psn, Keys.Delete), f => f.DialogResult = DialogResult.Yes).Single());
			Assert.Equal("Abe", Text(psn, "textName1"));
			Type((Control)Member(psn, "textName2"), "Nick");
			// No navigation follows the typed nickname, so the row can only hold Nick if closing
			// the window saves the edit.
			psn.Close();
			Assert.Equal(new[] { "00002|Abe|Nick" }, Psn("psn_id2, psn_name1, psn_name2"));
		}

		[Fact]
		public void IdsAreNumberedPerEditorAndStampedOnlyOnARealChange()
		{
			Form psn = OpenChild(ref _main, "menuEditPsn_Click");
			AwDbNavigate nav = (AwDbNavigate)Member(psn, "awDbNavigate1");
			nav.Navigate(AwNavigateType.Add);
			nav.Navigate(AwNavigateType.Add);
			// After the editor id changes, the next added record is numbered 00001 again, under
			// 08.
			AppCommon.EditorId = "08";
			nav.Navigate(AwNavigateType.Add);
			nav.Navigate(AwNavigateType.Update);
			Assert.Equal(new[] { "07|00001", "07|00002", "08|00001" }, Psn("psn_id1, psn_id2"));

			new AwDbData(_file).Execute("UPDATE psntbl SET psn_editor_id = '07', psn_timestamp = #2001/01/01 00:00:00#", true);
			nav.Navigate(AwNavigateType.Update);
			new AwDbData(_file).Execute("UPDATE stmtbl SET stm_timestamp = #2001/01/01 00:00:00#", true);
			// Moving through the records without changing anything must leave both the rows' and
			// stmtbl's 2001 stamps and editor 07 untouched.
			Key(psn, Keys.Home);
			Key(psn, Keys.Right);
			Key(psn, Keys.End);
			Assert.Equal(new[] { "07|2001", "07|2001", "07|2001" }, Psn("psn_editor_id, psn_timestamp"));
			Assert.Equal(2001, ((DateTime)Query(_file, "SELECT stm_timestamp FROM stmtbl").Rows[0][0]).Year);

			// Only the edited record takes the current editor 08 and a new stamp, and stmtbl is
			// stamped with it. The names the other two never got read as empty strings.
			Type((Control)Member(psn, "textName1"), "Sato");
			Key(psn, Keys.Home);
			Assert.Equal(new[] { "|07|2001", "|07|2001", "Sato|08|" + DateTime.Now.Year }, Psn("psn_name1, psn_editor_id, psn_timestamp"));
			Assert.Equal(DateTime.Now.Year, ((DateTime)Query(_file, "SELECT stm_timestamp FROM stmtbl").Rows[0][0]).Year);
		}

		[Fact]
		public void AChangeMadeMeanwhileByAnotherInstanceWinsWithAMessage()
		{
			Form psn = OpenChild(ref _main, "menuEditPsn_Click");
			AwDbNavigate nav = (AwDbNavigate)Member(psn, "awDbNavigate1");
			nav.Navigate(AwNavigateType.Add);
			Type((Control)Member(psn, "textName1"), "Mine");
			nav.Navigate(AwNavigateType.Add);
			Key(psn, Keys.Home);

			// The file is changed behind the open view, so the next save of this record meets a
			// newer row.
			new AwDbData(_file).Execute("UPDATE psntbl SET psn_name1 = 'Theirs' WHERE psn_id2 = '00001'", true);
			Type((Control)Member(psn, "textName1"), "Mine again");
			Assert.StartsWith("Confirmation|Current record was updated by an other user. Change is canceled and the latest data is loaded.",
				Answer(() => Key(psn, Keys.Right)).Single());

			Assert.Equal("Theirs", Text(psn, "textName1"));

			// The same conflict met by a click in the list is reported once, as Uncompleted.
			var results = new System.Collections.Generic.List<AwNavigateResult>();
			// Collects each navigation result, so the assertion can check that the list click
			// reports just one result.
			nav.NavigateCompleted += (s, e) => results.Add(e.NavigateResult);
			new AwDbData(_file).Execute("UPDATE psntbl SET psn_name1 = 'Theirs again' WHERE psn_id2 = '00001'", true);
			Type((Control)Member(psn, "textName1"), "Mine again");
			ListBox list = (ListBox)Member(psn, "listNavigate");
			Answer(() => { Call(nav, "navigateListBox_MouseDown", list, null); Call(nav, "navigateListBox_MouseUp", list, null); });
			Assert.Equal(AwNavigateResult.Uncompleted, Assert.Single(results));

			new AwDbData(_file).Execute("UPDATE psntbl SET psn_name1 = 'Later' WHERE psn_id2 = '00001'", true);
			// Last is used because the delete question comes before the conflict message.
			Assert.Contains("Deletion is canceled and the latest data is loaded.",
				Answer(() => Key(psn, Keys.Delete), f => f.DialogResult = DialogResult.Yes).Last());
			Assert.Equal("Later", Text(psn, "textName1"));

			new AwDbData(_file).Execute("DELETE FROM psntbl WHERE psn_id2 = '00001'", true);
			Type((Control)Member(psn, "textName1"), "Gone");
			Assert.StartsWith("Confirmation|Current record was deleted by an other user. Change is canceled and deleted.",
				Answer(() => Key(psn, Keys.Right)).Single());
			// The record deleted from outside drops out of the view, leaving only 00002 with its
			// empty name.
			Assert.Equal("1", nav.RowCountDisplayText);
			Assert.Equal(new[] { "00002|" }, Psn("psn_id2, psn_name1"));
		}

		[Fact]
		public void CsvOutputWritesTheCurrentViewQuoted()
		{
			Form psn = OpenChild(ref _main, "menuEditPsn_Click");
			AwDbNavigate nav = (AwDbNavigate)Member(psn, "awDbNavigate1");
			// Button 3 of toolBar1 writes the CSV; with no records it only reports that there is
			// nothing to write.
			Assert.StartsWith("Confirmation|Target data do not exist.", Answer(() => Click(psn, "toolBar1", 3)).Single());

			nav.Navigate(AwNavigateType.Add);
			Type((Control)Member(psn, "textName1"), "Abe");
			Type((Control)Member(psn, "textOther"), "say \"hi\"\r\n\tbye");
			nav.Navigate(AwNavigateType.Add);
			Type((Control)Member(psn, "textName1"), "Kato");
			nav.Navigate(AwNavigateType.Update);
			// The search for "hi" matches Abe through the Other field and not Kato, so the file
			// gets a header and Abe's row only.
			nav.SearchDisplayText = "hi";
			nav.Navigate(AwNavigateType.Search);

			string csv = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".csv");
			var seen = Answer(() => Click(psn, "toolBar1", 3), f => SaveAs(f, csv));
			Assert.StartsWith("Output File Name", seen[0]);
			Assert.StartsWith("Confirmation|Completed the output.", seen[1]);
			// Every field is quoted and inner quotes are doubled. The line break and tab in Other
			// come out as two spaces, so each record stays on one line.
			Assert.Equal(new[] {
				"\"ID\",\"Name\",\"Nickname\",\"Zip Code\",\"Address 1\",\"Address 2\",\"Phone 1\",\"Phone 2\",\"Phone 3\",\"E-mail 1\",\"E-mail 2\",\"Web\",\"Item 1\",\"Item 2\",\"Item 3\",\"Other\"",
				"\"07-00001\",\"Abe\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"\",\"say \"\"hi\"\"  bye\"" },
				File.ReadAllLines(csv));
			File.Delete(csv);
		}

		/// <summary>Mono's save dialog is a form: its file name box gets the path, then Save.</summary>
		private static void SaveAs(Form dialog, string path)
		{
			// The callback runs for each form shown, so the confirmation forms are passed over.
			if (!dialog.Text.StartsWith("Output File Name")) return;
			Control[] all = Descendants(dialog).ToArray();
			// The file name box is taken to be the first control of exactly type ComboBox, not a
			// subclass, with the DropDown style.
			all.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
			all.OfType<Button>().First(b => b.Text == "Save").PerformClick();
		}

		private static System.Collections.Generic.IEnumerable<Control> Descendants(Control control)
		{
			// Yields depth-first, each control before its own children, lazily through nested
			// iterators.
			foreach (Control child in control.Controls)
			{
				yield return child;
				foreach (Control grandChild in Descendants(child)) yield return grandChild;
			}
		}

		[Fact]
		public void MailerAndBrowserWithEmptyFieldsSaySo()
		{
			Form psn = OpenChild(ref _main, "menuEditPsn_Click");
			((AwDbNavigate)Member(psn, "awDbNavigate1")).Navigate(AwNavigateType.Add);
			// With the new record's fields empty, each mail button and the web button gives a
			// single message and opens nothing.
			foreach (string button in new[] { "buttonMail1", "buttonMail2" })
				Assert.StartsWith("Confirmation|Mail address is empty.", Answer(() => ((Button)Member(psn, button)).PerformClick()).Single());
			Assert.StartsWith("Confirmation|URL of the Web site is empty.", Answer(() => ((Button)Member(psn, "buttonWeb")).PerformClick()).Single());
		}

		[Fact]
		public void StandardEditionsDisabledSearchAndPreviewStayShutOnMonosToolBar()
		{
			// Mono's flat ToolBar raises ButtonClick for the disabled button under the mouse on Return/Space,
			// and opens the disabled Preview's drop-down on Up/Down.
			Form psn = OpenChild(ref _main, "menuEditPsn_Click");
			((AwDbNavigate)Member(psn, "awDbNavigate1")).Navigate(AwNavigateType.Add);
			// The disabled Search button shows no dialog, and neither the disabled Preview button
			// nor its menu item opens a window, so the editor stays the only child.
			Assert.Empty(Answer(() => Click(psn, "toolBar1", 1)));
			Click(psn, "toolBar1", 2);
			((MenuItem)Member(psn, "menuPreview01")).PerformClick();
			Assert.Single(_main.MdiChildren);
		}
	}
}
