/*
 * Checks AwDao's file operations on data files that DataFolder builds: compacting, listing the
 * editable fields of a table, and replication. Replication covers making a design master, making
 * replicas and synchronizing them. xUnit makes a new instance for each test, so each test gets its
 * own temp folder in _folder, and Dispose deletes that folder. The replication test is one long
 * sequence in which every step relies on the files left by the steps before it.
 */
using System;
using System.Data;
using System.IO;
using Telsano.Data;
using Xunit;

namespace Telsano.Tests
{
	public class AwDaoTests : IDisposable
	{
		private readonly DataFolder _folder = new DataFolder();

		public void Dispose()
		{
			this._folder.Dispose();
		}

		/// <summary>
		/// Passing true lets ExecuteScalar run on a new AwDbData with no Open first, as the other
		/// tests do, so each check reads what is on disk at that moment.
		/// </summary>
		private static object scalar(string fileName, string sql)
		{
			return new AwDbData(fileName).ExecuteScalar(sql, true);
		}

		[Fact]
		public void CompactDatabase_KeepsTheRows()
		{
			string fileName = this._folder.CreateDataFile("a.mdb");
			DataFolder.AddPerson(fileName, "00001", "Ann", "01");
			// itmtbl starts with six rows, three of them in group '101', so three rows must be
			// left after compacting.
			Assert.True(new AwDbData(fileName).Execute("DELETE FROM itmtbl WHERE itm_id1 = '101'", true));
			Assert.True(new AwDao().CompactDatabase(fileName));
			Assert.Equal("Ann", scalar(fileName, "SELECT psn_name1 FROM psntbl"));
			Assert.Equal(3, Convert.ToInt32(scalar(fileName, "SELECT COUNT(*) FROM itmtbl")));
			// After compacting, the folder must still hold only a.mdb, with no leftover copy next
			// to it.
			Assert.Single(Directory.GetFiles(this._folder.Path));
			// A missing file gives false, not an exception.
			Assert.False(new AwDao().CompactDatabase(this._folder.File("missing.mdb")));
		}

		[Fact]
		public void GetUnSystemFields_FieldOrder_ThrowsForMissingTable()
		{
			string fileName = this._folder.CreateDataFile("a.mdb");
			AwDao dao = new AwDao();
			// The fields come back in the column order used by DataFolder's Create Table
			// statement.
			Assert.Equal(new string[] { "itm_id1", "itm_id2", "itm_name1", "itm_name2", "itm_sort", "itm_editor_id", "itm_timestamp" },
				dao.GetUnSystemFields(fileName, "itmtbl", false));
			Assert.ThrowsAny<Exception>(() => dao.GetUnSystemFields(fileName, "nosuchtbl", false));
			// A missing table and a missing file both throw instead of returning an empty list.
			Assert.ThrowsAny<Exception>(() => dao.GetUnSystemFields(this._folder.File("missing.mdb"), "itmtbl", false));
		}

		/// <summary>
		/// FormMain's Create New Data File with replication, then Synchronize both ways.
		/// </summary>
		[Fact]
		public void DesignMasterAndReplica_ExchangeChangesInsertsAndDeletesBothWays()
		{
			AwDao dao = new AwDao();
			// The file is built as a.mdb, made a design master, then moved to the "temp" name. A
			// replica of it is then made back at the first path.
			string replica = this._folder.CreateDataFile("a.mdb"), master = this._folder.Path + "\\temp";
			DataFolder.AddPerson(replica, "00001", "Ann", "01");
			DataFolder.AddPerson(replica, "00002", "Bob", "0");
			Assert.True(dao.ConvertToAllowZeroLength(replica));
			Assert.True(dao.ConvertToDesignMaster(replica));
			// A second conversion of a file that is already a design master returns false.
			Assert.False(dao.ConvertToDesignMaster(replica));
			File.Move(replica, master);
			Assert.True(dao.MakeReplica(master, replica));

			// the replication fields are in the rows but not among the editable fields
			DataTable dt = new DataTable();
			Assert.True(new AwDbData(replica).Fill(dt, "SELECT * FROM psntbl", true));
			Assert.True(dt.Columns.Contains("s_GUID") && dt.Columns.Contains("s_Lineage") && dt.Columns.Contains("s_Generation"));
			string[] fields = dao.GetUnSystemFields(replica, "psntbl", false);
			// 19 is the number of columns in DataFolder's psntbl, so the three s_ replication
			// columns are left out.
			Assert.Equal(19, fields.Length);
			Assert.DoesNotContain("s_GUID", fields);

			// master: change Ann, add Cid; replica: delete Bob (through the navigator's class)
			Assert.True(new AwDbData(master).Execute("UPDATE psntbl SET psn_name1 = 'Anna' WHERE psn_id2 = '00001'", true));
			DataFolder.AddPerson(master, "00003", "Cid", "0");
			AwDbExData data = new AwDbExData(replica, "psntbl");
			data.EditColsName = fields;
			Assert.True(data.Fill("SELECT * FROM psntbl"));
			Assert.Equal(AwDeleteRowResult.Succeeded, data.DeleteRow(new object[] { "01", "00002" }, true));
			Assert.True(dao.Synchronize(master, replica));
			foreach (string f in new string[] { master, replica })
			{
				Assert.Equal("Anna", scalar(f, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00001'"));
				Assert.Equal("Cid", scalar(f, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00003'"));
				Assert.Null(scalar(f, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00002'"));
			}

			// replica: change Cid, add Dan; master: delete Ann; synchronized from the replica's side
			data.Clear();
			Assert.True(data.Refill());
			data.GetDataRow(new object[] { "01", "00003" })["psn_name1"] = "Cyd";
			Assert.Equal(AwUpdateRowResult.Succeeded, data.UpdateRow(new object[] { "01", "00003" }));
			DataFolder.AddPerson(replica, "00004", "Dan", "0");
			Assert.True(new AwDbData(master).Execute("DELETE FROM psntbl WHERE psn_id2 = '00001'", true));
			// The arguments are swapped here, so this sync is run from the replica's side.
			Assert.True(dao.Synchronize(replica, master));
			foreach (string f in new string[] { master, replica })
			{
				Assert.Equal("Cyd", scalar(f, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00003'"));
				Assert.Equal("Dan", scalar(f, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00004'"));
				Assert.Null(scalar(f, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00001'"));
				// Anna and Bob are gone, which leaves Cyd and Dan: a count of 2 on both sides.
				Assert.Equal(2, Convert.ToInt32(scalar(f, "SELECT COUNT(*) FROM psntbl")));
			}
			// A sync with nothing new to exchange still returns true.
			Assert.True(dao.Synchronize(master, replica));

			// Create Data File For Replication: the source is already replicable, the target is replaced
			string second = this._folder.File("b.mdb");
			// The target starts as a plain text file, which MakeReplica replaces with a real
			// replica.
			File.WriteAllText(second, "old");
			dao.ConvertToDesignMaster(replica);
			Assert.True(dao.MakeReplica(replica, second));
			Assert.Equal("Dan", scalar(second, "SELECT psn_name1 FROM psntbl WHERE psn_id2 = '00004'"));
			// c.mdb is a new file outside the replica set, so synchronizing with it fails.
			Assert.False(dao.Synchronize(master, this._folder.CreateDataFile("c.mdb")));
		}
	}
}
