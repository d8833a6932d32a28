namespace DataMgr
{
	/// <summary>
	/// 应用程序编辑模式枚举
	/// </summary>
	public enum AppEditModeType
	{
		/// <summary>
		/// 常规模式，只具有基本操作权限
		/// </summary>
		General,
		
		/// <summary>
		/// 管理员模式，拥有特权的特殊编辑模式
		/// </summary>
		Admin
	}
}
