/*
 * Checks AwDbExData's row-by-row editing against the file. When it writes a row, it compares the
 * row's loaded values with the source row. The result then tells apart success, nothing changed, a
 * changed source, a deleted source and a failure. The constructor gives every test a fresh file
 * holding Ann and Bob. A second instance bound to the same file makes changes the first one has
 * not loaded.
 */
using System;
using System.Data;
using Telsano.Data;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// AwDbExData as AwDbNavigate binds it: EditColsName from AwDao, FormEditPsn's SELECT; a second
	/// instance on the same file plays the other user.
	/// </summary>
	public class AwDbExDataTests : IDisposable
	{
		/// <summary>
		/// x_psn_itm1 is computed, not a psntbl field, so it is not among EditColsName. Ann's item
		/// '01' gives Blue.
		/// </summary>
		private const string sql = "SELECT *, (SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1 FROM psntbl";
		/// <summary>
		/// The key values are in primary key order: psn_id1, then psn_id2.
		/// </summary>
		private static readonly object[] key1 = { "01", "00001" }, key2 = { "01", "00002" };
		private readonly DataFolder _folder = new DataFolder();
		private readonly string _fileName;

		public AwDbExDataTests()
		{
			this._fileName = this._folder.CreateDataFile("a.mdb");
			DataFolder.AddPerson(this._fileName, "00001", "Ann", "01");
			DataFolder.AddPerson(this._fileName, "00002", "Bob", "0");
		}

		public void Dispose()
		{
			this._folder.Dispose();
		}

		/// <summary>
		/// EditColsName is set before Fill, in the same order AwDbNavigate uses.
		/// </summary>
		private AwDbExData bind()
		{
			AwDbExData data = new AwDbExData(this._fileName, "psntbl");
			data.EditColsName = new AwDao().GetUnSystemFields(this._fileName, "psntbl", false);
			Assert.True(data.Fill(sql));
			return data;
		}

		/// <summary>
		/// Reads the file directly, bypassing both AwDbExData instances and anything they have
		/// cached.
		/// </summary>
		private object source(string col, object[] key)
		{
			return new AwDbData(this._fileName).ExecuteScalar("SELECT " + col + " FROM psntbl WHERE psn_id1 = '" + key[0] + "' AND psn_id2 = '" + key[1] + "'", true);
		}

		[Fact]
		public void UpdateRow_SucceededWritesThenUnchangedWhenNothingChanged()
		{
			AwDbExData data = this.bind();
			// The table takes the name passed to the constructor, not one from the query.
			Assert.Equal("psntbl", data.View.Table.TableName);
			Assert.Equal(typeof(DateTime), data.View.Table.Columns["psn_timestamp"].DataType);
			data.View.Sort = "psn_id2 DESC";
			// Row indexes follow the view's sort. With psn_id2 DESC, index 0 is Bob (00002) and
			// Ann moves to index 1.
			Assert.Equal(key2, data.GetPrimaryKeyColsValue(0));
			Assert.Equal(1, data.GetRowIndex(key1));

			DataRow row = data.GetDataRow(key1);
			row["psn_name1"] = "Anna";
			Assert.Equal(AwUpdateRowResult.Succeeded, data.UpdateRow(key1));
			Assert.Equal("Anna", this.source("psn_name1", key1));
			// the navigator's stamp right after Succeeded, saved against the values just written
			DateTime stamp = new DateTime(2024, 5, 6, 7, 8, 9);
			row["psn_timestamp"] = stamp;
			// This second write succeeds because the values just written became the row's
			// comparison base.
			Assert.Equal(AwUpdateRowResult.Succeeded, data.UpdateRow(key1));
			Assert.Equal(stamp, this.source("psn_timestamp", key1));

			// a bound control's EndCurrentEdit assigns equal values: nothing to write
			row["psn_name1"] = "Anna";
			Assert.Equal(DataRowState.Modified, row.RowState);
			// The value assigned equals the original, so UpdateRow reports Unchanged and resets
			// the row state without writing.
			Assert.Equal(AwUpdateRowResult.Unchanged, data.UpdateRow(key1));
			Assert.Equal(DataRowState.Unchanged, row.RowState);
			Assert.Equal(AwUpdateRowResult.Unchanged, data.UpdateRow(key2));
			// A key that is not in the table gives Failed.
			Assert.Equal(AwUpdateRowResult.Failed, data.UpdateRow(new object[] { "01", "99999" }));
		}

		[Fact]
		public void UpdateRow_ConflictsWithTheOtherUser_RefreshRowLoadsTheLatest()
		{
			AwDbExData data = this.bind(), other = this.bind();
			other.GetDataRow(key1)["psn_name1"] = "Other";
			Assert.Equal(AwUpdateRowResult.Succeeded, other.UpdateRow(key1));
			Assert.True(other.DeleteRow(key2, true) == AwDeleteRowResult.Succeeded);

			data.GetDataRow(key1)["psn_name1"] = "Mine";
			// The source no longer matches the values data loaded, so the write is refused and the
			// local edit "Mine" is kept.
			Assert.Equal(AwUpdateRowResult.ConflictSrcModified, data.UpdateRow(key1));
			Assert.Equal("Mine", data.GetDataRow(key1)["psn_name1"]);
			Assert.Equal("Other", this.source("psn_name1", key1));
			// RefreshRow replaces the local edit with the source values and leaves the row
			// Unchanged.
			Assert.Equal(AwRefreshRowResult.Succeeded, data.RefreshRow(key1));
			Assert.Equal("Other", data.GetDataRow(key1)["psn_name1"]);
			Assert.Equal(DataRowState.Unchanged, data.GetDataRow(key1).RowState);

			data.GetDataRow(key2)["psn_name1"] = "Mine";
			Assert.Equal(AwUpdateRowResult.ConflictSrcDeleted, data.UpdateRow(key2));
			// Deleting a row that the source no longer has still succeeds, and it removes the row
			// locally too.
			Assert.Equal(AwDeleteRowResult.Succeeded, data.DeleteRow(key2, true));
			Assert.Null(data.GetDataRow(key2));
			Assert.Equal(AwRefreshRowResult.Failed, data.RefreshRow(key2));
		}

		[Fact]
		public void DeleteRow_AndRefreshRow_FollowTheSourceRow()
		{
			AwDbExData data = this.bind(), other = this.bind();
			other.GetDataRow(key1)["psn_name1"] = "Other";
			Assert.Equal(AwUpdateRowResult.Succeeded, other.UpdateRow(key1));
			Assert.Equal(AwDeleteRowResult.ConflictSrcModified, data.DeleteRow(key1, true));
			Assert.Equal("Other", this.source("psn_name1", key1));
			// This is the overload that takes a row index instead of a key.
			Assert.Equal(AwRefreshRowResult.Succeeded, data.RefreshRow(data.GetRowIndex(key1)));
			Assert.Equal(AwDeleteRowResult.Succeeded, data.DeleteRow(key1, true));
			Assert.Null(this.source("psn_name1", key1));
			Assert.Equal(-1, data.GetRowIndex(key1));
			// Once the row is gone from both sides, a second delete fails.
			Assert.Equal(AwDeleteRowResult.Failed, data.DeleteRow(key1, true));

			Assert.Equal(AwDeleteRowResult.Succeeded, other.DeleteRow(key2, true));
			Assert.Equal(AwRefreshRowResult.SrcDeleted, data.RefreshRow(key2));
			// SrcDeleted also drops Bob locally. Ann was deleted earlier, so the view is empty.
			Assert.Empty(data.View);
		}

		[Fact]
		public void AddNewRow_AppendsAndWritesThrough_ClearRefillKeepTheView()
		{
			AwDbExData data = this.bind();
			DataView view = data.View;
			// The caller adds an expression column of its own. Later asserts show it still works
			// after Clear and Refill.
			view.Table.Columns.Add("x_psn_id", typeof(string), "psn_id1 + '-' + psn_id2");
			view.Table.Columns["psn_name2"].DefaultValue = "";
			view.Sort = "psn_id2 DESC";
			view.RowFilter = "psn_id1 = '01'";

			// The true argument writes the new row straight through to the file. The DefaultValue
			// set above is why psn_name2 is stored as "".
			Assert.True(data.AddNewRow(new string[] { "psn_id1", "psn_id2", "psn_editor_id" }, new object[] { "01", "00003", "01" }, true));
			Assert.Same(view.Table.Rows[2], data.GetDataRow(new object[] { "01", "00003" }));
			Assert.Equal("", this.source("psn_name2", new object[] { "01", "00003" }));
			// A duplicate key gives false and adds no row, so the count stays 3.
			Assert.False(data.AddNewRow(new string[] { "psn_id1", "psn_id2" }, new object[] { "01", "00003" }, true));
			Assert.Equal(3, view.Table.Rows.Count);

			data.Clear();
			Assert.True(data.Refill());
			Assert.Same(view, data.View);
			Assert.Equal("psn_id2 DESC", view.Sort);
			Assert.Equal("01-00003", view[0]["x_psn_id"]);
			// Sorted DESC, the order is 00003, 00002, then Ann's 00001 at index 2, whose item is
			// Blue.
			Assert.Equal("Blue", view[2]["x_psn_itm1"]);
		}

		[Fact]
		public void Update_WritesTheEditorGrid()
		{
			AwDbExData data = new AwDbExData(this._fileName, "itmtbl");
			data.EditColsName = new AwDao().GetUnSystemFields(this._fileName, "itmtbl", false);
			// itm_id2 > '0' skips the group's '0' row, which leaves editors 01 and 02.
			Assert.True(data.Fill("SELECT * FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 > '0' ORDER BY itm_id2"));
			Assert.Equal(2, data.View.Count);
			data.View[1]["itm_name1"] = "Carol";
			Assert.True(data.Update());
			Assert.Equal("Carol", new AwDbData(this._fileName).ExecuteScalar("SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = '02'", true));
			// After Update the table has no pending changes left.
			Assert.Null(data.View.Table.GetChanges());
		}
	}
}
