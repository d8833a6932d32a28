using System;
using System.Collections.Generic;
using System.IO;

namespace Telsano.Data
{
	/// <summary>
	/// DAOでデータファイルを操作するクラス（作成、最適化、レプリケーション、フィールド情報）
	/// GetUnSystemFields 以外は例外を投げず、失敗は false で返します。
	/// </summary>
	public class AwDao
	{
		/// <summary>
		/// コンストラクタ
		/// </summary>
		public AwDao()
		{
		}

		/// <summary>
		/// 新しい空のデータファイル（Jet 4.0）を作成します
		/// </summary>
		/// <param name="fileName">データファイル名</param>
		/// <returns>成功の場合 true</returns>
		public bool CreateDatabase(string fileName)
		{
			try
			{
				DAO.DBEngine engine = new DAO.DBEngine();
				DAO.Database db = engine.CreateDatabase(fileName, DAO.LanguageConstants.dbLangGeneral, DAO.DatabaseTypeEnum.dbVersion40);
				db.Close();
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// ユーザーテーブルのテキスト型とメモ型のフィールドで、長さゼロの文字列を許可します
		/// </summary>
		/// <param name="fileName">データファイル名</param>
		/// <returns>成功の場合 true</returns>
		public bool ConvertToAllowZeroLength(string fileName)
		{
			return this.withDatabase(fileName, null, delegate(DAO.Database db)
			{
				foreach (DAO.TableDef tdf in db.TableDefs)
				{
					if (tdf.Name.StartsWith("MSys"))
						continue;
					foreach (DAO.Field fld in tdf.Fields)
						if (fld.Type == (short)DAO.DataTypeEnum.dbText || fld.Type == (short)DAO.DataTypeEnum.dbMemo)
							fld.AllowZeroLength = true;
				}
			});
		}

		/// <summary>
		/// データファイルをレプリケーション可能（デザインマスタ）にします
		/// すでにレプリケーション可能なファイルでは false を返します。
		/// </summary>
		/// <param name="fileName">データファイル名</param>
		/// <returns>成功の場合 true</returns>
		public bool ConvertToDesignMaster(string fileName)
		{
			return this.withDatabase(fileName, true, delegate(DAO.Database db)
			{
				db.Properties.Append(db.CreateProperty("Replicable", DAO.DataTypeEnum.dbText, "T"));
			});
		}

		/// <summary>
		/// レプリカを作成します
		/// 作成先のファイルがある場合は置き換えます（保存ダイアログで上書きが確認されています）。
		/// </summary>
		/// <param name="sourceFileName">デザインマスタまたはレプリカのファイル名</param>
		/// <param name="newReplicaFileName">作成するレプリカのファイル名</param>
		/// <returns>成功の場合 true</returns>
		public bool MakeReplica(string sourceFileName, string newReplicaFileName)
		{
			return this.withDatabase(sourceFileName, null, delegate(DAO.Database db)
			{
				if (File.Exists(newReplicaFileName))
					File.Delete(newReplicaFileName);
				db.MakeReplica(newReplicaFileName, "Replica of " + sourceFileName);
			});
		}

		/// <summary>
		/// 同じレプリカセットの2つのデータファイルを同期します（双方向）
		/// </summary>
		/// <param name="srcFileName">同期元のデータファイル名</param>
		/// <param name="dstFileName">同期先のデータファイル名</param>
		/// <returns>成功の場合 true</returns>
		public bool Synchronize(string srcFileName, string dstFileName)
		{
			return this.withDatabase(srcFileName, null, delegate(DAO.Database db)
			{
				db.Synchronize(dstFileName, DAO.SynchronizeTypeEnum.dbRepImpExpChanges);
			});
		}

		/// <summary>
		/// データファイルを最適化します（一時ファイルに最適化してから置き換えます）
		/// </summary>
		/// <param name="fileName">データファイル名</param>
		/// <returns>成功の場合 true</returns>
		public bool CompactDatabase(string fileName)
		{
			string tempFileName = fileName + "." + Path.GetRandomFileName();
			try
			{
				DAO.DBEngine engine = new DAO.DBEngine();
				engine.CompactDatabase(fileName, tempFileName);
				File.Delete(fileName);
				File.Move(tempFileName, fileName);
				return true;
			}
			catch
			{
				if (File.Exists(tempFileName))
					File.Delete(tempFileName);
				return false;
			}
		}

		/// <summary>
		/// テーブルのフィールド名を、システムフィールド（レプリケーション用）を除いてフィールド順に返します
		/// ファイルやテーブルがない場合は例外を投げます。
		/// </summary>
		/// <param name="fileName">データファイル名</param>
		/// <param name="tableName">テーブル名</param>
		/// <param name="flag">（使用しません）</param>
		/// <returns>フィールド名</returns>
		public string[] GetUnSystemFields(string fileName, string tableName, bool flag)
		{
			DAO.DBEngine engine = new DAO.DBEngine();
			DAO.Database db = engine.OpenDatabase(fileName);
			try
			{
				List<string> names = new List<string>();
				foreach (DAO.Field fld in db.TableDefs[tableName].Fields)
					if ((fld.Attributes & (int)DAO.FieldAttributeEnum.dbSystemField) == 0)
						names.Add(fld.Name);
				return names.ToArray();
			}
			finally
			{
				db.Close();
			}
		}

		/// <summary>
		/// データファイルを開いて処理を行い、閉じます
		/// </summary>
		/// <param name="fileName">データファイル名</param>
		/// <param name="options">OpenDatabase の Options（true は排他）</param>
		/// <param name="action">処理</param>
		/// <returns>成功の場合 true、例外の場合 false</returns>
		private bool withDatabase(string fileName, object options, Action<DAO.Database> action)
		{
			DAO.Database db = null;
			try
			{
				db = new DAO.DBEngine().OpenDatabase(fileName, options);
				action(db);
				return true;
			}
			catch
			{
				return false;
			}
			finally
			{
				if (db != null)
					db.Close();
			}
		}
	}
}
