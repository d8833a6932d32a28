using System.Windows.Forms;

using Telsano.Data; 

namespace DataMgr
{
	/// <summary>
	/// Summary description for MainApp.
	/// </summary>

	public enum AppEditModeType
	{
		/// <summary>
		/// Explicit values so a mode stored as a number maps back unchanged.
		/// </summary>
		General = 0,
		Admin = 1
	}
}
