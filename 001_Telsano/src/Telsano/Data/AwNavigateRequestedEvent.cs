using System.Windows.Forms; // 'for MessageBox

// ##################################################

namespace Telsano.Data
{
	/// <summary>
	/// Summary description for AwNavigateRequestedEvent.
	/// </summary>
	/// 
	public delegate void AwNavigateRequestedEventHandler(object sender, AwNavigateRequestedEventArgs e);
}
