// ##################################################

namespace Telsano.PrintPreview
{
	/// <summary>
	/// Summary description for AwCurrentPageChangedEvent.
	/// </summary>
	/// 
	public delegate void AwCurrentPageChangedEventHandler(object sender, AwGraphicsEventArgs e);
}
