using System;
using System.Data;

namespace Telsano.Data
{
	/// <summary>
	/// SKELETON: signatures only, to be written for real.
	/// </summary>
	public class AwDbExData
	{
		public AwDbExData(string srcFileName, string srcTableName) { throw new NotImplementedException(); }
		public string[] EditColsName { set { throw new NotImplementedException(); } }
		public DataView View { get { throw new NotImplementedException(); } }
		public bool Fill(string sql) { throw new NotImplementedException(); }
		public void Clear() { throw new NotImplementedException(); }
		public bool Refill() { throw new NotImplementedException(); }
		public bool Update() { throw new NotImplementedException(); }
		public object[] GetPrimaryKeyColsValue(int rowIndex) { throw new NotImplementedException(); }
		public int GetRowIndex(object[] primaryKeyColsValue) { throw new NotImplementedException(); }
		public DataRow GetDataRow(object[] primaryKeyColsValue) { throw new NotImplementedException(); }
		public bool AddNewRow(string[] colsName, object[] colsValue, bool flag) { throw new NotImplementedException(); }
		public AwUpdateRowResult UpdateRow(object[] primaryKeyColsValue) { throw new NotImplementedException(); }
		public AwDeleteRowResult DeleteRow(object[] primaryKeyColsValue, bool flag) { throw new NotImplementedException(); }
		public AwRefreshRowResult RefreshRow(object[] primaryKeyColsValue) { throw new NotImplementedException(); }
		public AwRefreshRowResult RefreshRow(int rowIndex) { throw new NotImplementedException(); }
	}
}
