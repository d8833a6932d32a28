using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telsano.Data;
using Telsano.Setting;
using Xunit;
using static DataMgr.Tests.PreviewTests;
using static DataMgr.Tests.TestSupport;

namespace DataMgr.Tests
{
	/// <summary>
	/// Behind the Standard edition's check: FormDlgSearch from the person editor's and the previews'
	/// Search buttons; the filter of its twenty AwDbSearch rows reaches the view and the paging.
	/// A row's setting text is "item;text;list value;type": items 1 ID, 2 Name, .. 12 Item 1; list
	/// values from 0, the new file's blank item (id 0) first; types 1 Match, 2 Not Match, 3 Include.
	/// </summary>
	public class SearchTests
	{
		/// <summary>Clicks a toolbar button of the form the way its ButtonClick handler receives it.</summary>
		private static List<string> Press(Form form, int button, Action<FormDlgSearch> look)
		{
			ToolBar toolBar = (ToolBar)Member(form, "toolBar1");
			return Answer(() => Call(form, "toolBar1_ButtonClick", toolBar, new ToolBarButtonClickEventArgs(toolBar.Buttons[button])),
				f => { if (f is FormDlgSearch) look((FormDlgSearch)f); });
		}

		/// <summary>Clears the rows (Clear Condition), sets the given rows (name, setting text, ..) and presses OK.</summary>
		private static Action<FormDlgSearch> Search(params string[] rows)
		{
			return dlg =>
			{
				((Button)Member(dlg, "buttonClear")).PerformClick();
				for (int i = 0; i < rows.Length; i += 2)
					((AwDbSearch)Member(dlg, rows[i])).SettingText = rows[i + 1];
				dlg.DialogResult = DialogResult.OK;
			};
		}

		[Fact]
		public void FromTheEditorTheFilterReachesTheViewAndItsPreview()
		{
			FormMain main = StartMain();
			try
			{
				OpenSevenPersons();
				Form editor = Open(main, "menuEditPsn_Click");
				// The persons' empty fields are null: the quick search and the Address item still find them.
				AwDbNavigate nav = (AwDbNavigate)Member(editor, "awDbNavigate1");
				nav.SearchDisplayText = "Ford";
				EditPsnTests.Click(nav, "toolBar3", 0);
				Assert.Equal("1", nav.RowCountDisplayText);
				Press(editor, 1, Search("awDbSearch0", "5;Oak;-1;3"));
				Assert.Equal(2, ((DataView)Member(editor, "dv")).Count);
				// Item 1 is Work, and the name is Brown or Ford.
				Press(editor, 1, Search("awDbSearch0", "12;;2;1", "awDbSearch10", "2;Brown;-1;1", "awDbSearch11", "2;Ford;-1;1"));
				DataView view = (DataView)Member(editor, "dv");
				Assert.Equal("((psn_itm1_id = '00002' AND psn_name1 = 'Brown') OR (psn_itm1_id = '00002' AND psn_name1 = 'Ford'))",
					"(" + view.RowFilter + ")");
				Assert.Equal(new[] {"Brown", "Ford"}, view.Cast<DataRowView>().Select(r => r["psn_name1"].ToString()));

				Press(editor, 2, null);
				Form preview = main.MdiChildren.OfType<FormPrv01>().Single();
				Assert.Equal(1, PreviewOf(preview).PageCount);
				Assert.Equal(2, ((DataView)Member(preview, "dv")).Count);
			}
			finally
			{
				main.Close();
			}
		}

		[Fact]
		public void FromAPreviewTheFilterPagesAndClearingShowsAll()
		{
			FormMain main = StartMain();
			try
			{
				OpenSevenPersons();
				foreach (string handler in new[] {"menuPreview01_Click", "menuPreview02_Click"})
				{
					Form form = Open(main, handler);
					Assert.Equal(2, PreviewOf(form).PageCount);
					// Item 1 is Friend: four persons, one group.
					Press(form, 1, Search("awDbSearch3", "12;;1;1"));
					Assert.Equal(1, PreviewOf(form).PageCount);
					Assert.Equal(4, ((DataView)Member(form, "dv")).Count);
					Press(form, 0, null);
					Assert.Equal(2, PreviewOf(form).PageCount);
					Assert.Equal(7, ((DataView)Member(form, "dv")).Count);
				}
			}
			finally
			{
				main.Close();
			}
		}

		[Fact]
		public void BadRowIsNotRightAndKeepsTheDialogOpen()
		{
			OpenSevenPersons();
			AwDbExData data = new AwDbExData(AppCommon.SrcFileName, "psntbl");
			data.Fill("SELECT * FROM psntbl");
			data.View.RowFilter = "psn_name1 = 'Abbot'";
			FormDlgSearch dlg = new FormDlgSearch(data);
			dlg.Show();
			// A name without a type, and Item 1 with no value picked.
			foreach (string row in new[] {"2;Brown;-1;-1", "12;;-1;1"})
			{
				((AwDbSearch)Member(dlg, "awDbSearch4")).SettingText = row;
				dlg.DialogResult = DialogResult.OK;
				CancelEventArgs closing = new CancelEventArgs();
				List<string> seen = Answer(() => Call(dlg, "FormDlgSearch_Closing", dlg, closing));
				Assert.StartsWith("Confirmation|Entered search conditions are not right.", Assert.Single(seen));
				Assert.True(closing.Cancel);
				Assert.Equal("psn_name1 = 'Abbot'", data.View.RowFilter);
			}
			// The blank item (no Item 1) is a value.
			Search("awDbSearch4", "12;;0;1")(dlg);
			Assert.Empty(Answer(() => Call(dlg, "FormDlgSearch_Closing", dlg, new CancelEventArgs())));
			Assert.Equal("(psn_itm1_id = '0')", data.View.RowFilter);
			dlg.Dispose();
		}

		[Fact]
		public void MemoriesAreSavedInTheIniAndRestored()
		{
			FormMain main = StartMain();
			try
			{
				OpenSevenPersons();
				Form form = Open(main, "menuPreview01_Click");
				// Memory 03 gets a condition; memory 01 is left empty.
				Press(form, 1, dlg =>
				{
					ComboBox memory = (ComboBox)Member(dlg, "comboMemory");
					memory.SelectedIndex = 0;
					Call(dlg, "comboMemory_SelectionChangeCommitted", memory, EventArgs.Empty);
					((Button)Member(dlg, "buttonClear")).PerformClick();
					memory.SelectedIndex = 2;
					Call(dlg, "comboMemory_SelectionChangeCommitted", memory, EventArgs.Empty);
					Search("awDbSearch15", "2;Gray;-1;1")(dlg);
				});
				AwIni ini = new AwIni();
				Assert.Equal("2", ini.GetValue("FormDlgSearch", "Memory", ""));
				Assert.Equal("2;Gray;-1;1", ini.GetValue("FormDlgSearch", "2-awDbSearch15", ""));
				Assert.DoesNotContain("Gray", ini.GetValue("FormDlgSearch", "0-awDbSearch15", ""));
				Assert.Equal(1, ((DataView)Member(form, "dv")).Count);

				// Opened again: memory 03 is shown with its rows; Cancel leaves the view as it is.
				string shown = null, restored = null;
				Press(form, 1, dlg =>
				{
					shown = ((ComboBox)Member(dlg, "comboMemory")).Text;
					restored = ((AwDbSearch)Member(dlg, "awDbSearch15")).SettingText;
					dlg.DialogResult = DialogResult.Cancel;
				});
				Assert.Equal("03", shown);
				Assert.Equal("2;Gray;-1;1", restored);
				Assert.Equal(1, ((DataView)Member(form, "dv")).Count);
			}
			finally
			{
				main.Close();
			}
		}
	}
}
