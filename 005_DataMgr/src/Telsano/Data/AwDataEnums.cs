namespace Telsano.Data
{
    #region Enums

    /// <summary>
    /// Modification state of the data.
    /// </summary>
    public enum AwDataState
    {
        Modified = 0,
        Unchanged = 1,
    }

    /// <summary>
    /// Result of deleting a row.
    /// </summary>
    public enum AwDeleteRowResult
    {
        ConflictSrcModified = 0,
        Succeeded = 1,
        Failed = 2,
    }

    /// <summary>
    /// Result of navigation.
    /// </summary>
    public enum AwNavigateResult
    {
        /// <summary>
        /// The form's closing handler cancels the close on Uncompleted.
        /// </summary>
        Completed = 0,
        Uncompleted = 1,
    }

    /// <summary>
    /// Type of navigation.
    /// </summary>
    public enum AwNavigateType
    {
        /// <summary>
        /// Values are explicit because members are compared and switched on by value; keep existing
        /// numbers stable when adding members.
        /// </summary>
        Move = 0,
        MoveFirst = 1,
        MovePrevious = 2,
        MoveNext = 3,
        MoveLast = 4,
        Add = 5,
        Delete = 6,
        Update = 7,
        Sort = 8,
        Search = 9,
        ClearSearch = 10,
        CancelEdit = 11,
        MoveByListBox = 12,
        /// <summary>
        /// The closing handler uses this to save the row being edited.
        /// </summary>
        UpdateCurrentRow = 13,
    }

    /// <summary>
    /// Result of refreshing a row.
    /// </summary>
    public enum AwRefreshRowResult
    {
        SrcDeleted = 0,
        Succeeded = 1,
        Failed = 2,
    }

    /// <summary>
    /// State of a row.
    /// </summary>
    public enum AwRowState
    {
        Added = 0,
        Deleted = 1,
        Detached = 2,
        Modified = 3,
        Unchanged = 4,
        Failed = 5,
    }

    /// <summary>
    /// State of a row in the source database.
    /// </summary>
    public enum AwSrcRowState
    {
        NotAdded = 0,
        Deleted = 1,
        Modified = 2,
        Unchanged = 3,
        Failed = 4,
    }

    /// <summary>
    /// Result of updating a row.
    /// </summary>
    public enum AwUpdateRowResult
    {
        ConflictSrcDeleted = 0,
        ConflictSrcModified = 1,
        Succeeded = 2,
        Unchanged = 3,
        Failed = 4,
    }

    #endregion
}
