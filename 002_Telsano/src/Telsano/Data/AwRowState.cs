namespace Telsano.Data
{
	/// <summary>
	/// 行的状态枚举
	/// </summary>
	public enum AwRowState
	{
		/// <summary>
		/// 已被添加
		/// </summary>
		Added,
		
		/// <summary>
		/// 已被删除
		/// </summary>
		Deleted,
		
		/// <summary>
		/// 已被移除
		/// </summary>
		Detached,
		
		/// <summary>
		/// 已被修改
		/// </summary>
		Modified,
		
		/// <summary>
		/// 未被更改
		/// </summary>
		Unchanged,
		
		/// <summary>
		/// 处于错误状态
		/// </summary>
		Failed
	}
}
