namespace Telsano.PrintPreview
{
	/// <summary>
	/// 标尺比例枚举
	/// </summary>
	public enum AwScale
	{
		/// <summary>
		/// 毫米
		/// </summary>
		Millimeter,
		
		/// <summary>
		/// 英寸
		/// </summary>
		Inch,
		
		/// <summary>
		/// 像素
		/// </summary>
		Pixel
	}
}
