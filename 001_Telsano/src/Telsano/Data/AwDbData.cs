using System;
using System.Configuration;
using System.Data;
using System.Data.Common;

namespace Telsano.Data
{
	/// <summary>
	/// データファイルにSQLを発行するクラス
	/// 接続は構成ファイルの接続文字列 "Telsano.Data" が指定するプロバイダと接続文字列（{0} にファイル名）で行います。
	/// 例外は投げず、失敗は戻り値で返します。
	/// </summary>
	public class AwDbData
	{
		/// <summary>
		/// データファイル名
		/// </summary>
		private string _srcFileName;
		/// <summary>
		/// プロバイダのファクトリ
		/// </summary>
		private DbProviderFactory _factory = null;
		/// <summary>
		/// Open中の接続
		/// </summary>
		private DbConnection _connection = null;

		/// <summary>
		/// コンストラクタ
		/// ファイルにはまだ触れません（ファイルの作成前に呼ばれることがあります）。
		/// </summary>
		/// <param name="srcFileName">データファイル名</param>
		public AwDbData(string srcFileName)
		{
			this._srcFileName = srcFileName;
		}

		/// <summary>
		/// 構成ファイルが指定するプロバイダで、データファイルへの接続（未接続）を作ります。
		/// </summary>
		/// <param name="srcFileName">データファイル名</param>
		/// <param name="factory">プロバイダのファクトリ</param>
		/// <returns>接続</returns>
		internal static DbConnection CreateConnection(string srcFileName, out DbProviderFactory factory)
		{
			ConnectionStringSettings settings = ConfigurationManager.ConnectionStrings["Telsano.Data"];
			factory = DbProviderFactories.GetFactory(settings.ProviderName);
			DbConnection connection = factory.CreateConnection();
			connection.ConnectionString = string.Format(settings.ConnectionString, srcFileName);
			return connection;
		}

		/// <summary>
		/// 接続します
		/// </summary>
		/// <returns>成功の場合 true</returns>
		public bool Open()
		{
			try
			{
				if (this._connection == null)
					this._connection = CreateConnection(this._srcFileName, out this._factory);
				if (this._connection.State != ConnectionState.Open)
					this._connection.Open();
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// 切断します（ファイルは解放されます）
		/// </summary>
		/// <returns>成功の場合 true</returns>
		public bool Close()
		{
			try
			{
				if (this._connection != null)
					this._connection.Dispose();
				this._connection = null;
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// 結果を返さないSQL（DDL、INSERT、UPDATEなど）を実行します
		/// </summary>
		/// <param name="sql">SQL</param>
		/// <param name="autoConnect">true の場合、この呼び出しの前後で接続・切断します</param>
		/// <returns>成功の場合 true</returns>
		public bool Execute(string sql, bool autoConnect)
		{
			return this.run(sql, autoConnect, delegate(DbCommand cmd) { cmd.ExecuteNonQuery(); return true; }) != null;
		}

		/// <summary>
		/// 先頭行の先頭列を返します
		/// </summary>
		/// <param name="sql">SQL</param>
		/// <param name="autoConnect">true の場合、この呼び出しの前後で接続・切断します</param>
		/// <returns>値。NULLは DBNull.Value、行がない場合とエラーの場合は null</returns>
		public object ExecuteScalar(string sql, bool autoConnect)
		{
			return this.run(sql, autoConnect, delegate(DbCommand cmd) { return cmd.ExecuteScalar(); });
		}

		/// <summary>
		/// SELECTの結果をテーブルに読み込みます
		/// </summary>
		/// <param name="table">読み込み先のテーブル</param>
		/// <param name="sql">SQL</param>
		/// <param name="autoConnect">true の場合、この呼び出しの前後で接続・切断します</param>
		/// <returns>成功の場合 true</returns>
		public bool Fill(DataTable table, string sql, bool autoConnect)
		{
			return this.run(sql, autoConnect, delegate(DbCommand cmd) { return this.createAdapter(cmd).Fill(table); }) != null;
		}

		/// <summary>
		/// SELECTの結果をデータセットの指定した名前のテーブルに読み込みます
		/// </summary>
		/// <param name="ds">データセット</param>
		/// <param name="tableName">テーブル名</param>
		/// <param name="sql">SQL</param>
		/// <param name="autoConnect">true の場合、この呼び出しの前後で接続・切断します</param>
		/// <returns>成功の場合 true</returns>
		public bool Fill(DataSet ds, string tableName, string sql, bool autoConnect)
		{
			return this.run(sql, autoConnect, delegate(DbCommand cmd) { return this.createAdapter(cmd).Fill(ds, tableName); }) != null;
		}

		private DbDataAdapter createAdapter(DbCommand cmd)
		{
			DbDataAdapter adapter = this._factory.CreateDataAdapter();
			adapter.SelectCommand = cmd;
			return adapter;
		}

		/// <summary>
		/// コマンドを作って処理を実行します
		/// </summary>
		/// <returns>処理の戻り値。エラーの場合は null</returns>
		private object run(string sql, bool autoConnect, Func<DbCommand, object> action)
		{
			if (autoConnect && !this.Open())
				return null;
			try
			{
				using (DbCommand cmd = this._connection.CreateCommand())
				{
					cmd.CommandText = sql;
					return action(cmd);
				}
			}
			catch
			{
				return null;
			}
			finally
			{
				if (autoConnect)
					this.Close();
			}
		}
	}
}
