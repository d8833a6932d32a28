// Stand-in for Jet replication (DAO 3.6: Replicable, MakeReplica, Synchronize), done in the SQLite files
// of the Jet stand-in.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using Mono.Data.Sqlite;

namespace Jet
{
	/// <summary>
	/// Stand-in for Jet replication (DAO 3.6: Replicable, MakeReplica, Synchronize) on the files of the
	/// Jet stand-in. A design master's user tables get the system fields s_GUID (the row's identity in
	/// the replica set), s_Lineage ("version|replica id" of the row's last change) and s_Generation (the
	/// member's generation in which the row last changed). Triggers stamp every insert and update and keep
	/// a tombstone of every deleted row, whichever connection makes the change. MSysRepInfo holds the
	/// member's ids and current generation, MSysExchangeLog the generation up to which the changes were
	/// exchanged with each partner. A conflict goes to the row with more changes (then the lower replica
	/// id); a deletion wins over an update.
	/// </summary>
	internal static class JetReplication
	{
		internal static readonly string[] SystemFields = { "s_GUID", "s_Lineage", "s_Generation" };

		private const string newGuid = "'{' || hex(randomblob(4)) || '-' || hex(randomblob(2)) || '-' || "
			+ "hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(6)) || '}'";
		private const string generation = "(SELECT Generation FROM MSysRepInfo)";
		private const string replicaId = "(SELECT ReplicaId FROM MSysRepInfo)";

		internal static bool IsReplicable(SqliteConnection connection)
		{
			return Convert.ToInt32(JetEngine.Scalar(connection,
				"SELECT COUNT(*) FROM sqlite_master WHERE name = 'MSysRepInfo'")) > 0;
		}

		/// <summary>
		/// Makes the file a design master: a new replica set with this file as its only member.
		/// </summary>
		internal static void MakeDesignMaster(SqliteConnection connection)
		{
			if (IsReplicable(connection))
				throw new InvalidOperationException("The database is already replicable.");
			using (SqliteTransaction transaction = connection.BeginTransaction())
			{
				JetEngine.Execute(connection, "CREATE TABLE MSysRepInfo (ReplicaId Text(38), ReplicaSetId Text(38), "
					+ "DesignMaster Int, Generation Int, Description Text(255))");
				JetEngine.Execute(connection, "INSERT INTO MSysRepInfo VALUES (" + newGuid + ", " + newGuid + ", 1, 1, '')");
				JetEngine.Execute(connection, "CREATE TABLE MSysExchangeLog (PartnerId Text(38) PRIMARY KEY, Generation Int)");
				JetEngine.Execute(connection, "CREATE TABLE MSysTombstone (TableName Text(64), s_GUID Text(38) PRIMARY KEY, s_Generation Int)");
				foreach (string t in JetEngine.TableNames(connection, false))
				{
					JetEngine.Execute(connection, "ALTER TABLE [" + t + "] ADD COLUMN s_GUID Text(38)");
					JetEngine.Execute(connection, "ALTER TABLE [" + t + "] ADD COLUMN s_Lineage Text(64)");
					JetEngine.Execute(connection, "ALTER TABLE [" + t + "] ADD COLUMN s_Generation Int");
					JetEngine.Execute(connection, "UPDATE [" + t + "] SET s_GUID = " + newGuid
						+ ", s_Lineage = '1|' || " + replicaId + ", s_Generation = " + generation);
					JetEngine.Execute(connection, "CREATE UNIQUE INDEX [" + t + "_s_GUID] ON [" + t + "] (s_GUID)");
					// Rows the program inserts come without s_GUID; rows Synchronize writes bring theirs.
					JetEngine.Execute(connection, "CREATE TRIGGER [" + t + "_s_Insert] AFTER INSERT ON [" + t
						+ "] WHEN NEW.s_GUID IS NULL BEGIN UPDATE [" + t + "] SET s_GUID = " + newGuid
						+ ", s_Lineage = '1|' || " + replicaId + ", s_Generation = " + generation
						+ " WHERE rowid = NEW.rowid; END");
					// The program's updates leave s_Lineage as it is; Synchronize writes the partner's.
					JetEngine.Execute(connection, "CREATE TRIGGER [" + t + "_s_Update] AFTER UPDATE ON [" + t
						+ "] WHEN NEW.s_Lineage IS OLD.s_Lineage BEGIN UPDATE [" + t + "] SET s_Generation = " + generation
						+ ", s_Lineage = (CAST(substr(OLD.s_Lineage, 1, instr(OLD.s_Lineage, '|') - 1) AS INTEGER) + 1) || '|' || "
						+ replicaId + " WHERE rowid = NEW.rowid; END");
					JetEngine.Execute(connection, "CREATE TRIGGER [" + t + "_s_Delete] AFTER DELETE ON [" + t
						+ "] BEGIN INSERT OR REPLACE INTO MSysTombstone VALUES ('" + t + "', OLD.s_GUID, " + generation + "); END");
				}
				transaction.Commit();
			}
		}

		/// <summary>
		/// Copies the member to pathName as a new member of its replica set.
		/// </summary>
		internal static void MakeReplica(SqliteConnection connection, string pathName, string description)
		{
			if (!IsReplicable(connection))
				throw new InvalidOperationException("The database is not replicable.");
			if (File.Exists(pathName))
				throw new IOException("Database already exists: " + pathName);
			// Changes made from now on belong to the next generation and reach the replica by Synchronize.
			long sent = Convert.ToInt64(JetEngine.Scalar(connection, "SELECT Generation FROM MSysRepInfo"));
			JetEngine.Execute(connection, "UPDATE MSysRepInfo SET Generation = Generation + 1");
			JetEngine.Execute(connection, "VACUUM INTO ?", pathName);
			using (SqliteConnection replica = JetEngine.Open(pathName, true))
			{
				JetEngine.Execute(replica, "UPDATE MSysRepInfo SET ReplicaId = " + newGuid + ", DesignMaster = 0, Description = ?", description);
				JetEngine.Execute(replica, "DELETE FROM MSysExchangeLog");
				closeExchange(replica, (string)JetEngine.Scalar(connection, "SELECT ReplicaId FROM MSysRepInfo"));
				JetEngine.Execute(connection, "INSERT OR REPLACE INTO MSysExchangeLog VALUES (?, ?)",
					(string)JetEngine.Scalar(replica, "SELECT ReplicaId FROM MSysRepInfo"), sent);
			}
		}

		/// <summary>
		/// Two-way exchange of the rows added, changed and deleted since the two members last met.
		/// </summary>
		internal static void Synchronize(SqliteConnection a, SqliteConnection b)
		{
			if (!IsReplicable(a) || !IsReplicable(b) || !JetEngine.Scalar(a, "SELECT ReplicaSetId FROM MSysRepInfo")
				.Equals(JetEngine.Scalar(b, "SELECT ReplicaSetId FROM MSysRepInfo")))
				throw new InvalidOperationException("The databases are not members of one replica set.");
			using (SqliteTransaction ta = a.BeginTransaction())
			using (SqliteTransaction tb = b.BeginTransaction())
			{
				string idA = (string)JetEngine.Scalar(a, "SELECT ReplicaId FROM MSysRepInfo");
				string idB = (string)JetEngine.Scalar(b, "SELECT ReplicaId FROM MSysRepInfo");
				long sentA = sent(a, idB), sentB = sent(b, idA);
				foreach (string t in JetEngine.TableNames(a, false))
				{
					// Both sides' changes are read before either side is written, so nothing echoes back.
					DataTable rowsA = changedRows(a, t, sentA), rowsB = changedRows(b, t, sentB);
					DataTable deletedA = deletedRows(a, t, sentA), deletedB = deletedRows(b, t, sentB);
					apply(b, t, rowsA, deletedA, sentB);
					apply(a, t, rowsB, deletedB, sentA);
				}
				closeExchange(a, idB);
				closeExchange(b, idA);
				ta.Commit();
				tb.Commit();
			}
		}

		private static long sent(SqliteConnection c, string partnerId)
		{
			object value = JetEngine.Scalar(c, "SELECT Generation FROM MSysExchangeLog WHERE PartnerId = ?", partnerId);
			return (value == null) ? 0 : Convert.ToInt64(value);
		}

		private static DataTable changedRows(SqliteConnection c, string t, long sent)
		{
			return JetEngine.Select(c, "SELECT * FROM [" + t + "] WHERE s_Generation > ?", sent);
		}

		private static DataTable deletedRows(SqliteConnection c, string t, long sent)
		{
			return JetEngine.Select(c, "SELECT s_GUID FROM MSysTombstone WHERE TableName = ? AND s_Generation > ?", t, sent);
		}

		/// <summary>
		/// The exchange with the partner is complete up to the current generation; later changes get the next.
		/// </summary>
		private static void closeExchange(SqliteConnection c, string partnerId)
		{
			JetEngine.Execute(c, "INSERT OR REPLACE INTO MSysExchangeLog SELECT ?, Generation FROM MSysRepInfo", partnerId);
			JetEngine.Execute(c, "UPDATE MSysRepInfo SET Generation = Generation + 1");
		}

		/// <summary>
		/// Writes the partner's changes of table t; sent tells which local rows changed since the last exchange.
		/// </summary>
		private static void apply(SqliteConnection c, string t, DataTable rows, DataTable deleted, long sent)
		{
			object gen = JetEngine.Scalar(c, "SELECT Generation FROM MSysRepInfo");
			List<string> keys = new List<string>();
			foreach (DataRow info in JetEngine.Select(c, "PRAGMA table_info([" + t + "])").Rows)
				if (Convert.ToInt32(info["pk"]) > 0)
					keys.Add((string)info["name"]);
			List<string> cols = new List<string>();
			foreach (DataColumn col in rows.Columns)
				cols.Add(col.ColumnName);
			string insert = "INSERT INTO [" + t + "] ([" + string.Join("], [", cols) + "]) VALUES (" + string.Join(", ", cols.ConvertAll(n => "?")) + ")";
			string update = "UPDATE [" + t + "] SET [" + string.Join("] = ?, [", cols) + "] = ? WHERE s_GUID = ?";

			foreach (DataRow row in rows.Rows)
			{
				string guid = (string)row["s_GUID"], lineage = (string)row["s_Lineage"];
				if (JetEngine.Scalar(c, "SELECT s_GUID FROM MSysTombstone WHERE s_GUID = ?", guid) != null)
					continue;
				object[] values = row.ItemArray;
				values[cols.IndexOf("s_Generation")] = gen;
				DataTable local = JetEngine.Select(c, "SELECT s_Lineage, s_Generation FROM [" + t + "] WHERE s_GUID = ?", guid);
				if (local.Rows.Count == 0 && 0 < keys.Count)
				{
					// The same key added on both sides: the winning row stays.
					local = JetEngine.Select(c, "SELECT s_Lineage, s_Generation, s_GUID FROM [" + t + "] WHERE ["
						+ string.Join("] = ? AND [", keys) + "] = ?", keys.ConvertAll(k => row[k]).ToArray());
					if (local.Rows.Count > 0 && !wins(lineage, (string)local.Rows[0][0]))
						continue;
					if (local.Rows.Count > 0)
						JetEngine.Execute(c, "DELETE FROM [" + t + "] WHERE s_GUID = ?", local.Rows[0][2]);
					local.Clear();
				}
				if (local.Rows.Count == 0)
				{
					JetEngine.Execute(c, insert, values);
					continue;
				}
				string localLineage = (string)local.Rows[0][0];
				if (localLineage == lineage || (Convert.ToInt64(local.Rows[0][1]) > sent && !wins(lineage, localLineage)))
					continue;
				List<object> args = new List<object>(values);
				args.Add(guid);
				JetEngine.Execute(c, update, args.ToArray());
			}
			foreach (DataRow row in deleted.Rows)
			{
				JetEngine.Execute(c, "DELETE FROM [" + t + "] WHERE s_GUID = ?", row[0]);
				JetEngine.Execute(c, "INSERT OR IGNORE INTO MSysTombstone VALUES (?, ?, ?)", t, row[0], gen);
			}
		}

		/// <summary>
		/// Whether the change with lineage x wins over the one with lineage y.
		/// </summary>
		private static bool wins(string x, string y)
		{
			string[] px = x.Split('|'), py = y.Split('|');
			long vx = long.Parse(px[0]), vy = long.Parse(py[0]);
			return vx > vy || (vx == vy && string.CompareOrdinal(px[1], py[1]) < 0);
		}
	}
}
