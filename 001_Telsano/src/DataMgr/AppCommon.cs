/*
 * Keeps application-wide state in static fields and caches the shared item tables of the data file
 * named by SrcFileName. LoadCommonData reloads CommonDs only when the stm_timestamp in stmtbl
 * differs from the cached CommonDataTimestamp. UpdateCommonDataTimestamp writes the current time
 * to that column, so the next load refreshes. SrcFileName must be set before either database
 * method runs.
 */
using System;
using System.Data;

using Telsano.Utility;
using Telsano.Data;

namespace DataMgr
{
	/// <summary>
	/// 公開データを保持するクラス
	/// </summary>
	public class AppCommon
	{
		/// <summary>
		/// 開かれたデータのファイルの絶対パス名
		/// </summary>
		public static string		SrcFileName		= "";


		/// <summary>
		/// 編集した人の識別ID
		/// </summary>
		public static string		EditorId		= "0";


		/// <summary>
		/// 編集した人の名前
		/// </summary>
		public static string		EditorName		= "";


		/// <summary>
		/// AppEditModeType値 編集モード
		/// </summary>
		public static AppEditModeType	EditMode		= AppEditModeType.General;
		

		/// <summary>
		/// 共通データが最後に更新された日時
		/// </summary>
		public static string		CommonDataTimestamp	= "";


		/// <summary>
		/// LoadCommonData rebuilds this when the stored timestamp changes, and it holds tables
		/// named by the db.dt constants.
		/// </summary>
		public static DataSet		CommonDs;



		/// <summary>
		/// DBのDateTime型に使用する日時を取得します
		/// </summary>
		/// <param name="dt">時刻</param>
		/// <returns></returns>
		public static string GetDateTimeForDB(DateTime dt)
		{
			// In a custom format string, "/" and ":" are replaced by the provider's separators, so
			// setting them here gives slashes and colons whatever the current culture is.
			System.Globalization.DateTimeFormatInfo info = new System.Globalization.DateTimeFormatInfo();
			info.DateSeparator = "/";
			info.TimeSeparator = ":";

			return dt.ToString("yyyy/MM/dd HH:mm:ss", info);
		}


		/// <summary>
		/// データが更新された時に実行する
		/// </summary>
		public static void UpdateCommonDataTimestamp()
		{
			AwDbData awDbData = new AwDbData(SrcFileName);
			string updatedDateTimeString = AppCommon.GetDateTimeForDB(DateTime.Now);
			// The statement has no WHERE clause, so every row of stmtbl gets the same timestamp.
			string sql = "UPDATE stmtbl";
			sql	+=	" SET stm_timestamp = #" + updatedDateTimeString + "#";
			awDbData.Execute(sql, true);
		}


		/// <summary>
		/// 共通データを読み込む
		/// </summary>
		public static bool LoadCommonData()
		{
			AwBoolCount	count			= new AwBoolCount();
			AwDbData awDbData = new AwDbData(SrcFileName);
			string		sql;

			bool r = awDbData.Open();
			count.AddValue(r);

			sql = "SELECT stm_timestamp FROM stmtbl";
			string dataLastUpdatedString = awDbData.ExecuteScalar(sql, false).ToString(); // 最終更新日時を使うので、ExecuteScalarメソッドを使用
			if (dataLastUpdatedString == CommonDataTimestamp)
			{
				// 共通データが変わってないので、読み込まずに戻る
				awDbData.Close();
				return true;
			}
			else
			{
				// 新たに取り込んだ共通データの更新日時を保持する
				CommonDataTimestamp = dataLastUpdatedString;
			}

			CommonDs = new DataSet();
			sql = "SELECT * FROM itmtbl WHERE itm_id1 = '201' ORDER BY itm_id2";
			r = awDbData.Fill(AppCommon.CommonDs, db.dt.dtItm1, sql, false);
			count.AddValue(r);

			sql = "SELECT * FROM itmtbl WHERE itm_id1 = '202' ORDER BY itm_id2"; // 202
			r = awDbData.Fill(AppCommon.CommonDs, db.dt.dtItm2, sql, false);
			count.AddValue(r);

			sql = "SELECT * FROM itmtbl WHERE itm_id1 = '203' ORDER BY itm_id2"; // 203
			r = awDbData.Fill(AppCommon.CommonDs, db.dt.dtItm3, sql, false);
			count.AddValue(r);

			sql = "SELECT * FROM itmtbl WHERE itm_id1 = '101' ORDER BY itm_id2"; // 編集者テーブルは101になっている
			r = awDbData.Fill(AppCommon.CommonDs, db.dt.dtEditor, sql, false);
			count.AddValue(r);

			r = awDbData.Close();
			count.AddValue(r);

			// The open, the four fills and the close each add one result, and any single false
			// counts as failure.
			if (count.FalseCount == 0)
			{
				return true;
			}
			else
			{
				// Clearing the cache makes the next call reload, even though the stored timestamp
				// has not changed.
				CommonDataTimestamp = "";
				return false;
			}
		}
	}
}
