/*
 * DataFolder gives each test its own temp folder and builds data files in it with the schema and
 * seed rows that the program's data files have. AwDbDataTests uses those files to check AwDbData's
 * reads and writes. A call with false runs on a connection that was opened with Open and must
 * later be closed with Close. A call with true stands alone, and Close_ReleasesTheFile shows that
 * it leaves the file closed afterwards. The tests also check the result on bad input: false or
 * null is returned rather than an exception.
 */
using System;
using System.Data;
using System.IO;
using Telsano.Data;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// A folder of data files for one test, made the way FormMain's createNewDataFile makes them.
	/// </summary>
	public sealed class DataFolder : IDisposable
	{
		/// <summary>
		/// Inside this class the field named Path hides System.IO.Path, so the type must be written
		/// out in full. The GUID keeps folders of tests running in parallel apart.
		/// </summary>
		public readonly string Path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Telsano.Tests." + Guid.NewGuid().ToString("N"));

		public DataFolder()
		{
			Directory.CreateDirectory(this.Path);
		}

		public string File(string name)
		{
			return System.IO.Path.Combine(this.Path, name);
		}

		/// <summary>
		/// AwDao.CreateDatabase and FormMain's SQL (its tables, the stmtbl row, editors 0-03, item groups).
		/// </summary>
		public string CreateDataFile(string name)
		{
			string fileName = this.File(name);
			// CreateDatabase makes an empty file. One Open then serves every statement below, each
			// run with false, until Close.
			AwDbData db = new AwDbData(fileName);
			Assert.True(new AwDao().CreateDatabase(fileName));
			Assert.True(db.Open());
			// In itmtbl, group 101 holds the editors, with a '0' row ahead of 01 and 02. Group 200
			// holds one row. Group 201 has a '0' row and one item, Blue, whose editor is '02'. The
			// forms' queries use itm_id2 > '0' to skip the '0' rows.
			foreach (string sql in new string[] {
				"Create Table stmtbl (stm_name Text(100), stm_dataver Text(100), stm_password1 Text(100), stm_password2 Text(100), stm_timestamp DateTime )",
				"Create Table itmtbl (itm_id1 Text(5), itm_id2 Text(5), itm_name1 Text(100), itm_name2 Text(100), itm_sort Text(100), itm_editor_id Text(5), itm_timestamp DateTime, PRIMARY KEY (itm_id1, itm_id2))",
				"Create Table psntbl (psn_id1 Text(5), psn_id2 Text(5), psn_name1 Text(50), psn_name2 Text(50), psn_zip Text(10), psn_address1 Text(100), psn_address2 Text(100), psn_phone1 Text(20), psn_phone2 Text(20), psn_phone3 Text(20), psn_mail1 Text(100), psn_mail2 Text(100), psn_website Text(100), psn_itm1_id Text(5), psn_itm2_id Text(5), psn_itm3_id Text(5), psn_other LongText, psn_editor_id Text(5), psn_timestamp DateTime, PRIMARY KEY (psn_id1, psn_id2))",
				"Insert Into stmtbl Values ('DataManager','1.0', '', '', #2005/03/14 13:45:10#)",
				"Insert Into itmtbl Values ('101', '0', '', '', '', '', #2005/03/14 13:45:10#)",
				"Insert Into itmtbl Values ('101', '01', 'Editor01', '', '', '', #2005/03/14 13:45:10#)",
				"Insert Into itmtbl Values ('101', '02', 'Editor02', '', '', '', #2005/03/14 13:45:10#)",
				"Insert Into itmtbl Values ('200', '01', 'Item1', '', '', '', #2005/03/14 13:45:10#)",
				"Insert Into itmtbl Values ('201', '0', '', '', '', '', #2005/03/14 13:45:10#)",
				"Insert Into itmtbl Values ('201', '01', 'Blue', '', 'b', '02', #2005/03/14 13:45:10#)" })
				Assert.True(db.Execute(sql, false), sql);
			// Close must succeed so that later AwDbData instances and the replication calls find
			// the file free.
			Assert.True(db.Close());
			return fileName;
		}

		/// <summary>
		/// Adds a person row (id1 '01', the given id2).
		/// </summary>
		public static void AddPerson(string fileName, string id2, string name, string itm1)
		{
			// psn_id1 is always '01', psn_itm2_id is '0' and the editor is '01'. Columns that are
			// not listed, such as zip, addresses, phones, mails, website and psn_itm3_id, stay
			// null.
			string sql = "Insert Into psntbl (psn_id1, psn_id2, psn_name1, psn_name2, psn_itm1_id, psn_itm2_id, psn_other, psn_editor_id, psn_timestamp) "
				+ "Values ('01', '" + id2 + "', '" + name + "', '', '" + itm1 + "', '0', '', '01', #2005/03/14 13:45:10#)";
			Assert.True(new AwDbData(fileName).Execute(sql, true), sql);
		}

		public void Dispose()
		{
			// The whole folder goes, with every data file a test made in it.
			Directory.Delete(this.Path, true);
		}
	}

	public class AwDbDataTests : IDisposable
	{
		private readonly DataFolder _folder = new DataFolder();

		public void Dispose()
		{
			this._folder.Dispose();
		}

		[Fact]
		public void CreateFileSql_RunsAndReadsBack()
		{
			string fileName = this._folder.CreateDataFile("a.mdb");
			DataTable dt = new DataTable();
			Assert.True(new AwDbData(fileName).Fill(dt, "SELECT * FROM stmtbl", true));
			Assert.Equal("DataManager", dt.Rows[0]["stm_name"]);
			// An empty Text value reads back as "" rather than DBNull.
			Assert.Equal("", dt.Rows[0]["stm_password1"]);
			Assert.Equal(new DateTime(2005, 3, 14, 13, 45, 10), dt.Rows[0]["stm_timestamp"]);

			// LoadCommonData: Open, scalar, Fill into named tables of a DataSet, Close
			AwDbData db = new AwDbData(fileName);
			DataSet ds = new DataSet();
			Assert.True(db.Open());
			// This runs on the connection already opened above, so it passes false.
			Assert.IsType<DateTime>(db.ExecuteScalar("SELECT stm_timestamp FROM stmtbl", false));
			Assert.True(db.Fill(ds, "dtEditor", "SELECT * FROM itmtbl WHERE itm_id1 = '101' ORDER BY itm_id2", false));
			Assert.True(db.Close());
			// ORDER BY itm_id2 puts the '0' row first, ahead of '01' and '02'.
			Assert.Equal(new object[] { "0", "01", "02" }, new object[] { ds.Tables["dtEditor"].Rows[0]["itm_id2"], ds.Tables["dtEditor"].Rows[1]["itm_id2"], ds.Tables["dtEditor"].Rows[2]["itm_id2"] });

			// The forms' SELECTs: correlated subqueries next to *, and the aliased self-join
			DataFolder.AddPerson(fileName, "00001", "Ann", "01");
			// Bob's item '09' has no row in group 201, so his x_psn_itm1 is DBNull. The rows are
			// ordered by psn_id2, so Bob is row 1.
			DataFolder.AddPerson(fileName, "00002", "Bob", "09");
			dt = new DataTable();
			Assert.True(new AwDbData(fileName).Fill(dt, "SELECT *, (SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, "
				+ "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2 FROM psntbl ORDER BY psn_id2", true));
			Assert.Equal("Blue", dt.Rows[0]["x_psn_itm1"]);
			Assert.Equal(DBNull.Value, dt.Rows[1]["x_psn_itm1"]);
			// No group 202 exists at all, yet the column is still typed string and not object.
			Assert.Equal(typeof(string), dt.Columns["x_psn_itm2"].DataType);
			dt = new DataTable();
			// The alias tblX lets the subquery read the outer row's itm_editor_id. For the Blue
			// item that value is '02', which gives "Editor02".
			Assert.True(new AwDbData(fileName).Fill(dt, "SELECT *, (SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = tblX.itm_editor_id) AS x_itm_editor "
				+ "FROM itmtbl AS tblX WHERE itm_id1 = '201' AND itm_id2 > '0'", true));
			Assert.Equal("Editor02", dt.Rows[0]["x_itm_editor"]);
			// MAX over a Text column returns the string "00002".
			Assert.Equal("00002", new AwDbData(fileName).ExecuteScalar("SELECT MAX(psn_id2) FROM psntbl WHERE psn_id1 = '01'", true));
			// Only Ann has psn_itm1_id '01', so the count is 1.
			Assert.Equal(1, Convert.ToInt32(new AwDbData(fileName).ExecuteScalar("SELECT COUNT(*) FROM psntbl WHERE psn_itm1_id = '01'", true)));
		}

		[Fact]
		public void ExecuteScalar_NullForNoRow_DBNullForNull_NullForBadSql()
		{
			string fileName = this._folder.CreateDataFile("a.mdb");
			AwDbData db = new AwDbData(fileName);
			// A query that matches no row gives null.
			Assert.Null(db.ExecuteScalar("SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = '77'", true));
			// An aggregate over no rows gives one row holding DBNull.
			Assert.Equal(DBNull.Value, db.ExecuteScalar("SELECT MAX(psn_id2) FROM psntbl WHERE psn_id1 = '07'", true));
			// SQL that fails to parse gives null instead of throwing.
			Assert.Null(db.ExecuteScalar("SELECT COUNT(*) FROM psntbl WHERE  = '00003'", true));
			Assert.False(db.Execute("UPDATE nosuchtbl SET a = 1", true));
		}

		[Fact]
		public void Fill_FalseForMissingOrNonDatabaseFile()
		{
			string missing = this._folder.File("missing.mdb");
			Assert.False(new AwDbData(missing).Fill(new DataTable(), "SELECT * FROM stmtbl", true));
			// A failed Fill must not create the missing file.
			Assert.False(File.Exists(missing));

			string text = this._folder.File("text.mdb");
			// The text is long enough to fill a header, so the open fails on content and not on
			// length.
			File.WriteAllText(text, "This is not a data file, only some text that is long enough to fill a header.");
			Assert.False(new AwDbData(text).Fill(new DataTable(), "SELECT * FROM stmtbl", true));

			string empty = this._folder.File("empty.mdb");
			Assert.True(new AwDao().CreateDatabase(empty));
			// CreateDatabase alone makes a database with no tables, so selecting from stmtbl
			// fails.
			Assert.False(new AwDbData(empty).Fill(new DataTable(), "SELECT * FROM stmtbl", true));
		}

		[Fact]
		public void Close_ReleasesTheFile()
		{
			string fileName = this._folder.CreateDataFile("a.mdb");
			AwDbData db = new AwDbData(fileName);
			Assert.True(db.Open());
			// The doubled quote in the SQL is stored as one quote: it's.
			Assert.True(db.Execute("UPDATE stmtbl SET stm_password1 = 'it''s'", false));
			Assert.Contains(fileName, openFiles());
			Assert.True(db.Close());
			Assert.DoesNotContain(fileName, openFiles());
			// With true, ExecuteScalar opens the file and releases it again afterwards.
			Assert.Equal("it's", db.ExecuteScalar("SELECT stm_password1 FROM stmtbl", true));
			Assert.DoesNotContain(fileName, openFiles());
		}

		/// <summary>
		/// The files this process holds open.
		/// </summary>
		private static string openFiles()
		{
			// This depends on Linux: each descriptor in /proc/<pid>/fd is listed by ls -l as a
			// link to the full path it has open, so a plain substring check finds the file.
			System.Diagnostics.ProcessStartInfo info = new System.Diagnostics.ProcessStartInfo("ls", "-l /proc/" + System.Diagnostics.Process.GetCurrentProcess().Id + "/fd");
			info.UseShellExecute = false;
			info.RedirectStandardOutput = true;
			using (System.Diagnostics.Process ls = System.Diagnostics.Process.Start(info))
				return ls.StandardOutput.ReadToEnd();
		}
	}
}
