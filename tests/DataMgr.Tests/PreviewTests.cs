using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Telsano.Data;
using Telsano.PrintPreview;
using Xunit;
using static DataMgr.Tests.TestSupport;

namespace DataMgr.Tests
{
	/// <summary>
	/// Behind the Standard edition's check: FormMain's Preview handlers (their menus stay disabled)
	/// open FormPrv01 (five person cards a page) and FormPrv02 (a list a page per item), which page,
	/// zoom and print through AwPrintPreview.
	/// </summary>
	public class PreviewTests
	{
		/// <summary>
		/// A new data file with seven persons: four of item 1 "Friend", three of "Work"; all of
		/// item 2 "Club"; none with an item 3; all by editor 01.
		/// </summary>
		internal static void OpenSevenPersons()
		{
			OpenNewDataFile("01", AppEditModeType.Admin);
			Insert("itmtbl", "itm_id1,itm_id2,itm_name1,itm_sort", "201,00001,Friend,1", "201,00002,Work,2", "202,00001,Club,1");
			Insert("psntbl", "psn_id1,psn_id2,psn_name1,psn_address1,psn_itm1_id,psn_itm2_id,psn_itm3_id,psn_editor_id",
				"01,00001,Abbot,Oak St,00001,00001,0,01", "01,00002,Brown,Elm St,00002,00001,0,01",
				"01,00003,Cobb,Ash St,00001,00001,0,01", "01,00004,Dean,Fir St,00002,00001,0,01",
				"01,00005,Eyre,Yew St,00001,00001,0,01", "01,00006,Ford,Bay St,00002,00001,0,01",
				"01,00007,Gray,Oak St,00001,00001,0,01");
		}

		/// <summary>Adds rows (values joined by commas) through AwDbExData, which writes them as parameters.</summary>
		internal static void Insert(string table, string cols, params string[] rows)
		{
			AwDbExData data = new AwDbExData(AppCommon.SrcFileName, table);
			Assert.True(data.Fill("SELECT * FROM " + table));
			data.EditColsName = cols.Split(',');
			foreach (string row in rows)
			{
				DataRow added = data.View.Table.NewRow();
				string[] values = row.Split(',');
				for (int i = 0; i < values.Length; i++) added[cols.Split(',')[i]] = values[i];
				data.View.Table.Rows.Add(added);
			}
			Assert.True(data.Update());
		}

		internal static FormMain StartMain()
		{
			FormMain main = new FormMain();
			main.Show();
			Application.DoEvents();
			return main;
		}

		/// <summary>Runs one of FormMain's private menu handlers; returns the MDI child it opened.</summary>
		internal static Form Open(FormMain main, string handler)
		{
			Form[] before = main.MdiChildren;
			Call(main, handler, main, EventArgs.Empty);
			Application.DoEvents();
			return main.MdiChildren.Except(before).Single();
		}

		internal static AwPrintPreview PreviewOf(Form form)
		{
			return (AwPrintPreview)Member(form, "awPrintPreview1");
		}

		/// <summary>
		/// Prints the preview's document, each page rendered to an A4 image (a pixel a millimetre), as
		/// PrintDocument.Print runs a print controller (Mono's Print itself wants an installed CUPS
		/// printer); returns, for each page, the page number the handler drew and whether it drew lines.
		/// </summary>
		internal static List<string> Print(AwPrintPreview preview)
		{
			List<string> seen = new List<string>();
			Bitmap image = null;
			AwCurrentPageChangedEventHandler handler = delegate(object sender, AwGraphicsEventArgs e)
			{
				seen.Add(e.PageNumber + (e.IsPrinter ? "" : "?"));
			};
			preview.CurrentPageChanged += handler;
			BindingFlags flags = BindingFlags.NonPublic | BindingFlags.Instance;
			PrintDocument document = (PrintDocument)Call(preview, "newPrintDocument");
			PrintEventArgs print = new PrintEventArgs();
			typeof(PrintDocument).GetMethod("OnBeginPrint", flags).Invoke(document, new object[] {print});
			PrintPageEventArgs page = null;
			while (!print.Cancel && (page == null || page.HasMorePages))
			{
				using (image = new Bitmap(210, 297))
				using (Graphics g = Graphics.FromImage(image))
				{
					image.SetResolution(25.4F, 25.4F);
					g.Clear(Color.White);
					page = new PrintPageEventArgs(g, new Rectangle(0, 0, 827, 1169), new Rectangle(0, 0, 827, 1169),
						document.DefaultPageSettings);
					typeof(PrintDocument).GetMethod("OnPrintPage", flags).Invoke(document, new object[] {page});
					// The frame's or the cards' rules cross the page's middle column.
					bool drawn = Enumerable.Range(30, 240).Any(y => image.GetPixel(105, y).GetBrightness() < 0.5F);
					seen[seen.Count - 1] += drawn ? "" : " blank";
				}
			}
			typeof(PrintDocument).GetMethod("OnEndPrint", flags).Invoke(document, new object[] {print});
			preview.CurrentPageChanged -= handler;
			return seen;
		}

		[Fact]
		public void MenuHandlersOpenPreviewsThatPageZoomAndPrint()
		{
			FormMain main = StartMain();
			try
			{
				OpenSevenPersons();
				Form list = Open(main, "menuPreview01_Click");
				AwPrintPreview preview = PreviewOf(list);
				Assert.Equal("Personal Data List", list.Text);
				Assert.Equal(2, preview.PageCount);
				Assert.Equal(new[] {"1", "2"}, Print(preview));

				List<string> shown = new List<string>();
				preview.CurrentPageChanged += (s, e) => shown.Add(e.PageNumber + "," + e.IsPrinter);
				ToolStrip tools = preview.Controls.OfType<ToolStrip>().Single();
				tools.Items[3].PerformClick();			// >
				((ToolStripComboBox)tools.Items[6]).SelectedIndex = 4;	// 200%
				preview.Refresh();
				Application.DoEvents();
				Assert.Equal(2, preview.PageNumber);
				Assert.Equal(2F, preview.PreviewScale);
				Assert.Equal("2,False", shown.Last());
				Assert.Equal("2 / 2", tools.Items[2].Text);

				// List by Item 1/2/3: a page a group, in the items' sort order; no item 3 is one group.
				string[] titles = {"List by Item 1", "List by Item 2", "List by Item 3"};
				string[][] groups = {new[] {"Friend", "Work"}, new[] {"Club"}, new[] {""}};
				for (int i = 0; i < 3; i++)
				{
					Form byItem = Open(main, "menuPreview0" + (i + 2) + "_Click");
					Assert.Equal(titles[i], byItem.Text);
					AwDbPrintSupport support = (AwDbPrintSupport)Member(byItem, "printSupport");
					Assert.Equal(groups[i], Enumerable.Range(1, PreviewOf(byItem).PageCount)
						.Select(p => support.GetPageGroupingValue(p).ToString()).ToArray());
					Assert.Equal(Enumerable.Range(1, groups[i].Length).Select(p => p.ToString()), Print(PreviewOf(byItem)));
				}
				// A handler run again shows the open window again.
				Call(main, "menuPreview02_Click", main, EventArgs.Empty);
				Assert.Equal(4, main.MdiChildren.Length);
			}
			finally
			{
				main.Close();
			}
		}

		[Fact]
		public void FilteredAndEmptyViewsPageOnlyWhatTheyHold()
		{
			FormMain main = StartMain();
			try
			{
				OpenSevenPersons();
				// As the editor opens them, with its view's filter.
				FormPrv02 work = new FormPrv02("201", "psn_itm1_id = '00002'");
				work.MdiParent = main;
				work.Show();
				Assert.Equal(1, PreviewOf(work).PageCount);
				Assert.Equal(3, ((DataView)Member(work, "dv")).Count);
				FormPrv01 one = new FormPrv01("psn_name1 = 'Gray'");
				one.MdiParent = main;
				one.Show();
				Assert.Equal(new[] {"1"}, Print(PreviewOf(one)));
				one.Close();
				work.Close();

				OpenNewDataFile("01", AppEditModeType.Admin);
				foreach (string handler in new[] {"menuPreview01_Click", "menuPreview04_Click"})
				{
					Form empty = Open(main, handler);
					AwPrintPreview preview = PreviewOf(empty);
					List<int> drawn = new List<int>();
					preview.CurrentPageChanged += (s, e) => drawn.Add(e.PageNumber);
					preview.Refresh();
					Application.DoEvents();
					Assert.Equal(0, preview.PageCount);
					Assert.Empty(Print(preview));
					Assert.Empty(drawn);
					Assert.Equal("0 / 0", preview.Controls.OfType<ToolStrip>().Single().Items[2].Text);
				}

				// A data file that cannot be read any more: the previews close again.
				System.IO.File.WriteAllText(AppCommon.SrcFileName, "not a data file");
				foreach (Form f in main.MdiChildren) f.Close();
				foreach (string handler in new[] {"menuPreview01_Click", "menuPreview04_Click"})
				{
					Answer(() => { Call(main, handler, main, EventArgs.Empty); Application.DoEvents(); });
					Assert.Empty(main.MdiChildren);
				}
			}
			finally
			{
				main.Close();
			}
		}
	}
}
