Namespace Telsano.Data
    ''' <summary> 
    ''' Define the data state.
    ''' </summary> 
    Public Enum AwDataState
        ''' <summary>
        ''' Values count from 0 in declaration order, so reordering members changes their stored
        ''' numbers.
        ''' </summary>
        Modified
        Unchanged
    End Enum

    ''' <summary> 
    ''' Define the status.
    ''' </summary> 
    Public Enum AwNavigateType
        ''' <summary>
        ''' Implicit values run from 0 (Move) to 13 (UpdateCurrentRow).
        ''' </summary>
        Move            ' Move current row.
        MoveFirst       ' Move to first row.
        MovePrevious    ' Move previous row.
        MoveNext        ' Move next row.
        MoveLast        ' Move to end row.
        Add             ' Add row.
        Delete          ' Delete row.
        Update          ' Update row.
        Sort            ' Sort row.
        Search          ' Search row.
        ClearSearch     ' Clear search condition.
        CancelEdit      ' Cancel edit row.
        MoveByListBox   ' Move by listbox reference.
        UpdateCurrentRow    ' Aware because be entered same row data.
    End Enum

    ''' <summary> 
    ''' Define the status.
    ''' </summary> 
    Public Enum AwNavigateResult
        ''' <summary>
        ''' Completed is 0, so an unassigned AwNavigateResult reads as Completed.
        ''' </summary>
        Completed       ' Row Move/Add/Delete/Update operation succeeded.
        Uncompleted     ' Row Move/Add/Delete/Update operation failed.
    End Enum

    ''' <summary> 
    ''' Define RowState of native ADO.NET and AwRowState of this library.
    ''' </summary> 
    ''' <remarks> 
    ''' The native ADO.NET define highly functional attribute to DataRow, but it is designed with not the easy to understand specification.
    ''' I add the easy name to attribute according to kind of an error fluctuation a little.
    ''' It copies basically, adds an original definition.
    ''' </remarks>
    Public Enum AwRowState
        ''' <summary>
        ''' Names match System.Data.DataRowState but values do not. DataRowState uses flags 1, 2, 4,
        ''' 8 and 16, while these count from 0, so converting needs a name mapping, not a cast.
        ''' Failed has no DataRowState counterpart.
        ''' </summary>
        Added
        Deleted
        Detached
        Modified
        Unchanged
        Failed
    End Enum

    ''' <summary> 
    ''' Define the status of after a source data changed.
    ''' </summary> 
    Public Enum AwSrcRowState
        NotAdded        ' Original row is added.
        Deleted         ' Original row is deleted.
        Modified        ' Original row is updated.
        Unchanged       ' Original row not changed.
        Failed          ' Not single condition.
    End Enum

    ''' <summary> 
    ''' Define the value returned when delete row finished.
    ''' </summary> 
    Public Enum AwDeleteRowResult
        ''' <summary>
        ''' ConflictSrcModified is 0, so an unassigned result reads as a conflict, not success.
        ''' </summary>
        ConflictSrcModified     ' Conflict occurred when parameters source row was changed.
        Succeeded               ' DeleteRow succeeded.
        Failed                  ' DeleteRow failed.
    End Enum

    ''' <summary> 
    ''' Define the state of after data updating completed.
    ''' </summary> 
    Public Enum AwUpdateRowResult
        ''' <summary>
        ''' ConflictSrcDeleted is 0 and is the default of an unassigned value.
        ''' </summary>
        ConflictSrcDeleted      ' Conflict occurred when source row is deleted.
        ConflictSrcModified     ' Conflict occurred when source row is updated.
        Succeeded               ' Current row updated successfully.
        Unchanged               ' Current row does not changed.
        Failed                  ' Current row updated failure.
    End Enum

    ''' <summary> 
    ''' Define the value returned when RowRefresh completed.
    ''' </summary> 
    Public Enum AwRefreshRowResult
        ''' <summary>
        ''' SrcDeleted is 0 and is the default of an unassigned value.
        ''' </summary>
        SrcDeleted              ' Deleting row removes the corresponding Row.
        Succeeded               ' Source row was successfully updated the row.
        Failed                  ' Refresh of row is failed.
    End Enum

    ''' <summary> 
    ''' A delegate that represents the method to handle current row changing events.
    ''' </summary> 
    Public Delegate Sub AwNavigateRequestedEventHandler(ByVal sender As Object, ByVal e As AwNavigateRequestedEventArgs)

    ''' <summary> 
    ''' A delegate that represents the method to handle current row changed events.
    ''' </summary> 
    Public Delegate Sub AwNavigateCompletedEventHandler(ByVal sender As Object, ByVal e As AwNavigateCompletedEventArgs)
End Namespace
