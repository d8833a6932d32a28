namespace Telsano.PrintPreview
{
	/// <summary>
	/// 纸张类型枚举
	/// </summary>
	public enum AwPaperKind
	{
		/// <summary>
		/// A3纸张，大小：297mm × 420mm
		/// </summary>
		A3,
		
		/// <summary>
		/// A4纸张，大小：210mm × 297mm
		/// </summary>
		A4,
		
		/// <summary>
		/// A5纸张，大小：148mm × 210mm
		/// </summary>
		A5,
		
		/// <summary>
		/// A6纸张，大小：105mm × 148mm
		/// </summary>
		A6,
		
		/// <summary>
		/// B3纸张，大小：353mm × 500mm
		/// </summary>
		B3,
		
		/// <summary>
		/// B4纸张，大小：250mm × 353mm
		/// </summary>
		B4,
		
		/// <summary>
		/// B5纸张，大小：176mm × 250mm
		/// </summary>
		B5,
		
		/// <summary>
		/// B6纸张，大小：125mm × 176mm
		/// </summary>
		B6,
		
		/// <summary>
		/// Letter纸张，大小：216mm × 279mm
		/// </summary>
		Letter,
		
		/// <summary>
		/// Legal纸张，大小：216mm × 356mm
		/// </summary>
		Legal,
		
		/// <summary>
		/// 明信片，大小：100mm × 148mm
		/// </summary>
		Postcard,
		
		/// <summary>
		/// 自定义纸张大小
		/// </summary>
		Custom
	}
}
