namespace Telsano.PrintPreview
{
	/// <summary>
	/// 当前页面（初始化时绘制的页面）改变
	/// </summary>
	public delegate void AwCurrentPageChangedEventHandler(object sender, AwGraphicsEventArgs e);
}
