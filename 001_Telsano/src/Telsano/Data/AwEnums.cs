/*
 * Declares enums for a data layer: the edit state of data and rows, a row's state in its source,
 * navigation actions and their outcome, and the results of updating, deleting and refreshing a
 * row. The conflict values distinguish a source row that was deleted or modified from plain
 * success or failure.
 */
using System.Windows.Forms; // 'for MessageBox
using System.Data;          // 'for DataTable
using System.Data.OleDb;    // 'for OleDbConnection, OleDbDataReader

namespace Telsano.Data
{
	/// <summary>
	/// Summary description for AwDbEnum.
	/// </summary>

	public enum AwDataState
	{
		Modified,
		Unchanged
	}

	public enum AwRowState
	{
		Added,
		Deleted,
		Detached,
		Modified,
		Unchanged,
		Failed
	}

	public enum AwSrcRowState
	{
		NotAdded,
		Deleted,
		Modified,
		Unchanged,
		Failed
	}

	public enum AwNavigateType
	{
		Move,
		MoveFirst,
		MovePrevious,
		MoveNext,
		MoveLast,
		Add,
		Delete,
		Update,
		Sort,
		Search,
		ClearSearch,
		CancelEdit,
		MoveByListBox,
		UpdateCurrentRow
	}

	public enum AwNavigateResult
	{
		Completed,
		Uncompleted
	}

	public enum AwUpdateRowResult
	{
		ConflictSrcDeleted,
		ConflictSrcModified,
		Succeeded,
		Unchanged,
		Failed
	}

	public enum AwDeleteRowResult
	{
		ConflictSrcModified,
		Succeeded,
		Failed
	}

	public enum AwRefreshRowResult
	{
		SrcDeleted,
		Succeeded,
		Failed
	}
}
