' Provides a WinForms toolbar control that binds to a table loaded through AwDbExData and drives
' record navigation, add, delete, refill, sort and search on it, from toolbar buttons, Ctrl
' shortcuts on the parent form, the row-number and search boxes, and an optional list box. Every
' action runs in two phases. navigateSub1 raises NavigateRequested, which can cancel the action or
' supply column values, and then saves the current row through updateCurrentRow. Only when that
' phase completes does navigateSub2 move the position or run the add, delete, refill, sort or
' search action and raise NavigateCompleted. The phases share the _bmbCurrent snapshot, the list
' box top and selected indexes, the column arrays taken from the event, and _navigateDataState.
' BindData must succeed before any of this touches data; until then the data properties return
' Nothing or -1 and Navigate only raises the request event.
Option Strict On
Option Explicit On 

Imports System.ComponentModel

Namespace Telsano.Data
<DefaultEvent("NavigateRequested")> _
Partial Public Class AwDbNavigate
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Outcome of saving the current row. Failed and Conflicted make navigateSub1 stop with
    ''' Uncompleted, Succeeded marks the data state Modified, and Unchanged and NotFound let the
    ''' action go on.
    ''' </summary>
    Private Enum updateRowResult
        Succeeded
        Failed
        Unchanged
        Conflicted
        NotFound
    End Enum

    ''' <summary>
    ''' Table wrapper, created anew by each BindData call and dropped by UnbindData.
    ''' </summary>
    Private _dbExData As AwDbExData = Nothing
    Private _dv As DataView = Nothing
    ''' <summary>
    ''' The parent form's binding manager for _dv; its Position and Count are the current row and
    ''' row count used throughout.
    ''' </summary>
    Private _bmb As System.Windows.Forms.BindingManagerBase = Nothing
    Private _srcFileName As String = ""
    Private _srcTableName As String = ""
    Private _sql As String = ""
    ''' <summary>
    ''' Becomes True only at the end of a successful BindData, and guards the data properties and
    ''' Navigate.
    ''' </summary>
    Private _dataBindingEnabled As Boolean = False
    ''' <summary>
    ''' Column the search filter applies to; while empty, a search clears the filter instead of
    ''' applying one.
    ''' </summary>
    Private _searchColName As String = ""
    ''' <summary>
    ''' Sort expression set on the view when the sort button is checked.
    ''' </summary>
    Private _sortText As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shadows the base Dock to give the designer a default of Top; the value is also kept in
    ''' _dock, which Load applies again.
    ''' </summary>
    <DefaultValue(DockStyle.Top)> _
    Public Shadows Property Dock() As DockStyle
        Get
            Return MyBase.Dock
        End Get
        Set(ByVal value As DockStyle)
            MyBase.Dock = value
            _dock = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows TabStop with a default of False, mirrored into _tabStop for Load to apply again.
    ''' </summary>
    <DefaultValue(False)> _
    Public Shadows Property TabStop() As Boolean
        Get
            Return MyBase.TabStop
        End Get
        Set(ByVal value As Boolean)
            MyBase.TabStop = value
            _tabStop = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property BindingManagerBase() As System.Windows.Forms.BindingManagerBase
        Get
            Return _bmb
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property DbExData() As AwDbExData
        Get
            If _dataBindingEnabled = True Then
                Return _dbExData
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property View() As DataView
        Get
            If _dataBindingEnabled = True Then
                Return _dbExData.View
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the binding manager's position as the index into _dv, and returns Nothing while unbound
    ''' or while the view has no rows.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property CurrentRow() As DataRowView
        Get
            If _dataBindingEnabled = True Then
                If 0 < _bmb.Count Then
                    Return _dv.Item(_bmb.Position)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads -1 while unbound. A set while unbound is ignored; a set while bound moves straight to
    ''' the row without the save phase of Navigate, then refreshes the number and count display.
    ''' </summary>
    <Browsable(False)> _
    Public Property CurrentRowPosition() As Integer
        Get
            If _dataBindingEnabled = True Then
                Return _bmb.Position
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            If _dataBindingEnabled = True Then
                _bmb.Position = value
                UpdateInformation()
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property SearchColName() As String
        Get
            Return _searchColName
        End Get
        Set(ByVal value As String)
            _searchColName = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property SortText() As String
        Get
            Return _sortText
        End Get
        Set(ByVal Value As String)
            _sortText = Value
        End Set
    End Property

    ''' <summary>
    ''' This text is one-based and is parsed by Move navigation, so "1" means the first row.
    ''' </summary>
    <Browsable(False)> _
    Public Property RowNumberDisplayText() As String
        Get
            Return textRowNumber.Text
        End Get
        Set(ByVal value As String)
            textRowNumber.Text = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property RowCountDisplayText() As String
        Get
            Return labelRowCount.Text
        End Get
        Set(ByVal value As String)
            labelRowCount.Text = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property SearchDisplayText() As String
        Get
            Return textSearch.Text
        End Get
        Set(ByVal value As String)
            textSearch.Text = value
        End Set
    End Property

    ''' <summary>
    ''' This is the button state that sort consults; the Sort button flips it before the navigation
    ''' runs.
    ''' </summary>
    <Browsable(False)> _
    Public Property SortEnabled() As Boolean
        Get
            Return toolStripButtonSort.Checked
        End Get
        Set(ByVal value As Boolean)
            toolStripButtonSort.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a list box hooks its Enter, mouse and Resize events and computes its visible row
    ''' count right away; its TabStop is turned off.
    ''' </summary>
    <Browsable(False)> _
    Public Property NavigateListBox() As ListBox
        Get
            Return _navigateListBox
        End Get
        Set(ByVal value As ListBox)
            _navigateListBox = value
            If _navigateListBox Is Nothing = False Then
                _navigateListBox.TabStop = False
                AddHandler _navigateListBox.Enter, AddressOf navigateListBox_Enter
                AddHandler _navigateListBox.MouseDown, AddressOf navigateListBox_MouseDown
                AddHandler _navigateListBox.MouseUp, AddressOf navigateListBox_MouseUp
                AddHandler _navigateListBox.Resize, AddressOf navigateListBox_Resize
                navigateListBox_Resize(Nothing, Nothing)
            End If
        End Set
    End Property

    ' Public : Bind Data 
    Public Function BindData(ByVal srcFileName As String, ByVal srcTableName As String, ByVal sql As String) As Boolean
        ' The flag is cleared first, so any early return of False leaves the control unbound. An
        ' exception while reading the column list, or a failed Fill, returns False. ParentForm
        ' must be set, because the binding manager comes from the form's BindingContext.
        _dataBindingEnabled = False
        _srcFileName = srcFileName
        _srcTableName = srcTableName
        _sql = sql

        _dbExData = New AwDbExData(_srcFileName, _srcTableName)
        Try
            Dim dao As New AwDao
            Dim colsName As String() = dao.GetUnSystemFields(_srcFileName, _srcTableName, False)
            _dbExData.EditColsName = colsName
        Catch ex As Exception
            Return False
        End Try

        If _dbExData.Fill(sql) = False Then Return False

        _dv = _dbExData.View
        ' Taking the manager from the form's BindingContext gives the same manager that other
        ' controls bound to _dv on that form use, so a position change here moves them too.
        _bmb = Me.ParentForm.BindingContext(_dv)
        _dataBindingEnabled = True
        UpdateInformation()
        Return True
    End Function

    ' Public : Unbind Data 
    Public Sub UnbindData()
        ' Clears every reference and the bound flag; the row number and count texts keep their
        ' last values.
        _srcFileName = ""
        _srcTableName = ""
        _sql = ""
        _dbExData = Nothing
        _dv = Nothing
        _bmb = Nothing
        _dataBindingEnabled = False
    End Sub

    ' Public : Navigate 
    Public Function Navigate(ByVal navigateType As AwNavigateType) As AwNavigateResult
        ' An Uncompleted first phase ends the action. When unbound, the request event has still
        ' been raised and Completed is returned; otherwise the second phase decides the result.
        If navigateSub1(navigateType) = AwNavigateResult.Uncompleted Then Return AwNavigateResult.Uncompleted
        If _dataBindingEnabled = False Then Return AwNavigateResult.Completed
        Return navigateSub2(navigateType)
    End Function

    ' Public : Update Information 
    Public Sub UpdateInformation()
        ' Shows the one-based position and the count: position 4 of 10 rows shows "5" and "10",
        ' and an empty view, where the position is -1, shows "0".
        If _bmb Is Nothing = False Then
            textRowNumber.Text = Convert.ToString(_bmb.Position + 1)
            labelRowCount.Text = _bmb.Count.ToString()
        End If
    End Sub

    <Category("Navigate")> _
    Public Event NavigateRequested As AwNavigateRequestedEventHandler
    <Category("Navigate")> _
    Public Event NavigateCompleted As AwNavigateCompletedEventHandler

    ' Private : Refill Table with Clear 
    Private Sub refill()
        ' Set Wait Cursor 
        Dim cur As Cursor = Cursor.Current
        ' The wait cursor covers the reload; the earlier cursor is put back at the end.
        Cursor.Current = Cursors.WaitCursor

        ' Refill Table 
        If _bmb.Count = 0 Then
            ' With no rows there is no current record to keep, so the table is simply cleared and
            ' reloaded.
            _dbExData.Clear()
            _dbExData.Refill()
        Else
            ' The index and primary key are taken before the table is cleared, so the same record
            ' can be found again afterwards. If it is gone, the old index is kept when still
            ' valid, else the last row is used: old position 7 with 5 rows left gives 4.
            Dim bmbPos As Integer = _bmb.Position
            Dim pkColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)
            ' Commits any pending edit in the bound controls before the table is cleared.
            _bmb.EndCurrentEdit()

            _dbExData.Clear()
            _dbExData.Refill()

            Dim pos As Integer = _dbExData.GetRowIndex(pkColsValue)
            If 0 <= pos Then
                _bmb.Position = pos
            Else
                If bmbPos < _bmb.Count Then _bmb.Position = bmbPos Else _bmb.Position = _bmb.Count - 1
            End If

            ' Keeps the current row inside the list box window of _navigateListBoxRowCount rows
            ' starting at the top index. With 10 rows visible, top 0 and position 15, the top
            ' becomes 15 - 9 = 6, so row 15 is the last visible. Only the field changes; callers
            ' apply it to the list box.
            If _bmb.Position < _navigateListBoxTopIndex Then
                _navigateListBoxTopIndex = _bmb.Position
            ElseIf _navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1) Then
                _navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1)
            End If
        End If

        ' Restore Cursor 
        Cursor.Current = cur
    End Sub

    ' Private : Update 
    Private Function updateCurrentRow(ByVal targetColsName As String(), ByVal targetColsValue As Object()) As updateRowResult
        ' Check Value of Parameter 
        checkParameterValue(targetColsName, targetColsValue)

        ' Return If Data isn't Bound 
        If _bmb.Count = 0 Then
            ' With no rows there is nothing to save, and NotFound lets the action continue.
            Return updateRowResult.NotFound
        End If

        ' Update Data 

        Dim pkColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)
        ' The key is read first and the pending edit is then committed, so UpdateRow writes the
        ' edited row identified by that key to the source.
        _bmb.EndCurrentEdit()
        Select Case _dbExData.UpdateRow(pkColsValue)
            Case AwUpdateRowResult.ConflictSrcModified
                ' On a conflict the list box selection and top index saved before the action are
                ' restored, and the controls are repainted by ending and restarting update mode;
                ' the caller ends update mode afterwards.
                If _navigateListBox Is Nothing = False Then
                    _navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex
                    _navigateListBox.TopIndex = _navigateListBoxTopIndex
                    boundControlsEndUpdate()
                    boundControlsBeginUpdate()
                End If

                Dim msg = "Current record was updated by an other user. Change is canceled and the latest data is loaded.    "
                MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                ' The row is reloaded from the source, and the whole table is refilled when that
                ' reload fails.
                If _dbExData.RefreshRow(pkColsValue) = AwRefreshRowResult.Failed Then
                    refill()
                End If
                Return updateRowResult.Conflicted

            Case AwUpdateRowResult.ConflictSrcDeleted
                If _navigateListBox Is Nothing = False Then
                    _navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex
                    _navigateListBox.TopIndex = _navigateListBoxTopIndex
                    boundControlsEndUpdate()
                    boundControlsBeginUpdate()
                End If

                Dim msg = "Current record was deleted by an other user. Change is canceled and deleted.    "
                MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                ' Removes the row that was deleted at the source, identified by its key.
                _dbExData.DeleteRow(pkColsValue, True)
                Return updateRowResult.Conflicted

            Case AwUpdateRowResult.Succeeded
                ' After a successful save, the column values supplied through NavigateRequested
                ' are written into the row and saved by a second UpdateRow. Names and values pair
                ' by index; checkParameterValue has already checked that the lengths match.
                If targetColsName Is Nothing = False AndAlso targetColsValue Is Nothing = False Then
                    Dim row As DataRow = _dbExData.GetDataRow(pkColsValue)
                    Dim i As Integer
                    For i = 0 To targetColsName.Length - 1
                        row(targetColsName(i)) = targetColsValue(i)
                    Next
                    row.EndEdit()
                    _dbExData.UpdateRow(pkColsValue)
                End If

                Return updateRowResult.Succeeded

            Case AwUpdateRowResult.Unchanged
                Return updateRowResult.Unchanged

            Case AwUpdateRowResult.Failed
                Return updateRowResult.Failed

            Case Else ' Not Occur
                Return updateRowResult.Failed

        End Select
    End Function

    ' Private : Delete 
    Private Function deleteCurrentRow() As Boolean
        ' Initialize 
        Dim msg As String
        ' Starts as True, so every delete result other than ConflictSrcModified and Failed counts
        ' as deleted.
        Dim deleted As Boolean = True

        ' Return If Data isn't Bound 
        If _bmb.Count = 0 Then Return False

        ' Confirm 
        If _deleteConfirmation Then
            ' Asked unless a NavigateRequested handler turned DeleteConfirmation off; No returns
            ' False, which makes the Delete action Uncompleted.
            msg = "Do you permit the deletion of this record?    "
            Dim result As DialogResult = MessageBox.Show(msg, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
            If result = DialogResult.No Then Return False
        End If

        ' Delete Record
        Dim pkColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)
        ' Commits the pending edit before deleting, after reading the key of the row to remove.
        _bmb.EndCurrentEdit()
        Dim result2 As AwDeleteRowResult = _dbExData.DeleteRow(pkColsValue, True)
        Select Case result2
            Case AwDeleteRowResult.ConflictSrcModified
                msg = "Current record was updated by an other user. Deletion is canceled and the latest data is loaded.    "
                MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ' Deletion is abandoned, and the row modified at the source is reloaded.
                _dbExData.RefreshRow(pkColsValue)
                deleted = False

            Case AwDeleteRowResult.Failed
                ' On a failed delete the whole table is reloaded so the view matches the source.
                refill()
                deleted = False

        End Select

        Return deleted
    End Function

    ' Private : Sort 
    Private Sub sort(ByVal sortText As String)
        ' Return If Data isn't Bound 
        If _bmb.Count = 0 Then Exit Sub

        ' Execute Sort 
        Dim bmbPos As Integer = _bmb.Position
        ' As in refill, the index and key are remembered so that the same record stays current
        ' after the view is reordered.
        Dim pkColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)

        ' The button was already toggled by the Sort click, so checked means apply _sortText and
        ' unchecked clears the sort.
        If toolStripButtonSort.Checked Then
            _dv.Sort = sortText
        Else
            _dv.Sort = ""
        End If

        ' Finds the remembered record in the new order; the fallback and the list box window rule
        ' are the same as in refill.
        Dim pos As Integer = _dbExData.GetRowIndex(pkColsValue)
        If 0 <= pos Then
            _bmb.Position = pos
        Else
            If bmbPos < _bmb.Count Then _bmb.Position = bmbPos Else _bmb.Position = _bmb.Count - 1
        End If

        If _bmb.Position < _navigateListBoxTopIndex Then
            _navigateListBoxTopIndex = _bmb.Position
        ElseIf _navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1) Then
            _navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1)
        End If
    End Sub

    ' Private : Search 
    Private Sub search(ByVal searchText As String)
        ' Builds the view's RowFilter. Empty search text or an empty search column gives an empty
        ' filter, which shows every row.
        Dim rowFilter As String
        If searchText <> "" Then
            If _searchColName <> "" Then
                ' Single quotes are doubled for the RowFilter string literal; "O'Neil" becomes
                ' 'O''Neil'. Brackets and the wildcards * and % are put in brackets, so that they
                ' match as typed: a*b becomes a[*]b. Wrapping the text in * makes the match a
                ' "contains" match. The column name is inserted as it is.
                rowFilter = _searchColName & " Like '*" & System.Text.RegularExpressions.Regex.Replace(searchText.Replace("'", "''"), "[\[\]*%]", "[$0]") & "*'"
            Else
                rowFilter = ""
            End If
        Else
            rowFilter = ""
        End If
        _dv.RowFilter = rowFilter
    End Sub

    ' Private : Update Settings of ListBox and ComboBox to BeginUpdate if Exist ControlBindings'  
    Private _navigateListBox As ListBox = Nothing
    ''' <summary>
    ''' Number of rows the list box shows, computed in its Resize handler and used to keep the
    ''' current row visible.
    ''' </summary>
    Private _navigateListBoxRowCount As Integer = 0
    ''' <summary>
    ''' List box top index, saved before an action and reapplied after it.
    ''' </summary>
    Private _navigateListBoxTopIndex As Integer = 0
    ''' <summary>
    ''' List box selection saved before an action, restored when a save conflicts.
    ''' </summary>
    Private _navigateListBoxSelectedIndex As Integer = 0
    ''' <summary>
    ''' Current item captured before the save phase or when the list box is entered; navigateSub2
    ''' moves only while the current item still equals it.
    ''' </summary>
    Private _bmbCurrent As Object = Nothing
    ''' <summary>
    ''' The first phase's result at MouseDown; MouseUp runs the second phase only after Completed.
    ''' </summary>
    Private _listBoxNavigateResult As AwNavigateResult = AwNavigateResult.Completed
    ''' <summary>
    ''' Set by Add and cleared by Update and by the refill that a search runs first while it is set.
    ''' </summary>
    Private _newRowAdded As Boolean = False
    ''' <summary>
    ''' Set by Ctrl+Enter so that the KeyPress which follows is swallowed.
    ''' </summary>
    Private _keyCancelRequested As Boolean = False
    Private _dock As DockStyle = DockStyle.Top
    Private _tabStop As Boolean = False
    ''' <summary>
    ''' Suspends painting of the list box and of every ComboBox bound through _bmb. The type test
    ''' matches ComboBox exactly, so derived combo types are not suspended. Each call is paired with
    ''' boundControlsEndUpdate.
    ''' </summary>
    Private Sub boundControlsBeginUpdate()
        If _navigateListBox Is Nothing = False Then
            _navigateListBox.BeginUpdate()
        End If
        Dim i As Integer
        Dim cmb As ComboBox
        For i = 0 To _bmb.Bindings.Count - 1
            If _bmb.Bindings(i).Control.GetType Is GetType(ComboBox) Then
                cmb = CType(_bmb.Bindings(i).Control, ComboBox)
                cmb.BeginUpdate()
            End If
        Next i
    End Sub

    ' Private : Update Settings of ListBox and ComboBox to EndUpdate if Exist ControlBindings'  
    Private Sub boundControlsEndUpdate()
        ' EndUpdate followed by Update repaints the controls at once.
        If _navigateListBox Is Nothing = False Then
            _navigateListBox.EndUpdate()
            _navigateListBox.Update()
        End If
        Dim i As Integer
        Dim cmb As ComboBox
        For i = 0 To _bmb.Bindings.Count - 1
            If _bmb.Bindings(i).Control.GetType Is GetType(ComboBox) Then
                cmb = CType(_bmb.Bindings(i).Control, ComboBox)
                cmb.EndUpdate()
                cmb.Update()
            End If
        Next i
    End Sub

    ' Private : Sub Routine of Navigate 
    Private _navigateCurrentRowColsName As String() = Nothing
    ''' <summary>
    ''' These four arrays hold the column names and values supplied by NavigateRequested for the
    ''' current row and for a new row; they are reset at the start of every request.
    ''' </summary>
    Private _navigateCurrentRowColsValue As Object() = Nothing
    Private _navigateNewRowColsName As String() = Nothing
    Private _navigateNewRowColsValue As Object() = Nothing
    ''' <summary>
    ''' Reset to True at each request; a handler can turn it off to skip the delete prompt.
    ''' </summary>
    Private _deleteConfirmation As Boolean = True
    ''' <summary>
    ''' State reported in NavigateCompleted; it becomes Modified after a save, add, delete or
    ''' refill.
    ''' </summary>
    Private _navigateDataState As AwDataState = AwDataState.Unchanged
    ''' <summary>
    ''' First phase: request, checks, snapshot, optional cancel of the edit, and the save of the
    ''' current row. It returns Completed unless the request was cancelled or the save failed or
    ''' conflicted.
    ''' </summary>
    Private Function navigateSub1(ByVal navigateType As AwNavigateType) As AwNavigateResult
        ' Initialize 
        _navigateCurrentRowColsName = Nothing
        _navigateCurrentRowColsValue = Nothing
        _navigateNewRowColsName = Nothing
        _navigateNewRowColsValue = Nothing
        _deleteConfirmation = True
        _navigateDataState = AwDataState.Unchanged

        ' Request 
        If Not NavigateRequestedEvent Is Nothing Then
            ' Raised only when a handler is attached; with none, the defaults stay (no extra
            ' column values, delete prompt on).
            Dim e As New AwNavigateRequestedEventArgs(navigateType)
            RaiseEvent NavigateRequested(Me, e)

            ' A cancelled request stops before any save and without NavigateCompleted.
            If e.Cancel Then Return AwNavigateResult.Uncompleted

            _navigateCurrentRowColsName = e.CurrentRowModifyColsName
            _navigateCurrentRowColsValue = e.CurrentRowModifyColsValue
            _navigateNewRowColsName = e.NewRowModifyColsName
            _navigateNewRowColsValue = e.NewRowModifyColsValue
            _deleteConfirmation = e.DeleteConfirmation
        End If

        ' Return If Data isn't Bound 
        If _dataBindingEnabled = False Then Return AwNavigateResult.Completed

        ' Check Value of Parameter 
        checkParameterValue(_navigateCurrentRowColsName, _navigateCurrentRowColsValue)
        ' Arrays whose lengths don't match throw here, before any data is changed.
        checkParameterValue(_navigateNewRowColsName, _navigateNewRowColsValue)

        ' Save _bmb.Current 
        If 0 < _bmb.Count Then
            ' Snapshot taken before the save, so the second phase can tell whether saving changed
            ' the current record.
            _bmbCurrent = _bmb.Current
        Else
            _bmbCurrent = Nothing
        End If

        ' Save State of Controls 
        If _navigateListBox Is Nothing = False AndAlso navigateType <> AwNavigateType.MoveByListBox Then
            ' For list box moves these indexes were captured in navigateListBox_Enter instead.
            _navigateListBoxTopIndex = _navigateListBox.TopIndex
            _navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex
        End If

        ' BeginUpdate Controls 
        boundControlsBeginUpdate()

        ' Cancel Current Edit 
        If navigateType = AwNavigateType.CancelEdit Then
            If _bmb.Count <> 0 Then
                ' Discards the edit on the current row and reloads that row from the source before
                ' the save step runs.
                _dv.Item(_bmb.Position).CancelEdit()
                _dbExData.RefreshRow(_bmb.Position)
            End If
        End If

        ' Execute Update of Current Row 
        Dim result = updateCurrentRow(_navigateCurrentRowColsName, _navigateCurrentRowColsValue)

        If _navigateListBox Is Nothing = False Then
            ' Puts back the top index saved earlier, since the save may have scrolled the list.
            _navigateListBox.TopIndex = _navigateListBoxTopIndex
        End If

        Select Case result
            ' A failed or conflicting save ends the action here: controls are repainted, the Sort
            ' toggle is undone, and NavigateCompleted reports Uncompleted.
            Case updateRowResult.Failed, updateRowResult.Conflicted
                ' Update Controls 
                boundControlsEndUpdate()
                UpdateInformation()

                ' Revert SortEnabled 
                If navigateType = AwNavigateType.Sort Then
                    ' The Sort click flipped the button before the navigation ran; flipping it
                    ' back keeps the button in line with the view's actual sort.
                    toolStripButtonSort.Checked = Not toolStripButtonSort.Checked
                End If

                ' Raise a Completed Event 
                RaiseEvent NavigateCompleted(Me, New AwNavigateCompletedEventArgs(navigateType, AwNavigateResult.Uncompleted, _navigateDataState))

                Return AwNavigateResult.Uncompleted

            Case updateRowResult.Succeeded
                _navigateDataState = AwDataState.Modified

        End Select

        ' EndUpdate Controls 
        boundControlsEndUpdate()

        ' Data Updated Successfully 
        Return AwNavigateResult.Completed
    End Function

    ''' <summary>
    ''' Second phase. Moves run only while the current item is the one captured in the first phase;
    ''' after a refresh or delete changed it, the move is skipped. The other actions then run, and
    ''' NavigateCompleted carries the result and data state.
    ''' </summary>
    Private Function navigateSub2(ByVal navigateType As AwNavigateType) As AwNavigateResult
        ' Initialize 
        Dim navigateResult As AwNavigateResult = AwNavigateResult.Completed

        ' Move 
        If 0 < _bmb.Count Then
            If Object.Equals(_bmb.Current, _bmbCurrent) Then
                Select Case navigateType
                    Case AwNavigateType.Move
                        ' The text is one-based: "12" becomes index 11, and positionMove clamps it
                        ' to the row range.
                        positionMove(Integer.Parse(RowNumberDisplayText) - 1)
                    Case AwNavigateType.MoveFirst
                        positionMoveFirst()
                    Case AwNavigateType.MovePrevious
                        positionMovePrevious()
                    Case AwNavigateType.MoveNext
                        positionMoveNext()
                    Case AwNavigateType.MoveLast
                        positionMoveLast()
                End Select
            End If
        End If

        ' BeginUpdate Controls
        boundControlsBeginUpdate()

        ' Execute Another Processing 
        Dim result As Boolean
        Select Case navigateType
            Case AwNavigateType.Add
                ' Add leaves update mode before adding. A successful add clears the filter and
                ' sort and moves to the last row; a failed one makes the action Uncompleted.
                boundControlsEndUpdate()
                result = _dbExData.AddNewRow(_navigateNewRowColsName, _navigateNewRowColsValue, True)
                If result Then
                    positionMoveNew()
                    _newRowAdded = True
                    _navigateDataState = AwDataState.Modified
                Else
                    navigateResult = AwNavigateResult.Uncompleted
                End If

            Case AwNavigateType.Delete
                result = deleteCurrentRow()
                If result Then
                    _navigateDataState = AwDataState.Modified
                Else
                    navigateResult = AwNavigateResult.Uncompleted
                End If
                ' Reapplies the top index after the deletion.
                If _navigateListBox Is Nothing = False Then
                    _navigateListBox.TopIndex = _navigateListBoxTopIndex
                End If

            Case AwNavigateType.Update
                ' Reloads the whole table and keeps the same record current by key; the state is
                ' reported as Modified.
                refill()
                _newRowAdded = False
                _navigateDataState = AwDataState.Modified
                If _navigateListBox Is Nothing = False Then
                    _navigateListBox.TopIndex = _navigateListBoxTopIndex
                End If

            Case AwNavigateType.Sort
                ' Sorts with the expression set through SortText.
                sort(_sortText)
                If _navigateListBox Is Nothing = False Then
                    _navigateListBox.TopIndex = _navigateListBoxTopIndex
                End If

            Case AwNavigateType.Search
                ' While a row added since the last Update is flagged, the table is reloaded before
                ' the filter is applied.
                If _newRowAdded Then
                    refill()
                    _newRowAdded = False
                End If
                search(SearchDisplayText)

            Case AwNavigateType.ClearSearch
                SearchDisplayText = ""
                search("")

        End Select

        ' EndUpdate Controls 
        boundControlsEndUpdate()

        ' Update Information 
        UpdateInformation()

        ' Raise a Completed Event 
        RaiseEvent NavigateCompleted(Me, New AwNavigateCompletedEventArgs(navigateType, navigateResult, _navigateDataState))

        Return navigateResult
    End Function

    ' Private : BoundControl Operation of Data 
    Private Sub positionMove(ByVal position As Integer)
        ' Clamps to the row range: with 20 rows, 25 becomes 19 and -3 becomes 0.
        If position < 0 Then
            position = 0
        ElseIf _bmb.Count - 1 < position Then
            position = _bmb.Count - 1
        End If
        _bmb.Position = position
    End Sub

    Private Sub positionMoveFirst()
        If 0 < _bmb.Count Then
            _bmb.Position = 0
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first row instead of wrapping.
    ''' </summary>
    Private Sub positionMovePrevious()
        If 0 < _bmb.Count Then
            If 0 < _bmb.Position Then
                _bmb.Position -= 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops at the last row instead of wrapping.
    ''' </summary>
    Private Sub positionMoveNext()
        If 0 < _bmb.Count Then
            If _bmb.Position < _bmb.Count - 1 Then
                _bmb.Position += 1
            End If
        End If
    End Sub

    Private Sub positionMoveLast()
        If 0 < _bmb.Count Then
            _bmb.Position = _bmb.Count - 1
        End If
    End Sub

    Private Sub positionMoveNew()
        ' Clears the search text and filter and turns off the sort, then moves to the last row of
        ' the plain view.
        SearchDisplayText = ""
        search("")
        toolStripButtonSort.Checked = False
        _dv.Sort = ""
        positionMoveLast()
    End Sub

    ' Private : Check of Parameter Value 
    Private Sub checkParameterValue(ByVal colsName As String(), ByVal colsValue As Object())
        ' Both arrays Nothing passes. One of them Nothing, or lengths that differ, throws.
        Dim msg = "Error : A value is not right.    "
        If colsName Is Nothing = False AndAlso colsValue Is Nothing = False Then
            If colsName.Length <> colsValue.Length Then
                Throw New Exception(msg)
            End If
        ElseIf colsName Is Nothing AndAlso colsValue Is Nothing = False Then
            Throw New Exception(msg)
        ElseIf colsName Is Nothing = False AndAlso colsValue Is Nothing Then
            Throw New Exception(msg)
        End If
    End Sub

    ' Event Handlers for AwDbNavigate 
    Private Sub AwDbNavigate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Applies the stored Dock and TabStop again and hooks the parent form's keys; the form
        ' gets these key events from focused child controls only while its KeyPreview is on.
        Me.Dock = _dock
        Me.TabStop = _tabStop
        AddHandler Me.ParentForm.KeyDown, AddressOf parentForm_KeyDown
        AddHandler Me.ParentForm.KeyPress, AddressOf parentForm_KeyPress
    End Sub

    Private Sub AwDbNavigate_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The control's height always follows the toolbar's height.
        Me.Height = toolStrip1.Height
    End Sub

    Private Sub AwDbNavigate_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' On an Enabled change the text boxes take back their panels' colors.
        textRowNumber.BackColor = panelInfo.BackColor
        textSearch.BackColor = panelSearch.BackColor
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts go through toolStrip1_ItemClicked, so they take the same path as a click on
    ''' the matching button.
    ''' </summary>
    Private Sub parentForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.Control = True Then
            Dim b As ToolStripButton = Nothing
            Select Case e.KeyCode
                Case Keys.Home
                    e.Handled = True
                    b = toolStripButtonFirst
                Case Keys.Left, Keys.Up
                    e.Handled = True
                    b = toolStripButtonPrevious
                Case Keys.Right, Keys.Down
                    e.Handled = True
                    b = toolStripButtonNext
                Case Keys.End
                    e.Handled = True
                    b = toolStripButtonLast
                Case Keys.Insert
                    e.Handled = True
                    b = toolStripButtonAdd
                Case Keys.Delete
                    e.Handled = True
                    b = toolStripButtonDelete
                Case Keys.Enter
                    e.Handled = True
                    b = toolStripButtonUpdate
                    _keyCancelRequested = True
            End Select
            If b Is Nothing = False Then
                toolStrip1_ItemClicked(Nothing, New ToolStripItemClickedEventArgs(b))
            End If
        End If
    End Sub

    Private Sub parentForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Swallows the character produced by the Ctrl+Enter that ran Update.
        If _keyCancelRequested = True Then
            e.Handled = True
            _keyCancelRequested = False
        End If
    End Sub

    Private Sub toolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolStrip1.ItemClicked
        Dim navigateType As AwNavigateType
        ' Actions are chosen by the item's index in the toolbar, so reordering the items changes
        ' what each button does. Any index not listed gives UpdateCurrentRow, which saves the
        ' current row without moving.
        Select Case toolStrip1.Items.IndexOf(e.ClickedItem)
            Case 0
                navigateType = AwNavigateType.MoveFirst
            Case 1
                navigateType = AwNavigateType.MovePrevious
            Case 2
                navigateType = AwNavigateType.MoveNext
            Case 3
                navigateType = AwNavigateType.MoveLast
            Case 5
                navigateType = AwNavigateType.Add
            Case 6
                navigateType = AwNavigateType.Delete
            Case 7
                navigateType = AwNavigateType.Update
            Case 9
                navigateType = AwNavigateType.Sort
                ' Toggled before Navigate runs; navigateSub1 undoes the toggle when the save
                ' fails.
                toolStripButtonSort.Checked = Not toolStripButtonSort.Checked
            Case 11
                navigateType = AwNavigateType.Search
            Case 12
                navigateType = AwNavigateType.ClearSearch
            Case Else
                navigateType = AwNavigateType.UpdateCurrentRow
        End Select
        Navigate(navigateType)
    End Sub

    Private Sub navigateListBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Captures the current item and the list box state when the list box gains focus, for use
        ' by the list box move.
        If _bmb IsNot Nothing AndAlso 0 < _bmb.Count Then
            _bmbCurrent = _bmb.Current
        Else
            _bmbCurrent = Nothing
        End If
        If _navigateListBox Is Nothing = False Then
            _navigateListBoxTopIndex = _navigateListBox.TopIndex
            _navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex
        End If
    End Sub

    Private Sub navigateListBox_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' First phase runs at MouseDown; its result decides at MouseUp whether the second phase
        ' runs.
        _listBoxNavigateResult = navigateSub1(AwNavigateType.MoveByListBox)
    End Sub

    Private Sub navigateListBox_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' A move cancelled at MouseDown, or whose save failed there, ends there as Uncompleted.
        If _dataBindingEnabled AndAlso _listBoxNavigateResult = AwNavigateResult.Completed Then navigateSub2(AwNavigateType.MoveByListBox)
        ' Always refreshes the display and moves the focus off the list box.
        UpdateInformation()
        textDummy.Focus()
    End Sub

    Private Sub navigateListBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        If _navigateListBox Is Nothing = False Then
            ' Visible rows are rounded up: a height of 100 with items 13 high gives 7.69, so 8.
            _navigateListBoxRowCount = CType(Math.Ceiling(CSng(_navigateListBox.DisplayRectangle.Height) / CSng(_navigateListBox.ItemHeight)), Integer)
        End If
    End Sub

    Private Sub textRowNumber_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles textRowNumber.KeyDown
        If e.KeyCode = Keys.Enter Then
            textDummy.Focus()
        End If
    End Sub

    Private Sub textRowNumber_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles textRowNumber.KeyPress
        ' Swallows the Enter character after the KeyDown handler has moved the focus away.
        If e.KeyChar = Chr(Keys.Enter) Then e.Handled = True
    End Sub

    Private Sub textRowNumber_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles textRowNumber.Leave
        ' Any non-digit or empty text becomes "1": "3a" gives row 1, while "3" is kept.
        Dim existsNonNumeric = False
        Dim i As Integer
        For i = 0 To textRowNumber.Text.Length - 1
            If Char.IsDigit(textRowNumber.Text, i) = False Then
                existsNonNumeric = True
            End If
        Next
        If existsNonNumeric = True OrElse textRowNumber.Text.Length = 0 Then
            textRowNumber.Text = "1"
        End If

        ' Leaving the box runs Move, which saves the current row first and then clamps the number
        ' to the row range.
        Navigate(AwNavigateType.Move)
    End Sub

    Private Sub textSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles textSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same path as the search button after the focus leaves the box.
            textDummy.Focus()
            toolStrip1_ItemClicked(Nothing, New ToolStripItemClickedEventArgs(toolStripButtonExecuteSearch))
        End If
    End Sub

    Private Sub textSearch_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles textSearch.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then e.Handled = True
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If _navigateListBox Is Nothing = False Then
            Dim topIndex As Integer = _navigateListBox.TopIndex
            ' Scrolls three rows per 120-unit wheel step, upward for positive deltas: a delta of
            ' 240 lowers the top index by 6. Deltas under 120 give 0 through integer division, and
            ' the result is clamped to the row range.
            topIndex -= (e.Delta \ 120) * 3
            If topIndex < 0 Then
                topIndex = 0
            ElseIf _bmb IsNot Nothing AndAlso _bmb.Count - 1 < topIndex Then
                topIndex = _bmb.Count - 1
            End If
            _navigateListBox.TopIndex = topIndex
        End If
    End Sub

End Class
End Namespace
