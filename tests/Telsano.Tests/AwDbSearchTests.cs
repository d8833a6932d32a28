/*
 * Each test sets an AwDbSearch row through SettingText, "item;text;list index;type", then reads
 * back Filter and EntryError. Some tests also run Filter as a RowFilter over sample persons to see
 * which rows it picks. Item 1 is the Name text item and 2 is the list item, with -1 for no choice.
 * The types are 1 =, 2 <>, 3 Like, 4 Not Like, 5 >= and 6 <=. The quote in O'Brien is how quoting
 * is checked.
 */
using System.Data;
using System.Windows.Forms;
using Telsano.Data;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// The search row FormDlgSearch shows twenty of: the RowFilter it builds for each
	/// comparison type, the entry error behind "Entered search conditions are not right.", and the
	/// setting text the twenty memories are saved in.
	/// </summary>
	public class AwDbSearchTests
	{
		/// <summary>
		/// Persons as the dialog searches them: a text column and an item id picked from a list.
		/// </summary>
		private static DataTable persons()
		{
			DataTable table = new DataTable();
			table.Columns.Add("psn_name1", typeof(string));
			table.Columns.Add("psn_itm1_id", typeof(string));
			table.Rows.Add("Abbot", "00001");
			table.Rows.Add("Brown", "00002");
			table.Rows.Add("O'Brien", "00003");
			table.Rows.Add("Cobb", "00001");
			return table;
		}

		/// <summary>
		/// Item 1 is a text item with Include and range types, item 2 picks from the item list.
		/// </summary>
		private static AwDbSearch search()
		{
			DataTable items = new DataTable();
			items.Columns.Add("itm_id2", typeof(string));
			items.Columns.Add("itm_name1", typeof(string));
			items.Rows.Add("00001", "Friend");
			items.Rows.Add("00002", "Work");
			items.Rows.Add("00003", "Family");

			AwDbSearch s = new AwDbSearch();
			// The control has no form to inherit a BindingContext from, and its list item is bound
			// to a DataView.
			s.BindingContext = new BindingContext();
			s.AddItem("Name", "psn_name1", true, true, ImeMode.Off);
			// The list shows itm_name1 and puts itm_id2 into the filter.
			s.AddItem("Item 1", "psn_itm1_id", false, new DataView(items), "itm_name1", "itm_id2");
			return s;
		}

		private static string names(string filter)
		{
			// The rows are sorted by name so the result string has a fixed order. O'Brien sorts
			// after Cobb.
			DataView dv = new DataView(persons(), filter, "psn_name1", DataViewRowState.CurrentRows);
			string text = "";
			foreach (DataRowView row in dv)
			{
				text += (text == "" ? "" : ",") + row["psn_name1"];
			}
			return text;
		}

		[Theory]
		[InlineData(1, "psn_name1 = 'Brown'", "Brown")]
		[InlineData(2, "psn_name1 <> 'Brown'", "Abbot,Cobb,O'Brien")]
		[InlineData(3, "psn_name1 Like '*r*'", "Brown,O'Brien")]
		[InlineData(4, "psn_name1 Not Like '*r*'", "Abbot,Cobb")]
		[InlineData(5, "psn_name1 >= 'Brown'", "Brown,Cobb,O'Brien")]
		[InlineData(6, "psn_name1 <= 'Brown'", "Abbot,Brown")]
		public void TextItemFilterForEachType(int type, string filter, string found)
		{
			AwDbSearch s = search();
			// Like and Not Like get "r", the others get "Brown". For example, type 5 gives >=
			// 'Brown', which matches Brown, Cobb and O'Brien.
			s.SettingText = "1;" + (type == 3 || type == 4 ? "r" : "Brown") + ";-1;" + type;
			Assert.False(s.EntryError);
			Assert.Equal(filter, s.Filter);
			Assert.Equal(found, names(s.Filter));
		}

		[Fact]
		public void QuoteInTextIsDoubledAndLikeTakesWildcardsAsTyped()
		{
			AwDbSearch s = search();
			s.SettingText = "1;O'Brien;-1;1";
			Assert.Equal("psn_name1 = 'O''Brien'", s.Filter);
			Assert.Equal("O'Brien", names(s.Filter));
			s.SettingText = "1;B*o[%];-1;3";
			// Like wraps the text in * and puts each of *, [, ] and % in brackets so they match
			// literally, so nothing matches.
			Assert.Equal("psn_name1 Like '*B[*]o[[][%][]]*'", s.Filter);
			Assert.Equal("", names(s.Filter));
			s.SettingText = "1;B*;-1;1";
			// Equality keeps * as typed; it is not a wildcard there.
			Assert.Equal("psn_name1 = 'B*'", s.Filter);
		}

		[Fact]
		public void ListItemFilterUsesTheChosenValue()
		{
			AwDbSearch s = search();
			// List index 0 gives '00001' (Friend), and index 2 gives '00003' (Family).
			s.SettingText = "2;;0;1";
			Assert.False(s.EntryError);
			Assert.Equal("psn_itm1_id = '00001'", s.Filter);
			Assert.Equal("Abbot,Cobb", names(s.Filter));
			s.SettingText = "2;;2;2";
			Assert.Equal("psn_itm1_id <> '00003'", s.Filter);
			Assert.Equal("Abbot,Brown,Cobb", names(s.Filter));
		}

		[Fact]
		public void ItemWithoutTypeIsAnEntryError()
		{
			AwDbSearch s = search();
			// Entered text, or a chosen list entry, with no type is an entry error. A type with no
			// list entry chosen is not.
			s.SettingText = "1;Brown;-1;-1";
			Assert.True(s.EntryError);
			s.SettingText = "2;;1;-1";
			Assert.True(s.EntryError);
			s.SettingText = "2;;-1;1";
			Assert.False(s.EntryError);
		}

		[Fact]
		public void BlankOrClearedRowGivesNoFilter()
		{
			AwDbSearch s = search();
			// With every field at -1, the filter is empty and there is no error.
			s.SettingText = "-1;;-1;-1";
			Assert.False(s.EntryError);
			Assert.Equal("", s.Filter);
			s.SettingText = "1;Brown;-1;1";
			s.Clear();
			Assert.False(s.EntryError);
			Assert.Equal("", s.Filter);
		}

		[Fact]
		public void SettingTextRestoresTheRow()
		{
			AwDbSearch s = search();
			s.SettingText = "1;Bro;-1;3";
			// Reading SettingText gives back the same string that was set, for both a text item
			// and a list item.
			Assert.Equal("1;Bro;-1;3", s.SettingText);
			s.SettingText = "2;;2;2";
			Assert.Equal("2;;2;2", s.SettingText);
		}
	}
}
