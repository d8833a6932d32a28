namespace Telsano.Data
{
	/// <summary>
	/// 数据源中行的状态
	/// </summary>
	public enum AwSrcRowState
	{
		/// <summary>
		/// 未被添加
		/// </summary>
		NotAdded,
		
		/// <summary>
		/// 已被删除
		/// </summary>
		Deleted,
		
		/// <summary>
		/// 已被修改
		/// </summary>
		Modified,
		
		/// <summary>
		/// 未被修改
		/// </summary>
		Unchanged,
		
		/// <summary>
		/// 处于错误状态
		/// </summary>
		Failed
	}
}
