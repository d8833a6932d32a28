using System;
using System.Data;

namespace Telsano.Data
{
	/// <summary>
	/// SKELETON: signatures only, to be written for real.
	/// </summary>
	public class AwDbData
	{
		public AwDbData(string srcFileName) { throw new NotImplementedException(); }
		public bool Open() { throw new NotImplementedException(); }
		public bool Close() { throw new NotImplementedException(); }
		public bool Execute(string sql, bool autoConnect) { throw new NotImplementedException(); }
		public object ExecuteScalar(string sql, bool autoConnect) { throw new NotImplementedException(); }
		public bool Fill(DataTable table, string sql, bool autoConnect) { throw new NotImplementedException(); }
		public bool Fill(DataSet ds, string tableName, string sql, bool autoConnect) { throw new NotImplementedException(); }
	}
}
