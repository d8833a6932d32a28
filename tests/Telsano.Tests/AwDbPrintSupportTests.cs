using System.Data;
using Telsano.Data;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// The paging rules the previews rest on: FormPrv01 builds 5 cards a page with no grouping,
	/// FormPrv02 50 rows a page grouped by x_psn_itm1/2/3, a new page for each item.
	/// </summary>
	public class AwDbPrintSupportTests
	{
		/// <summary>
		/// A view of one grouping column "g", sorted as the previews sort, one row per key given.
		/// </summary>
		private static DataView view(params string[] keys)
		{
			DataTable table = new DataTable();
			table.Columns.Add("g", typeof(string));
			table.Columns.Add("n", typeof(int));
			for (int i = 0; i < keys.Length; i++)
			{
				table.Rows.Add(keys[i], i);
			}
			DataView dv = new DataView(table);
			dv.Sort = "g, n";
			return dv;
		}

		private static string[] repeat(string key, int count)
		{
			string[] keys = new string[count];
			for (int i = 0; i < count; i++)
			{
				keys[i] = key;
			}
			return keys;
		}

		private static string[] concat(params string[][] parts)
		{
			System.Collections.Generic.List<string> keys = new System.Collections.Generic.List<string>();
			foreach (string[] part in parts)
			{
				keys.AddRange(part);
			}
			return keys.ToArray();
		}

		/// <summary>
		/// Each page as "rows@first:indexInGroup/countInGroup=key".
		/// </summary>
		private static string pages(AwDbPrintSupport ps)
		{
			string text = "";
			for (int page = 1; page <= ps.GetPageCount(); page++)
			{
				text += (page > 1 ? " " : "") + ps.GetPageRowCount(page) + "@" + ps.GetPageFirstRowIndex(page)
					+ ":" + ps.GetPageIndexInGroup(page) + "/" + ps.GetPageCountInGroup(page)
					+ "=" + (ps.GetPageGroupingValue(page) ?? "null");
			}
			return text;
		}

		[Fact]
		public void FivePerPageWithoutGroupingFormOneGroup()
		{
			Assert.Equal("5@0:0/3=null 5@5:1/3=null 2@10:2/3=null", pages(new AwDbPrintSupport(view(repeat("x", 12)), 5, "")));
			Assert.Equal("5@0:0/1=null", pages(new AwDbPrintSupport(view(repeat("x", 5)), 5, "")));
		}

		[Fact]
		public void GroupedPagesBreakAtEachKeyAndAtFiftyRows()
		{
			// A spans two pages, B one, C two (the last page closes a group of several pages).
			AwDbPrintSupport ps = new AwDbPrintSupport(view(concat(repeat("A", 60), repeat("B", 3), repeat("C", 55))), 50, "g");
			Assert.Equal("50@0:0/2=A 10@50:1/2=A 3@60:0/1=B 50@63:0/2=C 5@113:1/2=C", pages(ps));

			// A group that fills its page exactly adds no empty page; a last group of one row.
			ps = new AwDbPrintSupport(view(concat(repeat("A", 50), repeat("B", 2), repeat("C", 1))), 50, "g");
			Assert.Equal("50@0:0/1=A 2@50:0/1=B 1@52:0/1=C", pages(ps));
		}

		[Fact]
		public void EmptyViewHasNoPage()
		{
			Assert.Equal(0, new AwDbPrintSupport(view(), 5, "").GetPageCount());
			DataView dv = view("A", "B");
			dv.RowFilter = "g = 'Z'";
			Assert.Equal(0, new AwDbPrintSupport(dv, 50, "g").GetPageCount());
		}
	}
}
