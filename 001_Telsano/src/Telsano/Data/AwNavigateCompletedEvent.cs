// ##################################################

namespace Telsano.Data
{
	/// <summary>
	/// Summary description for AwNavigateCompletedEvent.
	/// </summary>
	/// 
	public delegate void AwNavigateCompletedEventHandler(object sender, AwNavigateCompletedEventArgs e);
}
