namespace Telsano.Data
{
	/// <summary>
	/// 提交更新的结果
	/// </summary>
	public enum AwUpdateRowResult
	{
		/// <summary>
		/// 更新操作的冲突对象已被删除，需要用户确认继续操作
		/// </summary>
		ConflictSrcDeleted,
		
		/// <summary>
		/// 更新操作的冲突对象已被修改，需要用户确认继续操作
		/// </summary>
		ConflictSrcModified,
		
		/// <summary>
		/// 更新操作成功
		/// </summary>
		Succeeded,
		
		/// <summary>
		/// 更新操作被忽略
		/// </summary>
		Unchanged,
		
		/// <summary>
		/// 更新操作出现错误
		/// </summary>
		Failed
	}
}
