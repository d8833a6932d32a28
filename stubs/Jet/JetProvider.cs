// Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0): an ADO.NET
// provider over SQLite files, through Debian's Mono.Data.Sqlite and the system's libsqlite3.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Text;
using Mono.Data.Sqlite;

namespace Jet
{
	/// <summary>
	/// The provider's factory, registered in the configuration under the invariant name "Jet.Sqlite".
	/// It takes the Jet connection string (only its Data Source is used) and the Jet SQL the program
	/// sends; SQLite runs it as it is but for the #date# literals, which become 'yyyy-MM-dd HH:mm:ss' text, the form in which
	/// Mono.Data.Sqlite stores DateTime values and reads DateTime columns back.
	/// Parameters are positional (?), as with OleDb.
	/// </summary>
	public sealed class JetProviderFactory : DbProviderFactory
	{
		/// <summary>
		/// The instance DbProviderFactories hands out
		/// </summary>
		public static readonly JetProviderFactory Instance = new JetProviderFactory();

		public override DbConnection CreateConnection() { return new JetConnection(); }
		public override DbCommand CreateCommand() { return new JetCommand(); }
		public override DbDataAdapter CreateDataAdapter() { return new JetDataAdapter(); }
		public override DbParameter CreateParameter() { return new SqliteParameter(); }
	}

	/// <summary>
	/// Connection to one data file (stands in for OleDbConnection). Close really closes the file.
	/// </summary>
	public sealed class JetConnection : DbConnection
	{
		internal readonly SqliteConnection Inner = new SqliteConnection();
		private string _connectionString = "";
		private string _dataSource = "";

		public override string ConnectionString
		{
			get { return this._connectionString; }
			set
			{
				DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
				builder.ConnectionString = value;
				this._connectionString = value;
				this._dataSource = builder.ContainsKey("Data Source") ? (string)builder["Data Source"] : "";
				this.Inner.ConnectionString = JetEngine.ConnectionString(this._dataSource, true);
			}
		}
		public override string Database { get { return ""; } }
		public override string DataSource { get { return this._dataSource; } }
		public override string ServerVersion { get { return this.Inner.ServerVersion; } }
		public override ConnectionState State { get { return this.Inner.State; } }
		public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }
		public override void Open() { this.Inner.Open(); }
		public override void Close() { this.Inner.Close(); }
		protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
		{
			// Serializable (the default) begins an IMMEDIATE transaction: the write lock is taken at once.
			return this.Inner.BeginTransaction(isolationLevel);
		}
		protected override DbCommand CreateDbCommand() { return new JetCommand { Connection = this }; }
		protected override void Dispose(bool disposing)
		{
			if (disposing)
				this.Inner.Dispose();
			base.Dispose(disposing);
		}
	}

	/// <summary>
	/// Command in Jet SQL (stands in for OleDbCommand); translated when it runs.
	/// </summary>
	public sealed class JetCommand : DbCommand
	{
		private readonly SqliteCommand _inner = new SqliteCommand();
		private JetConnection _connection;

		public override string CommandText { get; set; }
		public override int CommandTimeout { get { return this._inner.CommandTimeout; } set { this._inner.CommandTimeout = value; } }
		public override CommandType CommandType { get { return this._inner.CommandType; } set { this._inner.CommandType = value; } }
		public override bool DesignTimeVisible { get; set; }
		public override UpdateRowSource UpdatedRowSource { get { return this._inner.UpdatedRowSource; } set { this._inner.UpdatedRowSource = value; } }
		protected override DbConnection DbConnection
		{
			get { return this._connection; }
			set
			{
				this._connection = (JetConnection)value;
				this._inner.Connection = (this._connection == null) ? null : this._connection.Inner;
			}
		}
		protected override DbParameterCollection DbParameterCollection { get { return this._inner.Parameters; } }
		protected override DbTransaction DbTransaction
		{
			get { return this._inner.Transaction; }
			set { this._inner.Transaction = (SqliteTransaction)value; }
		}
		public override void Cancel() { this._inner.Cancel(); }
		public override void Prepare() { }
		protected override DbParameter CreateDbParameter() { return this._inner.CreateParameter(); }
		public override int ExecuteNonQuery() { return this.translated().ExecuteNonQuery(); }
		public override object ExecuteScalar() { return this.translated().ExecuteScalar(); }
		protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return this.translated().ExecuteReader(behavior); }
		protected override void Dispose(bool disposing)
		{
			if (disposing)
				this._inner.Dispose();
			base.Dispose(disposing);
		}

		private SqliteCommand translated()
		{
			this._inner.CommandText = JetEngine.Translate(this.CommandText);
			return this._inner;
		}
	}

	/// <summary>
	/// Data adapter for JetCommand (stands in for OleDbDataAdapter).
	/// </summary>
	public sealed class JetDataAdapter : DbDataAdapter
	{
	}

	/// <summary>
	/// What the provider and the DAO objects share: opening files, running SQL on them.
	/// </summary>
	internal static class JetEngine
	{
		/// <summary>
		/// SQLite connection string for a data file. Paths may come with Windows backslashes.
		/// </summary>
		internal static string ConnectionString(string fileName, bool failIfMissing)
		{
			SqliteConnectionStringBuilder builder = new SqliteConnectionStringBuilder();
			builder.DataSource = FileName(fileName);
			builder.FailIfMissing = failIfMissing;
			return builder.ToString();
		}

		/// <summary>
		/// The file name for SQLite, which does not map Windows backslashes as MONO_IOMAP does.
		/// </summary>
		internal static string FileName(string fileName)
		{
			return (Path.DirectorySeparatorChar == '/') ? fileName.Replace('\\', '/') : fileName;
		}

		/// <summary>
		/// Opens a data file and checks that it is one.
		/// </summary>
		internal static SqliteConnection Open(string fileName, bool failIfMissing)
		{
			// Jet opens no file that holds no database; SQLite would take an empty one as a new database.
			FileInfo file = new FileInfo(FileName(fileName));
			if (failIfMissing && file.Exists && file.Length == 0)
				throw new IOException("Unrecognized database format: " + fileName);
			SqliteConnection connection = new SqliteConnection(ConnectionString(fileName, failIfMissing));
			try
			{
				connection.Open();
				Scalar(connection, "SELECT COUNT(*) FROM sqlite_master");
				return connection;
			}
			catch
			{
				connection.Dispose();
				throw;
			}
		}

		internal static SqliteCommand Command(SqliteConnection connection, string sql, object[] values)
		{
			SqliteCommand command = connection.CreateCommand();
			command.CommandText = sql;
			foreach (object value in values)
				command.Parameters.Add(new SqliteParameter { Value = value ?? DBNull.Value });
			return command;
		}

		internal static int Execute(SqliteConnection connection, string sql, params object[] values)
		{
			using (SqliteCommand command = Command(connection, sql, values))
				return command.ExecuteNonQuery();
		}

		internal static object Scalar(SqliteConnection connection, string sql, params object[] values)
		{
			using (SqliteCommand command = Command(connection, sql, values))
				return command.ExecuteScalar();
		}

		internal static DataTable Select(SqliteConnection connection, string sql, params object[] values)
		{
			DataTable table = new DataTable();
			using (SqliteCommand command = Command(connection, sql, values))
			using (SqliteDataAdapter adapter = new SqliteDataAdapter(command))
				adapter.Fill(table);
			return table;
		}

		/// <summary>
		/// The tables of the file; the names of Jet's own tables begin with MSys.
		/// </summary>
		internal static List<string> TableNames(SqliteConnection connection, bool withSystemTables)
		{
			List<string> names = new List<string>();
			foreach (DataRow row in Select(connection,
				"SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' ORDER BY rowid").Rows)
				if (withSystemTables || !((string)row[0]).StartsWith("MSys"))
					names.Add((string)row[0]);
			return names;
		}

		/// <summary>
		/// Jet SQL to SQLite: #date# literals outside string literals become ISO text.
		/// For example, #2005/03/14 13:45:10# becomes '2005-03-14 13:45:10'.
		/// </summary>
		internal static string Translate(string sql)
		{
			StringBuilder result = new StringBuilder(sql.Length);
			int i = 0;
			while (i < sql.Length)
			{
				char c = sql[i];
				int end = (c == '\'' || c == '#') ? sql.IndexOf(c, i + 1) : -1;
				// A doubled quote inside a string literal is part of it.
				while (c == '\'' && 0 <= end && end + 1 < sql.Length && sql[end + 1] == '\'')
					end = sql.IndexOf(c, end + 2);
				if (end < 0)
				{
					result.Append(c);
					i++;
					continue;
				}
				if (c == '#')
				{
					DateTime value = DateTime.Parse(sql.Substring(i + 1, end - i - 1), CultureInfo.InvariantCulture);
					result.Append("'" + value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + "'");
				}
				else
					result.Append(sql, i, end - i + 1);
				i = end + 1;
			}
			return result.ToString();
		}
	}
}
