// Stand-in for DAO 3.6 (the DAO interop assembly over the Jet engine): the objects and members Telsano's
// AwDao calls, working on the SQLite files of the Jet stand-in (JetProvider.cs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using Jet;
using Mono.Data.Sqlite;

namespace DAO
{
	// Field properties such as AllowZeroLength are kept in the file's MSysProperties table (stored,
	// not enforced). Replication is in JetReplication.cs.

	public enum DataTypeEnum
	{
		dbLong = 4,
		dbDate = 8,
		dbText = 10,
		dbMemo = 12
	}

	public enum FieldAttributeEnum
	{
		dbSystemField = 8192
	}

	public enum DatabaseTypeEnum
	{
		dbVersion40 = 64
	}

	public enum SynchronizeTypeEnum
	{
		dbRepImpExpChanges = 4
	}

	public static class LanguageConstants
	{
		public const string dbLangGeneral = ";LANGID=0x0409;CP=1252;COUNTRY=0";
	}

	/// <summary>
	/// The engine: creates, opens and compacts data files.
	/// </summary>
	public class DBEngine
	{
		/// <summary>
		/// Creates a new data file; fails when the file exists.
		/// </summary>
		public Database CreateDatabase(string name, string locale, object option)
		{
			if (File.Exists(name))
				throw new IOException("Database already exists: " + name);
			SqliteConnection connection = JetEngine.Open(name, false);
			JetEngine.Execute(connection,
				"CREATE TABLE MSysProperties (ObjectName Text(255), Name Text(64), Value Text(255), PRIMARY KEY (ObjectName, Name))");
			return new Database(connection);
		}

		/// <summary>
		/// Opens a data file; options = true opens it exclusively (SQLite's exclusive lock until Close).
		/// </summary>
		public Database OpenDatabase(string name, object options = null)
		{
			SqliteConnection connection = JetEngine.Open(name, true);
			if (true.Equals(options))
			{
				JetEngine.Execute(connection, "PRAGMA locking_mode = EXCLUSIVE");
				JetEngine.Execute(connection, "BEGIN EXCLUSIVE; COMMIT");
			}
			return new Database(connection);
		}

		/// <summary>
		/// Writes a compacted copy of srcName to dstName, which must not exist.
		/// </summary>
		public void CompactDatabase(string srcName, string dstName)
		{
			if (File.Exists(dstName))
				throw new IOException("Database already exists: " + dstName);
			using (SqliteConnection connection = JetEngine.Open(srcName, true))
				JetEngine.Execute(connection, "VACUUM INTO ?", JetEngine.FileName(dstName));
		}
	}

	/// <summary>
	/// An open data file.
	/// </summary>
	public class Database
	{
		internal readonly SqliteConnection Connection;

		internal Database(SqliteConnection connection)
		{
			this.Connection = connection;
		}

		public TableDefs TableDefs { get { return new TableDefs(this); } }
		public Properties Properties { get { return new Properties(this); } }

		public Property CreateProperty(object name, object type, object value)
		{
			return new Property((string)name, value);
		}

		/// <summary>
		/// Makes a new replica of this member's replica set at pathName.
		/// </summary>
		public void MakeReplica(string pathName, string description)
		{
			JetReplication.MakeReplica(this.Connection, JetEngine.FileName(pathName), description);
		}

		/// <summary>
		/// Exchanges the changes with another member of the replica set, both ways.
		/// </summary>
		public void Synchronize(string dbPathName, object exchangeType)
		{
			if (!SynchronizeTypeEnum.dbRepImpExpChanges.Equals(exchangeType))
				throw new NotSupportedException("Only dbRepImpExpChanges is supported.");
			using (SqliteConnection partner = JetEngine.Open(dbPathName, true))
				JetReplication.Synchronize(this.Connection, partner);
		}

		public void Close()
		{
			this.Connection.Dispose();
		}
	}

	public class TableDefs : IEnumerable
	{
		private readonly List<TableDef> _items = new List<TableDef>();

		internal TableDefs(Database db)
		{
			foreach (string name in JetEngine.TableNames(db.Connection, true))
				this._items.Add(new TableDef(db, name));
		}

		/// <summary>
		/// The table of that name; a missing table is an error.
		/// </summary>
		public TableDef this[string name]
		{
			get
			{
				TableDef item = this._items.Find(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));
				if (item == null)
					throw new ArgumentException("Item not found in this collection: " + name);
				return item;
			}
		}

		public IEnumerator GetEnumerator() { return this._items.GetEnumerator(); }
	}

	public class TableDef
	{
		private readonly Database _db;

		internal TableDef(Database db, string name)
		{
			this._db = db;
			this.Name = name;
		}

		public string Name { get; private set; }

		/// <summary>
		/// The table's fields in order; in a replicated table the replication columns are system fields.
		/// </summary>
		public Fields Fields
		{
			get
			{
				Fields fields = new Fields();
				bool replicated = JetReplication.IsReplicable(this._db.Connection);
				foreach (DataRow row in JetEngine.Select(this._db.Connection, "PRAGMA table_info([" + this.Name + "])").Rows)
				{
					string name = (string)row["name"];
					bool system = replicated && Array.IndexOf(JetReplication.SystemFields, name) >= 0;
					fields.Add(new Field(this._db, this.Name, name, (string)row["type"], system));
				}
				return fields;
			}
		}
	}

	public class Fields : List<Field>
	{
	}

	public class Field
	{
		private readonly Database _db;
		private readonly string _objectName;

		internal Field(Database db, string tableName, string name, string declaredType, bool system)
		{
			this._db = db;
			this._objectName = tableName + "." + name;
			this.Name = name;
			this.Attributes = system ? (int)FieldAttributeEnum.dbSystemField : 0;
			string type = declaredType.ToUpperInvariant();
			this.Type = (short)(type.StartsWith("TEXT") ? DataTypeEnum.dbText
				: type == "LONGTEXT" || type == "MEMO" ? DataTypeEnum.dbMemo
				: type == "DATETIME" ? DataTypeEnum.dbDate : DataTypeEnum.dbLong);
		}

		public string Name { get; private set; }
		public short Type { get; private set; }
		public int Attributes { get; private set; }

		public bool AllowZeroLength
		{
			get
			{
				return "True".Equals(JetEngine.Scalar(this._db.Connection,
					"SELECT Value FROM MSysProperties WHERE ObjectName = ? AND Name = 'AllowZeroLength'", this._objectName));
			}
			set
			{
				JetEngine.Execute(this._db.Connection,
					"INSERT OR REPLACE INTO MSysProperties VALUES (?, 'AllowZeroLength', ?)", this._objectName, value.ToString());
			}
		}
	}

	/// <summary>
	/// The database's properties; appending Replicable = "T" makes the file a design master.
	/// </summary>
	public class Properties
	{
		private readonly Database _db;

		internal Properties(Database db)
		{
			this._db = db;
		}

		public void Append(object property)
		{
			Property p = (Property)property;
			if (p.Name != "Replicable" || !"T".Equals(p.Value))
				throw new NotSupportedException("Only Replicable = \"T\" is supported.");
			JetReplication.MakeDesignMaster(this._db.Connection);
		}
	}

	public class Property
	{
		internal Property(string name, object value)
		{
			this.Name = name;
			this.Value = value;
		}

		public string Name { get; private set; }
		public object Value { get; private set; }
	}
}
