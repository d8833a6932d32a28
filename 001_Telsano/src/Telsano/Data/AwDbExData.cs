/*
 * Loads the result of a SELECT into one DataTable, shown through a DataView that is never
 * replaced, and writes single rows or all changes back to one table of the data file. On the first
 * successful load it takes the primary key from the source table's schema; every later lookup,
 * WHERE clause and positional parameter list is built from that key. Only the key columns and the
 * EditColsName columns are written. UpdateRow and DeleteRow compare the EditColsName values read
 * at load time with the source row's current values before writing, while Update writes without
 * checking. Each operation opens its own connection through AwDbData.CreateConnection, which also
 * refreshes the provider factory that the adapters need.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;

namespace Telsano.Data
{
	/// <summary>
	/// データファイルの1テーブルを編集するクラス
	/// SELECTの結果を1つのDataViewで公開し、行単位で楽観的同時実行制御を行いながら元のテーブルに書き込みます。
	/// 書き込むのは EditColsName の列だけで、元の行は主キー（元のテーブルのスキーマの順）で探します。
	/// 接続は AwDbData と同じく構成ファイルの "Telsano.Data" で行います。
	/// </summary>
	public class AwDbExData
	{
		/// <summary>
		/// データファイル名
		/// </summary>
		private string _srcFileName;
		/// <summary>
		/// 書き込み先のテーブル名
		/// </summary>
		private string _srcTableName;
		/// <summary>
		/// 書き込む列
		/// </summary>
		private string[] _editColsName = new string[0];
		/// <summary>
		/// Refillで再実行するSQL
		/// </summary>
		private string _sql = "";
		/// <summary>
		/// プロバイダのファクトリ
		/// </summary>
		private DbProviderFactory _factory = null;
		/// <summary>
		/// データ（Clear、Refillの後も同じインスタンス）
		/// </summary>
		private DataTable _table;
		/// <summary>
		/// 公開するビュー（同じインスタンスのまま）
		/// </summary>
		private DataView _view;

		/// <summary>
		/// コンストラクタ（ファイルには触れません）
		/// </summary>
		/// <param name="srcFileName">データファイル名</param>
		/// <param name="srcTableName">書き込み先のテーブル名</param>
		public AwDbExData(string srcFileName, string srcTableName)
		{
			this._srcFileName = srcFileName;
			this._srcTableName = srcTableName;
			// Clear and Refill keep this same instance, so the view built on it in the next line
			// stays bound to the data.
			this._table = new DataTable(srcTableName);
			this._view = new DataView(this._table);
		}

		/// <summary>
		/// 書き込む列（設定しなければ何も書き込みません）
		/// </summary>
		public string[] EditColsName
		{
			// With an empty list, isSame treats any two rows as equal and writeCols yields only
			// the key columns.
			set { this._editColsName = (value == null) ? new string[0] : value; }
		}

		/// <summary>
		/// データのビュー
		/// </summary>
		public DataView View
		{
			get { return this._view; }
		}

		/// <summary>
		/// SELECTを実行してデータを読み込みます
		/// </summary>
		/// <param name="sql">SQL</param>
		/// <returns>成功の場合 true</returns>
		public bool Fill(string sql)
		{
			this._sql = sql;
			return this.Refill();
		}

		/// <summary>
		/// 全行を削除します（列、ビューのフィルタとソートは残ります）
		/// </summary>
		public void Clear()
		{
			this._table.Clear();
		}

		/// <summary>
		/// Fillで指定したSQLを再実行して読み込みます
		/// </summary>
		/// <returns>成功の場合 true</returns>
		public bool Refill()
		{
			DbConnection conn = null;
			try
			{
				// open must come first: it sets _factory, which CreateDataAdapter below depends
				// on.
				conn = this.open();
				using (DbCommand cmd = this.createCommand(conn, null, this._sql))
				{
					DbDataAdapter adapter = this._factory.CreateDataAdapter();
					adapter.SelectCommand = cmd;
					adapter.Fill(this._table);
				}
				// The key is set once and only after the fill, because it is matched by name
				// against the columns the fill created; source key columns that the SELECT left
				// out are not used.
				if (this._table.PrimaryKey.Length == 0)
					this.setPrimaryKey(conn);
				return true;
			}
			catch
			{
				return false;
			}
			finally
			{
				if (conn != null)
					conn.Dispose();
			}
		}

		/// <summary>
		/// 変更された行（追加・変更・削除）をすべて書き込みます（競合は調べません）
		/// </summary>
		/// <returns>成功の場合 true</returns>
		public bool Update()
		{
			DbConnection conn = null;
			DbTransaction tran = null;
			try
			{
				// Ends pending edits so that each row's RowState reflects them before it is sorted
				// into insert, update or delete.
				foreach (DataRow row in this._table.Rows)
					if (row.HasVersion(DataRowVersion.Proposed))
						row.EndEdit();
				conn = this.open();
				tran = conn.BeginTransaction();
				// Modified rows whose EditColsName values did not change are not written, but
				// AcceptChanges below still accepts their edits.
				foreach (DataRow row in this._table.Rows)
				{
					if (row.RowState == DataRowState.Added)
						this.insertSrcRow(conn, tran, row);
					else if (row.RowState == DataRowState.Modified && !this.isSame(row, DataRowVersion.Original, row, DataRowVersion.Current))
						this.updateSrcRow(conn, tran, row);
					else if (row.RowState == DataRowState.Deleted)
						this.execute(conn, tran, "DELETE FROM " + this._srcTableName + this.keyCondition(), this.originalKey(row));
				}
				// Changes are accepted locally only after the commit, so a failure leaves every
				// row pending for another try.
				tran.Commit();
				this._table.AcceptChanges();
				return true;
			}
			catch
			{
				return false;
			}
			finally
			{
				this.close(conn, tran);
			}
		}

		/// <summary>
		/// ビューの行の主キーの値を返します
		/// </summary>
		/// <param name="rowIndex">ビューの行インデックス</param>
		/// <returns>主キーの値（キーの順）</returns>
		public object[] GetPrimaryKeyColsValue(int rowIndex)
		{
			DataColumn[] keys = this._table.PrimaryKey;
			object[] values = new object[keys.Length];
			// There is no range check on rowIndex here; the view's indexer throws when it is out
			// of range.
			for (int i = 0; i < keys.Length; i++)
				values[i] = this._view[rowIndex][keys[i].ColumnName];
			return values;
		}

		/// <summary>
		/// 主キーの行のビューでのインデックスを返します
		/// </summary>
		/// <param name="primaryKeyColsValue">主キーの値</param>
		/// <returns>インデックス。ない場合とフィルタで除かれている場合は -1</returns>
		public int GetRowIndex(object[] primaryKeyColsValue)
		{
			DataRow row = this.GetDataRow(primaryKeyColsValue);
			// Scans the view in order, so the cost grows with the number of visible rows; a row
			// hidden by the filter never matches.
			for (int i = 0; row != null && i < this._view.Count; i++)
				if (this._view[i].Row == row)
					return i;
			return -1;
		}

		/// <summary>
		/// 主キーの行を返します（フィルタに関係なく）
		/// </summary>
		/// <param name="primaryKeyColsValue">主キーの値</param>
		/// <returns>行。ない場合は null</returns>
		public DataRow GetDataRow(object[] primaryKeyColsValue)
		{
			try
			{
				// Find throws when the table has no key or the number of values does not match the
				// key; both cases become null.
				return this._table.Rows.Find(primaryKeyColsValue);
			}
			catch
			{
				return null;
			}
		}

		/// <summary>
		/// 行を末尾に追加します
		/// </summary>
		/// <param name="colsName">値を設定する列（null可）</param>
		/// <param name="colsValue">値（null可）</param>
		/// <param name="flag">true の場合、元のテーブルにすぐ書き込みます</param>
		/// <returns>成功の場合 true（キーの重複などは false）</returns>
		public bool AddNewRow(string[] colsName, object[] colsValue, bool flag)
		{
			DataRow row = null;
			try
			{
				row = this._table.NewRow();
				// colsValue must be at least as long as colsName.
				for (int i = 0; colsName != null && i < colsName.Length; i++)
					row[colsName[i]] = colsValue[i];
				// A duplicate key throws here, leaving the row Detached, so the catch below skips
				// Remove.
				this._table.Rows.Add(row);
				// An added row has no original version, so its current key is used to find it
				// again.
				if (flag && this.UpdateRow(this.currentKey(row)) != AwUpdateRowResult.Succeeded)
				{
					// The row is removed so the table does not keep a row that the source
					// rejected.
					this._table.Rows.Remove(row);
					return false;
				}
				return true;
			}
			catch
			{
				if (row != null && row.RowState != DataRowState.Detached)
					this._table.Rows.Remove(row);
				return false;
			}
		}

		/// <summary>
		/// 主キーの行を元のテーブルに書き込みます
		/// 追加行は元のテーブルにない場合に挿入し、変更行は元の行が読み込んだ時のままの場合に更新します。
		/// EditColsName の列が変わっていない行は書き込まずに Unchanged を返します。
		/// </summary>
		/// <param name="primaryKeyColsValue">主キーの値</param>
		/// <returns>結果</returns>
		public AwUpdateRowResult UpdateRow(object[] primaryKeyColsValue)
		{
			DbConnection conn = null;
			DbTransaction tran = null;
			try
			{
				DataRow row = this.GetDataRow(primaryKeyColsValue);
				if (row == null)
					return AwUpdateRowResult.Failed;
				// Edits confined to columns outside EditColsName are accepted here without being
				// written, and the result is Unchanged.
				if (row.RowState == DataRowState.Unchanged ||
					(row.RowState == DataRowState.Modified && this.isSame(row, DataRowVersion.Original, row, DataRowVersion.Current)))
				{
					row.AcceptChanges();
					return AwUpdateRowResult.Unchanged;
				}
				if (row.RowState != DataRowState.Added && row.RowState != DataRowState.Modified)
					return AwUpdateRowResult.Failed;

				conn = this.open();
				tran = conn.BeginTransaction();
				// For an Added row this is its current key; for a Modified row it is the key as
				// loaded, so a changed key still finds the source row.
				DataTable src = this.selectSrcRow(conn, tran, this.originalKey(row));
				if (row.RowState == DataRowState.Added)
				{
					// An existing source row with the same key fails the insert rather than being
					// overwritten.
					if (src.Rows.Count != 0)
						return AwUpdateRowResult.Failed;
					this.insertSrcRow(conn, tran, row);
				}
				else
				{
					if (src.Rows.Count == 0)
						return AwUpdateRowResult.ConflictSrcDeleted;
					if (src.Rows.Count != 1)
						return AwUpdateRowResult.Failed;
					// Example: EditColsName is {"Name"}, Name was loaded as "A" and edited to "B",
					// while the source now holds "C"; "A" differs from "C", so nothing is written
					// and the uncommitted transaction is discarded by close.
					if (!this.isSame(row, DataRowVersion.Original, src.Rows[0], DataRowVersion.Current))
						return AwUpdateRowResult.ConflictSrcModified;
					this.updateSrcRow(conn, tran, row);
				}
				tran.Commit();
				row.AcceptChanges();
				return AwUpdateRowResult.Succeeded;
			}
			catch
			{
				return AwUpdateRowResult.Failed;
			}
			finally
			{
				this.close(conn, tran);
			}
		}

		/// <summary>
		/// 主キーの行を削除します
		/// 元の行が読み込んだ時のままの場合は元のテーブルからも削除します。元の行がない場合も成功です。
		/// </summary>
		/// <param name="primaryKeyColsValue">主キーの値</param>
		/// <param name="flag">true の場合、元のテーブルからすぐ削除します（false は Update で削除）</param>
		/// <returns>結果</returns>
		public AwDeleteRowResult DeleteRow(object[] primaryKeyColsValue, bool flag)
		{
			DbConnection conn = null;
			DbTransaction tran = null;
			try
			{
				DataRow row = this.GetDataRow(primaryKeyColsValue);
				if (row == null)
					return AwDeleteRowResult.Failed;
				if (!flag)
				{
					row.Delete();
					return AwDeleteRowResult.Succeeded;
				}
				conn = this.open();
				tran = conn.BeginTransaction();
				DataTable src = this.selectSrcRow(conn, tran, this.originalKey(row));
				if (src.Rows.Count > 1)
					return AwDeleteRowResult.Failed;
				// When the source row is already gone, nothing is deleted there and the local row
				// is still removed as a success.
				if (src.Rows.Count == 1)
				{
					// Added rows have no original version, so their current values are compared
					// instead.
					DataRowVersion version = row.HasVersion(DataRowVersion.Original) ? DataRowVersion.Original : DataRowVersion.Current;
					if (!this.isSame(row, version, src.Rows[0], DataRowVersion.Current))
						return AwDeleteRowResult.ConflictSrcModified;
					this.execute(conn, tran, "DELETE FROM " + this._srcTableName + this.keyCondition(), this.originalKey(row));
				}
				tran.Commit();
				// Remove rather than Delete, so a later Update does not issue a second DELETE.
				this._table.Rows.Remove(row);
				return AwDeleteRowResult.Succeeded;
			}
			catch
			{
				return AwDeleteRowResult.Failed;
			}
			finally
			{
				this.close(conn, tran);
			}
		}

		/// <summary>
		/// 主キーの行の変更を取り消し、元のテーブルの最新の値を読み込みます
		/// </summary>
		/// <param name="primaryKeyColsValue">主キーの値</param>
		/// <returns>結果。元の行がない場合は行を取り除いて SrcDeleted</returns>
		public AwRefreshRowResult RefreshRow(object[] primaryKeyColsValue)
		{
			DbConnection conn = null;
			try
			{
				DataRow row = this.GetDataRow(primaryKeyColsValue);
				if (row == null)
					return AwRefreshRowResult.Failed;
				conn = this.open();
				// A read needs no transaction, so none is begun.
				DataTable src = this.selectSrcRow(conn, null, this.originalKey(row));
				if (src.Rows.Count == 0)
				{
					this._table.Rows.Remove(row);
					return AwRefreshRowResult.SrcDeleted;
				}
				if (src.Rows.Count != 1)
					return AwRefreshRowResult.Failed;
				// Only the EditColsName columns are reloaded; other columns keep their current
				// values, which AcceptChanges then makes the new original values.
				row.CancelEdit();
				foreach (string col in this._editColsName)
					row[col] = src.Rows[0][col];
				row.AcceptChanges();
				return AwRefreshRowResult.Succeeded;
			}
			catch
			{
				return AwRefreshRowResult.Failed;
			}
			finally
			{
				this.close(conn, null);
			}
		}

		/// <summary>
		/// ビューの行の変更を取り消し、元のテーブルの最新の値を読み込みます
		/// </summary>
		/// <param name="rowIndex">ビューの行インデックス</param>
		/// <returns>結果</returns>
		public AwRefreshRowResult RefreshRow(int rowIndex)
		{
			// Checks the index here because GetPrimaryKeyColsValue does not.
			if (rowIndex < 0 || this._view.Count <= rowIndex)
				return AwRefreshRowResult.Failed;
			return this.RefreshRow(this.GetPrimaryKeyColsValue(rowIndex));
		}

		private DbConnection open()
		{
			// Every call reassigns _factory, and every adapter in this class is created after an
			// open.
			DbConnection conn = AwDbData.CreateConnection(this._srcFileName, out this._factory);
			conn.Open();
			return conn;
		}

		/// <summary>
		/// 接続を閉じます（コミットしていないトランザクションはロールバックされます）
		/// </summary>
		private void close(DbConnection conn, DbTransaction tran)
		{
			if (tran != null)
				tran.Dispose();
			if (conn != null)
				conn.Dispose();
		}

		/// <summary>
		/// コマンドを作ります（パラメータは ? の順）
		/// </summary>
		private DbCommand createCommand(DbConnection conn, DbTransaction tran, string sql, params object[] values)
		{
			DbCommand cmd = conn.CreateCommand();
			cmd.Transaction = tran;
			cmd.CommandText = sql;
			// Parameters are unnamed and bound by position, so values must follow the order of the
			// ? marks in the SQL.
			foreach (object value in values)
			{
				DbParameter param = cmd.CreateParameter();
				param.Value = value;
				cmd.Parameters.Add(param);
			}
			return cmd;
		}

		private void execute(DbConnection conn, DbTransaction tran, string sql, params object[] values)
		{
			using (DbCommand cmd = this.createCommand(conn, tran, sql, values))
				cmd.ExecuteNonQuery();
		}

		/// <summary>
		/// 元のテーブルの主キーを読み、テーブルの主キーにします
		/// </summary>
		private void setPrimaryKey(DbConnection conn)
		{
			List<DataColumn> keys = new List<DataColumn>();
			// SchemaOnly returns no rows; KeyInfo makes the schema table's IsKey column mark the
			// key columns.
			using (DbCommand cmd = this.createCommand(conn, null, "SELECT * FROM " + this._srcTableName))
			using (DbDataReader reader = cmd.ExecuteReader(CommandBehavior.KeyInfo | CommandBehavior.SchemaOnly))
				foreach (DataRow info in reader.GetSchemaTable().Rows)
					if (true.Equals(info["IsKey"]) && this._table.Columns.Contains((string)info["ColumnName"]))
						keys.Add(this._table.Columns[(string)info["ColumnName"]]);
			this._table.PrimaryKey = keys.ToArray();
		}

		/// <summary>
		/// 主キーの条件（" WHERE k1 = ? AND k2 = ?"）
		/// </summary>
		private string keyCondition()
		{
			List<string> conditions = new List<string>();
			foreach (DataColumn key in this._table.PrimaryKey)
				conditions.Add(key.ColumnName + " = ?");
			// Example: key columns ID and Seq give " WHERE ID = ? AND Seq = ?", with values passed
			// in that order.
			return " WHERE " + string.Join(" AND ", conditions.ToArray());
		}

		/// <summary>
		/// 行の主キーの値（元の値があれば元の値）
		/// </summary>
		private object[] originalKey(DataRow row)
		{
			// Modified and Deleted rows have an original version, so a changed key still matches
			// the source row and a deleted row's values remain readable; Added rows have only the
			// current version.
			DataRowVersion version = row.HasVersion(DataRowVersion.Original) ? DataRowVersion.Original : DataRowVersion.Current;
			List<object> values = new List<object>();
			foreach (DataColumn key in this._table.PrimaryKey)
				values.Add(row[key, version]);
			return values.ToArray();
		}

		/// <summary>
		/// 行の主キーの値（現在の値）
		/// </summary>
		private object[] currentKey(DataRow row)
		{
			List<object> values = new List<object>();
			foreach (DataColumn key in this._table.PrimaryKey)
				values.Add(row[key]);
			return values.ToArray();
		}

		/// <summary>
		/// 元のテーブルの主キーの行を読み込みます
		/// </summary>
		private DataTable selectSrcRow(DbConnection conn, DbTransaction tran, object[] key)
		{
			DataTable src = new DataTable();
			using (DbCommand cmd = this.createCommand(conn, tran, "SELECT * FROM " + this._srcTableName + this.keyCondition(), key))
			{
				DbDataAdapter adapter = this._factory.CreateDataAdapter();
				adapter.SelectCommand = cmd;
				adapter.Fill(src);
			}
			return src;
		}

		/// <summary>
		/// 主キーと EditColsName の列（重複なし）
		/// </summary>
		private List<string> writeCols()
		{
			List<string> cols = new List<string>();
			// Example: key {ID} and EditColsName {Name, ID} give {ID, Name}, with the key columns
			// first.
			foreach (DataColumn key in this._table.PrimaryKey)
				cols.Add(key.ColumnName);
			foreach (string col in this._editColsName)
				if (!cols.Contains(col))
					cols.Add(col);
			return cols;
		}

		private void insertSrcRow(DbConnection conn, DbTransaction tran, DataRow row)
		{
			List<string> cols = this.writeCols();
			List<object> values = new List<object>();
			foreach (string col in cols)
				values.Add(row[col]);
			// Example with columns {ID, Name}: "INSERT INTO T (ID, Name) VALUES (?, ?)"; columns
			// not in the list get whatever the source table supplies.
			string sql = "INSERT INTO " + this._srcTableName + " (" + string.Join(", ", cols.ToArray()) + ") VALUES ("
				+ string.Join(", ", cols.ConvertAll(delegate(string col) { return "?"; }).ToArray()) + ")";
			this.execute(conn, tran, sql, values.ToArray());
		}

		private void updateSrcRow(DbConnection conn, DbTransaction tran, DataRow row)
		{
			List<string> cols = this.writeCols();
			List<object> values = new List<object>();
			foreach (string col in cols)
				values.Add(row[col]);
			// Original key values follow the SET values, matching the order of the ? marks in the
			// WHERE clause.
			values.AddRange(this.originalKey(row));
			// Example: "UPDATE T SET ID = ?, Name = ? WHERE ID = ?" with {new ID, new Name, loaded
			// ID}; key columns are in the SET list, so a changed key is written too.
			string sql = "UPDATE " + this._srcTableName + " SET " + string.Join(" = ?, ", cols.ToArray()) + " = ?" + this.keyCondition();
			this.execute(conn, tran, sql, values.ToArray());
		}

		/// <summary>
		/// EditColsName の列の値が等しいかどうか（DBNull同士は等しい、文字列は序数比較、日時は厳密）
		/// </summary>
		private bool isSame(DataRow a, DataRowVersion versionA, DataRow b, DataRowVersion versionB)
		{
			// Only EditColsName columns are compared, so a change to any other column never counts
			// as a conflict or as a change.
			foreach (string col in this._editColsName)
				if (!object.Equals(a[col, versionA], b[col, versionB]))
					return false;
			return true;
		}
	}
}
