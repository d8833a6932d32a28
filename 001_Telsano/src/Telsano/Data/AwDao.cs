using System;

namespace Telsano.Data
{
	/// <summary>
	/// SKELETON: signatures only, to be written for real.
	/// </summary>
	public class AwDao
	{
		public AwDao() { }
		public bool CreateDatabase(string fileName) { throw new NotImplementedException(); }
		public bool ConvertToAllowZeroLength(string fileName) { throw new NotImplementedException(); }
		public bool ConvertToDesignMaster(string fileName) { throw new NotImplementedException(); }
		public bool MakeReplica(string sourceFileName, string newReplicaFileName) { throw new NotImplementedException(); }
		public bool Synchronize(string srcFileName, string dstFileName) { throw new NotImplementedException(); }
		public bool CompactDatabase(string fileName) { throw new NotImplementedException(); }
		public string[] GetUnSystemFields(string fileName, string tableName, bool flag) { throw new NotImplementedException(); }
	}
}
