' Provides a Windows Forms toolbar control that browses and edits the rows of a DataView loaded by
' AwDbExData, with the current row held by the parent form's BindingManagerBase so every control
' bound to that view follows it. BindData must run after the control sits on a form; until then
' Navigate only raises NavigateRequested. Each Navigate runs in two halves: navigateSub1 raises
' NavigateRequested, lets handlers cancel or supply column values, and saves the current row;
' navigateSub2 then moves, adds, deletes, reloads, sorts or filters and raises NavigateCompleted.
' Toolbar buttons, Ctrl key shortcuts on the parent form, the row-number and search boxes and an
' optional attached ListBox all feed this pipeline; the ListBox splits the two halves across
' MouseDown and MouseUp. Fields carry state between the halves: the item that was current, the
' list box scroll, and the values handlers supplied.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel

Namespace Telsano.Data

    ''' <summary>
    ''' DefaultEvent makes NavigateRequested the event the designer wires up when the control is
    ''' double-clicked.
    ''' </summary>
    <DefaultEvent("NavigateRequested")> _
    Public Class AwDbNavigate
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Created by BindData and dropped by UnbindData; the public properties hand it out only
        ''' while _dataBindingEnabled is True.
        ''' </summary>
        Private _dbExData As AwDbExData = Nothing
        ''' <summary>
        ''' The view taken from _dbExData; sort and RowFilter are applied here, and _bmb positions
        ''' index into it.
        ''' </summary>
        Private _dv As DataView = Nothing
        ''' <summary>
        ''' Currency manager obtained from the parent form's BindingContext for _dv; its Position is
        ''' the current row for every bound control.
        ''' </summary>
        Private _bmb As BindingManagerBase = Nothing
        ''' <summary>
        ''' The source name, table name and SQL passed to BindData are kept in these three fields
        ''' and reset to empty by UnbindData.
        ''' </summary>
        Private _srcFileName As String = ""
        Private _srcTableName As String = ""
        Private _sql As String = ""
        ''' <summary>
        ''' Set True only at the very end of a successful BindData; it gates the properties and the
        ''' data half of Navigate.
        ''' </summary>
        Private _dataBindingEnabled As Boolean = False
        ''' <summary>
        ''' Column used by search to build the RowFilter; while it is empty, a search clears the
        ''' filter instead.
        ''' </summary>
        Private _searchColName As String = ""
        ''' <summary>
        ''' Sort expression that sort applies only while the sort toggle button is pushed.
        ''' </summary>
        Private _sortText As String = ""

        ''' <summary>
        ''' Optional list box attached through NavigateListBox; clicks on it navigate through
        ''' navigateSub1 and navigateSub2.
        ''' </summary>
        Private _navigateListBox As ListBox = Nothing
        ''' <summary>
        ''' Number of list box items that fit in its display area, recomputed on resize; refill and
        ''' sort use it to keep the current row in view.
        ''' </summary>
        Private _navigateListBoxRowCount As Integer = 0
        ''' <summary>
        ''' List box top index saved before a navigation and written back afterwards, because
        ''' reloading or saving can scroll the list.
        ''' </summary>
        Private _navigateListBoxTopIndex As Integer = 0
        ''' <summary>
        ''' Selected index saved together with the top index; updateCurrentRow restores it when a
        ''' save conflicts.
        ''' </summary>
        Private _navigateListBoxSelectedIndex As Integer = 0

        ''' <summary>
        ''' Item that was current when the first half started; navigateSub2 runs the move types only
        ''' if the same item is still current after the save.
        ''' </summary>
        Private _bmbCurrent As Object = Nothing
        ''' <summary>
        ''' Result of navigateSub1 at list box MouseDown, read at MouseUp to decide whether the
        ''' second half runs.
        ''' </summary>
        Private _listBoxNavigateResult As AwNavigateResult = AwNavigateResult.Completed
        ''' <summary>
        ''' Set after a row is added and cleared by Update, or by the refill done before a Search.
        ''' </summary>
        Private _newRowAdded As Boolean = False
        ''' <summary>
        ''' Set when Ctrl+Enter is handled, so the KeyPress that follows it is swallowed once.
        ''' </summary>
        Private _keyCancelRequested As Boolean = False

        ''' <summary>
        ''' Dock and TabStop values are mirrored in these two fields so AwDbNavigate_Load can apply
        ''' them again when the control loads.
        ''' </summary>
        Private _dock As DockStyle = DockStyle.Top
        Private _tabStop As Boolean = False

        ''' <summary>
        ''' The current-row pair and the new-row pair come from the NavigateRequested handler: the
        ''' first is written into the saved row, the second seeds the row made by Add. Each name
        ''' array must match its value array in length.
        ''' </summary>
        Private _navigateCurrentRowColsName As String() = Nothing
        Private _navigateCurrentRowColsValue As Object() = Nothing
        Private _navigateNewRowColsName As String() = Nothing
        Private _navigateNewRowColsValue As Object() = Nothing
        ''' <summary>
        ''' Whether deleteCurrentRow asks for confirmation; reset to True at the start of every
        ''' navigation, so a handler must clear it each time.
        ''' </summary>
        Private _deleteConfirmation As Boolean = True
        ''' <summary>
        ''' Reported in NavigateCompleted; becomes Modified when a save, add, delete or reload
        ''' succeeds during the current navigation.
        ''' </summary>
        Private _navigateDataState As AwDataState = AwDataState.Unchanged

#Region " Public Event Declarations "

        ''' <summary>
        ''' Raised at the start of every navigation, before any data is touched; the handler can
        ''' cancel it or supply column values.
        ''' </summary>
        <Category("Navigate")> _
        Public Event NavigateRequested As AwNavigateRequestedEventHandler
        ''' <summary>
        ''' Raised after the data half, or after a failed or conflicting save; not raised when the
        ''' request is cancelled or when no data is bound.
        ''' </summary>
        <Category("Navigate")> _
        Public Event NavigateCompleted As AwNavigateCompletedEventHandler

#End Region


#Region " Public Constructor & Initialize "

        ''' <summary>
        ''' The designer-generated InitializeComponent creates the toolbars, buttons and text boxes
        ''' that the handlers below refer to.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            ' この呼び出しは、Windows フォーム デザイナで必要です。
            InitializeComponent()

        End Sub

#End Region


#Region " Public Property Procedures "

        ''' <summary>
        ''' Shadows Dock so the designer default is Top; the value is also kept in _dock, which
        ''' AwDbNavigate_Load applies again.
        ''' </summary>
        <DefaultValue(System.Windows.Forms.DockStyle.Top)> _
        Public Shadows Property Dock() As DockStyle
            Get
                Return MyBase.Dock
            End Get
            Set(ByVal Value As DockStyle)
                MyBase.Dock = Value
                _dock = Value
            End Set
        End Property

        ''' <summary>
        ''' Shadows TabStop with a designer default of False; the value is kept in _tabStop for
        ''' AwDbNavigate_Load.
        ''' </summary>
        <DefaultValue(False)> _
        Public Shadows Property TabStop() As Boolean
            Get
                Return MyBase.TabStop
            End Get
            Set(ByVal Value As Boolean)
                MyBase.TabStop = Value
                _tabStop = Value
            End Set
        End Property

        ''' <summary>
        ''' Nothing until BindData succeeds and again after UnbindData.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property BindingManagerBase() As BindingManagerBase
            Get
                Return _bmb
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing while unbound, even if a previous failed BindData already created a new
        ''' _dbExData.
        ''' </summary>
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
        ''' Returns the row of _dv at the binding position; Nothing when unbound or when the view is
        ''' empty, for example when a search filter matches no row.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property CurrentRow() As DataRowView
            Get
                If _dataBindingEnabled = True Then
                    If 0 < _bmb.Count Then
                        Return _dv(_bmb.Position)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns -1 while unbound. Setting it moves the position directly, without
        ''' NavigateRequested or a save, refreshes the row-number label, and is ignored while
        ''' unbound.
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
            Set(ByVal Value As Integer)
                If _dataBindingEnabled = True Then
                    _bmb.Position = Value
                    UpdateInformation()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property SearchColName() As String
            Get
                Return _searchColName
            End Get
            Set(ByVal Value As String)
                _searchColName = Value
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
        ''' Holds the one-based row number; a Move navigation parses this text to pick the target
        ''' row.
        ''' </summary>
        <Browsable(False)> _
        Public Property RowNumberDisplayText() As String
            Get
                Return textRowNumber.Text
            End Get
            Set(ByVal Value As String)
                textRowNumber.Text = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property RowCountDisplayText() As String
            Get
                Return labelRowCount.Text
            End Get
            Set(ByVal Value As String)
                labelRowCount.Text = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property SearchDisplayText() As String
            Get
                Return textSearch.Text
            End Get
            Set(ByVal Value As String)
                textSearch.Text = Value
            End Set
        End Property

        ''' <summary>
        ''' Reflects the pushed state of the sort toggle button; sort applies SortText only while it
        ''' is pushed.
        ''' </summary>
        <Browsable(False)> _
        Public Property SortEnabled() As Boolean
            Get
                Return toolBarButton208.Pushed
            End Get
            Set(ByVal Value As Boolean)
                toolBarButton208.Pushed = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting a list box hooks its Enter, MouseDown, MouseUp and Resize events to the handlers
        ''' below and turns off its tab stop.
        ''' </summary>
        <Browsable(False)> _
        Public Property NavigateListBox() As ListBox
            Get
                Return _navigateListBox
            End Get
            Set(ByVal Value As ListBox)
                _navigateListBox = Value

                If _navigateListBox IsNot Nothing Then
                    _navigateListBox.TabStop = False
                    AddHandler _navigateListBox.Enter, AddressOf navigateListBox_Enter
                    AddHandler _navigateListBox.MouseDown, AddressOf navigateListBox_MouseDown
                    AddHandler _navigateListBox.MouseUp, AddressOf navigateListBox_MouseUp
                    AddHandler _navigateListBox.Resize, AddressOf navigateListBox_Resize
                    ' Runs the resize handler once so the visible item count is known before the
                    ' list is first resized.
                    navigateListBox_Resize(Nothing, Nothing)
                End If
            End Set
        End Property

#End Region


#Region " Public Method Procedures "

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : BindData
        '
        '   Function Feature    : Generates the AwDbExData object and bind the data
        '                         to AwDbNavigate.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Public Function BindData(ByVal srcFileName As String, ByVal srcTableName As String, ByVal sql As String) As Boolean

            'Member variables initialization
            _dataBindingEnabled = False
            _srcFileName = srcFileName
            _srcTableName = srcTableName
            _sql = sql

            'The AwDbExData object is generated.
            _dbExData = New AwDbExData(_srcFileName, _srcTableName)
            ' AwDao supplies the table's non-system fields, which become the editable columns; any
            ' exception here returns False with binding still disabled.
            Try
                Dim dao As AwDao = New AwDao
                Dim unSystemFieds As String() = dao.GetUnSystemFields(_srcFileName, _srcTableName, False)
                _dbExData.EditColsName = unSystemFieds
            Catch
                Return False
            End Try

            ' Loads the rows with the given SQL; on failure binding stays disabled and the method
            ' returns False.
            If _dbExData.Fill(sql) = False Then
                Return False
            End If

            _dv = _dbExData.View
            ' Uses the parent form's BindingContext, so the control must already be on a form;
            ' this is the same manager the form's bound controls use for _dv, so changing its
            ' Position moves them all.
            _bmb = Me.ParentForm.BindingContext(_dv)
            ' Binding is enabled only after every field is set, so the properties never see a
            ' half-built state.
            _dataBindingEnabled = True

            UpdateInformation()

            Return True
        End Function

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : UnBindData
        '
        '   Function Feature    : Release all resources.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Public Sub UnbindData()

            ' After this, the properties return Nothing or -1, UpdateInformation does nothing, and
            ' Navigate only raises NavigateRequested.
            _srcFileName = ""
            _srcTableName = ""
            _sql = ""
            _dbExData = Nothing
            _dv = Nothing
            _bmb = Nothing
            _dataBindingEnabled = False

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : Navigate
        '
        '   Function Feature    : Execute navigation type process.
        '                         Return value is the result of processes.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Public Function Navigate(ByVal navigateType As AwNavigateType) As AwNavigateResult

            ' Uncompleted comes back when a handler cancels or the save fails or conflicts; the
            ' data half is then skipped.
            If navigateSub1(navigateType) = AwNavigateResult.Uncompleted Then
                Return AwNavigateResult.Uncompleted
            End If

            ' With no data bound, raising NavigateRequested is all a navigation does.
            If _dataBindingEnabled = False Then
                Return AwNavigateResult.Completed
            End If

            Return navigateSub2(navigateType)

        End Function

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : UpdateInformation
        '
        '   Function Feature    : Update the information of AwDbNavigate.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Public Sub UpdateInformation()
            ' Safe to call before binding, when there is no manager yet.
            If _bmb Is Nothing Then
                Exit Sub
            End If
            ' Position is zero-based and the label one-based: position 4 shows 5.
            textRowNumber.Text = Convert.ToString(_bmb.Position + 1)
            labelRowCount.Text = _bmb.Count.ToString()
        End Sub


#End Region

#Region " Private Method Procedures "

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : refill
        '
        '   Function Feature    : Execute the reset of DataTable.Columns, it's Rows and
        '                         the BindingManager.Position process.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub refill()

            '*****************************************************
            '[Step No 20000] Wait cursor.
            Dim cursorCurrent As Cursor
            ' The previous cursor is kept and restored on both exit paths.
            cursorCurrent = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            '*****************************************************

            '*****************************************************
            '[Step No 20100] Only it's columns are reset,
            '                because it doesn't exist in record.
            If _bmb.Count = 0 Then
                ' With no rows there is no record to return to, so the data is simply cleared and
                ' reloaded.
                _dbExData.Clear()
                _dbExData.Refill()
                Cursor.Current = cursorCurrent
                Exit Sub
            End If
            '*****************************************************

            '*****************************************************
            '[Step No 20200] bmb.Position backup and all rows reset.
            Dim positionTemp As Integer
            ' Both the index and the primary key of the current row are kept, so the same record
            ' can be found again after reload even if its index changed.
            positionTemp = _bmb.Position
            Dim primaryKeyColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)
            ' Pushes pending edits from bound controls into the row before the table is cleared.
            _bmb.EndCurrentEdit()
            _dbExData.Clear()
            _dbExData.Refill()
            '*****************************************************

            '*****************************************************
            '[Step No 20300]
            Dim rowPosition As Integer
            ' A negative index means the record no longer exists after the reload.
            rowPosition = _dbExData.GetRowIndex(primaryKeyColsValue)
            'Only previous state row exists.
            If 0 <= rowPosition Then
                _bmb.Position = rowPosition
                'Only previous state row does not exist.
            Else
                ' Falls back to the old index if it is still in range, else to the last row: with
                ' old position 7 and 5 rows reloaded, the position becomes 4.
                If positionTemp < _bmb.Count Then
                    _bmb.Position = positionTemp
                Else
                    _bmb.Position = _bmb.Count - 1
                End If
            End If
            '*****************************************************

            ' Scroll back search operation for ListBox
            If _bmb.Position < _navigateListBoxTopIndex Then
                _navigateListBoxTopIndex = _bmb.Position
            ElseIf _navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1) Then
                _navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1)
            End If


            '*****************************************************
            '[Step No 20400] Wait cursor end.
            Cursor.Current = cursorCurrent
            '*****************************************************

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : updateCurrentRow
        '
        '   Function Feature    : Execute the update of the current record process.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Function updateCurrentRow(ByVal targetColsName As String(), ByVal targetColsValue As Object()) As updateRowResult

            Dim uur As AwUpdateRowResult
            Dim infoText As String

            ' Throws before anything is saved when the name and value arrays do not pair up.
            checkParameterValue(targetColsName, targetColsValue)

            ' An empty view has no row to save; navigateSub1 treats NotFound like Unchanged.
            If _bmb.Count = 0 Then
                Return updateRowResult.NotFound
            End If

            ' The key is read before EndCurrentEdit, so the same row can be found again whatever
            ' the save does to its position.
            Dim primaryKeyColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)

            ' Pushes the values from bound controls into the row, so UpdateRow sees the user's
            ' edits.
            _bmb.EndCurrentEdit()

            ' The result of writing the row to the source selects the path: refresh on a remote
            ' change, local delete on a remote delete, extra values on success.
            uur = _dbExData.UpdateRow(primaryKeyColsValue)
            Select Case uur

                Case AwUpdateRowResult.ConflictSrcModified

                    ' Restores the list box selection and scroll saved before the navigation;
                    ' EndUpdate followed by BeginUpdate repaints the controls while keeping the
                    ' caller's BeginUpdate balanced.
                    If _navigateListBox IsNot Nothing Then
                        _navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex

                        boundControlsEndUpdate()
                        boundControlsBeginUpdate()
                    End If

                    infoText = "Current record was updated by an other user. Change is canceled and the latest data is loaded.    "
                    MessageBox.Show(infoText, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Reloads just this record from the source; if that fails, everything is
                    ' reloaded.
                    Dim rowRefresh As AwRefreshRowResult = _dbExData.RefreshRow(primaryKeyColsValue)
                    If rowRefresh = AwRefreshRowResult.Failed Then
                        refill()
                    End If

                    ' Conflicted makes navigateSub1 end the navigation as Uncompleted.
                    Return updateRowResult.Conflicted

                Case AwUpdateRowResult.ConflictSrcDeleted

                    If _navigateListBox IsNot Nothing Then
                        _navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex

                        boundControlsEndUpdate()
                        boundControlsBeginUpdate()
                    End If

                    infoText = "Current record was deleted by an other user. Change is canceled and deleted.    "
                    MessageBox.Show(infoText, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' The record is gone from the source, so the local copy with the same key is
                    ' removed too.
                    _dbExData.DeleteRow(primaryKeyColsValue, True)

                    Return updateRowResult.Conflicted

                Case AwUpdateRowResult.Succeeded

                    ' * 0.5 Data-Binding bug
                    If Not (targetColsName Is Nothing) AndAlso Not (targetColsValue Is Nothing) Then
                        ' After a successful save, the handler's values are written into the
                        ' DataRow by column name and saved in a second UpdateRow: names {"A","B"}
                        ' with values {1,"x"} set A to 1 and B to "x". The result of that second
                        ' call does not change the Succeeded return.
                        Dim dr As DataRow = _dbExData.GetDataRow(primaryKeyColsValue)

                        Dim i As Integer
                        For i = 0 To targetColsName.Length - 1
                            dr.Item(targetColsName(i)) = targetColsValue(i)
                        Next
                        dr.EndEdit()

                        _dbExData.UpdateRow(primaryKeyColsValue)
                    End If

                    Return updateRowResult.Succeeded

                Case AwUpdateRowResult.Unchanged
                    ' Nothing needed saving; navigateSub1 goes on without marking the data
                    ' Modified.
                    Return updateRowResult.Unchanged

                Case AwUpdateRowResult.Failed
                    Return updateRowResult.Failed
            End Select
            ' Reached only by an AwUpdateRowResult value not listed above.
            Return updateRowResult.Failed

        End Function

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : deleteCurrentRow
        '
        '   Function Feature    : Execute the deletion of the current record process.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Function deleteCurrentRow() As Boolean

            Dim dr As AwDeleteRowResult
            Dim infoText As String
            Dim primaryKeyColsValue As Object()

            ' False with an empty view makes navigateSub2 report Uncompleted.
            If 0 = _bmb.Count Then
                Return False
            End If

            ' Asks unless the NavigateRequested handler cleared DeleteConfirmation; answering No
            ' leaves the row untouched.
            If _deleteConfirmation = True Then
                infoText = "Do you permit the deletion of this record?    "
                Dim result As DialogResult = MessageBox.Show(infoText, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If result = DialogResult.No Then
                    Return False
                End If
            End If

            primaryKeyColsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)

            ' Pushes pending edits from bound controls into the row before the delete is
            ' attempted.
            _bmb.EndCurrentEdit()


            dr = _dbExData.DeleteRow(primaryKeyColsValue, True)
            Select Case dr
                ' The record changed in the source: the delete is dropped and the row is reloaded
                ' instead.
                Case AwDeleteRowResult.ConflictSrcModified
                    infoText = "Current record was updated by an other user. Deletion is canceled and the latest data is loaded.    "
                    MessageBox.Show(infoText, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _dbExData.RefreshRow(primaryKeyColsValue)
                    Return False

                Case AwDeleteRowResult.Failed
                    ' A failed delete reloads all data so the view matches the source again.
                    refill()
                    Return False
            End Select

            ' Every other delete result, success included, counts as deleted.
            Return True
        End Function

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : sort
        '
        '   Function Feature    : Execute the sort process.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub sort(ByVal sortText As String)

            '*****************************************************
            '[Step No 10000]
            If 0 = _bmb.Count Then
                Exit Sub
            End If
            '*****************************************************

            '*****************************************************
            '[Step No 10100] 
            Dim positionTemp As Integer
            ' As in refill, the index and primary key of the current row are kept so that record
            ' stays current after the view reorders.
            positionTemp = _bmb.Position
            Dim primaryKeyColsValue As Object() = _dbExData.GetPrimaryKeyColsValue(_bmb.Position)
            '*****************************************************

            '*****************************************************
            '[Step No 10200]
            If toolBarButton208.Pushed = True Then
                _dv.Sort = sortText
            Else
                _dv.Sort = ""
            End If
            '*****************************************************

            '*****************************************************
            '[Step No 10300]
            Dim rowPosition As Integer
            ' After sorting, the same record is found by key; if it cannot be found, the old index
            ' is used, clamped to the last row.
            rowPosition = _dbExData.GetRowIndex(primaryKeyColsValue)
            'Only previous state row exists.
            If 0 <= rowPosition Then
                _bmb.Position = rowPosition
                'Only previous state row does not exist.
            Else
                If positionTemp < _bmb.Count Then
                    _bmb.Position = positionTemp
                Else
                    _bmb.Position = _bmb.Count - 1
                End If
            End If
            '*****************************************************

            ' Scroll back search operation for ListBox
            If _bmb.Position < _navigateListBoxTopIndex Then
                _navigateListBoxTopIndex = _bmb.Position
            ElseIf _navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1) Then
                _navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1)
            End If


        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : search
        '
        '   Function Feature    : Execute the search process.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub search(ByVal searchText As String)
            Dim searchCondition As String

            If searchText <> "" Then
                If _searchColName <> "" Then
                    ' The filter matches the text anywhere in the search column, with single
                    ' quotes doubled so they do not end the literal. For example, O'Brien becomes
                    ' Like '*O''Brien*'. Brackets and the wildcards * and % are put in brackets, so
                    ' that they match as typed: a*b becomes a[*]b. Empty text, or no search column,
                    ' clears the filter.
                    searchCondition = _searchColName & " Like '*" & System.Text.RegularExpressions.Regex.Replace(searchText.Replace("'", "''"), "[\[\]*%]", "[$0]") & "*'"
                Else
                    searchCondition = ""
                End If
            Else
                searchCondition = ""
            End If

            ' Setting RowFilter makes the view re-evaluate its rows, so _bmb.Count and the current
            ' row change with it; an empty string shows all rows.
            _dv.RowFilter = searchCondition

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : boundControlsBeginUpdate
        '
        '   Function Feature    : Start updating low-level bound controls.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub boundControlsBeginUpdate()

            ' Suspends painting of the list box and of bound ComboBoxes while rows change; each
            ' call must be paired with boundControlsEndUpdate.
            If _navigateListBox IsNot Nothing Then
                _navigateListBox.BeginUpdate()
            End If

            Dim i As Integer
            For i = 0 To _bmb.Bindings.Count - 1
                ' Exact type match, so a control derived from ComboBox is not suspended.
                If _bmb.Bindings(i).Control.GetType() Is GetType(ComboBox) Then
                    Dim cb As ComboBox = CType(_bmb.Bindings(i).Control, ComboBox)
                    cb.BeginUpdate()
                End If
            Next
        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : boundControlsEndUpdate
        '
        '   Function Feature    : End updating low-level bound controls.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub boundControlsEndUpdate()

            If _navigateListBox IsNot Nothing Then
                ' EndUpdate resumes painting and Update forces the repaint at once.
                _navigateListBox.EndUpdate()
                _navigateListBox.Update()
            End If

            Dim i As Integer
            For i = 0 To _bmb.Bindings.Count - 1
                If _bmb.Bindings(i).Control.GetType() Is GetType(ComboBox) Then
                    Dim cb As ComboBox = CType(_bmb.Bindings(i).Control, ComboBox)
                    cb.EndUpdate()
                    cb.Update()
                End If
            Next
        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : navigateSub1
        '
        '   Function Feature    : The first half of the common processes of the Navigate.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Function navigateSub1(ByVal navigateType As AwNavigateType) As AwNavigateResult

            ' Per-navigation state is reset so values from an earlier handler never carry over.
            _navigateCurrentRowColsName = Nothing
            _navigateCurrentRowColsValue = Nothing
            _navigateNewRowColsName = Nothing
            _navigateNewRowColsValue = Nothing
            _deleteConfirmation = True
            _navigateDataState = AwDataState.Unchanged

            ' NavigateRequestedEvent is the event's backing delegate; when no handler is attached,
            ' the defaults set above are kept.
            If Not (NavigateRequestedEvent Is Nothing) Then

                Dim e As New AwNavigateRequestedEventArgs(navigateType)

                RaiseEvent NavigateRequested(Me, e)

                ' Cancelling returns before any data is touched and without raising
                ' NavigateCompleted.
                If e.Cancel = True Then
                    Return AwNavigateResult.Uncompleted
                End If

                _navigateCurrentRowColsName = e.CurrentRowModifyColsName
                _navigateCurrentRowColsValue = e.CurrentRowModifyColsValue
                _navigateNewRowColsName = e.NewRowModifyColsName
                _navigateNewRowColsValue = e.NewRowModifyColsValue
                _deleteConfirmation = e.DeleteConfirmation

            End If

            If _dataBindingEnabled = False Then
                Return AwNavigateResult.Completed
            End If

            ' Throws if a handler supplied names without values, values without names, or arrays
            ' of different lengths.
            checkParameterValue(_navigateCurrentRowColsName, _navigateCurrentRowColsValue)
            checkParameterValue(_navigateNewRowColsName, _navigateNewRowColsValue)

            ' Remembers the current item so navigateSub2 can tell whether saving changed which row
            ' is current.
            If 0 < _bmb.Count Then
                _bmbCurrent = _bmb.Current
            Else
                _bmbCurrent = Nothing
            End If

            ' For list box moves, the click has already changed the selection, so the values
            ' captured in navigateListBox_Enter are kept; MouseUp moves focus away, so every click
            ' enters the list again and refreshes them.
            If _navigateListBox IsNot Nothing AndAlso navigateType <> AwNavigateType.MoveByListBox Then
                _navigateListBoxTopIndex = _navigateListBox.TopIndex
                _navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex
            End If

            ' Balanced by boundControlsEndUpdate on both the failure path and the normal path
            ' below.
            boundControlsBeginUpdate()

            ' When Direct Editing cancel edit is executed without any Order Of Data
            ' Changes , Fires Consistency Check and Updates
            If navigateType = AwNavigateType.CancelEdit AndAlso _bmb.Count <> 0 Then
                ' Discards pending edits to the current row, then reloads that row by position
                ' from the source.
                _dv(_bmb.Position).CancelEdit()
                _dbExData.RefreshRow(_bmb.Position)
            End If

            Dim uur As updateRowResult = updateCurrentRow(_navigateCurrentRowColsName, _navigateCurrentRowColsValue)
            ' Saving can scroll the list, so the saved top index is written back.
            If _navigateListBox IsNot Nothing Then
                _navigateListBox.TopIndex = _navigateListBoxTopIndex
            End If

            Select Case uur
                ' On failure or conflict the navigation stops here: painting resumes, the labels
                ' refresh, and NavigateCompleted reports Uncompleted.
                Case updateRowResult.Failed, updateRowResult.Conflicted

                    boundControlsEndUpdate()
                    UpdateInformation()

                    ' Sort navigations flip the toggle button before running, so it is flipped
                    ' back to match the unchanged sort.
                    If navigateType = AwNavigateType.Sort Then
                        toolBarButton208.Pushed = Not toolBarButton208.Pushed
                    End If

                    RaiseEvent NavigateCompleted(Me, New AwNavigateCompletedEventArgs(navigateType, AwNavigateResult.Uncompleted, _navigateDataState))

                    Return AwNavigateResult.Uncompleted

                Case updateRowResult.Succeeded

                    ' Unchanged and NotFound leave the state Unchanged and still complete.
                    _navigateDataState = AwDataState.Modified

            End Select

            boundControlsEndUpdate()

            Return AwNavigateResult.Completed

        End Function

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : navigateSub2
        '
        '   Function Feature    : The second half of the common processes of the Navigate.
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Function navigateSub2(ByVal navigateType As AwNavigateType) As AwNavigateResult
            Dim ncr As AwNavigateResult = AwNavigateResult.Completed
            Dim result As Boolean

            ' Moves only when rows exist and the same item is still current after the save;
            ' MoveByListBox and the non-move types are not handled here.
            If 0 < _bmb.Count AndAlso Object.Equals(_bmb.Current, _bmbCurrent) = True Then
                Select Case navigateType

                    Case AwNavigateType.Move
                        ' The text is one-based; subtracting 1 gives the index, which positionMove
                        ' clamps.
                        positionMove(Int32.Parse(RowNumberDisplayText) - 1)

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

            ' Balanced by boundControlsEndUpdate after the Select.
            boundControlsBeginUpdate()

            Select Case navigateType
                Case AwNavigateType.Add
                    boundControlsEndUpdate()
                    ' Adds a row seeded with the handler's new-row values.
                    result = _dbExData.AddNewRow(_navigateNewRowColsName, _navigateNewRowColsValue, True)
                    If result = True Then
                        ' Clears the search filter and the sort, then moves to the last row.
                        positionMoveNew()
                        _newRowAdded = True
                        _navigateDataState = AwDataState.Modified
                    Else
                        ncr = AwNavigateResult.Uncompleted
                    End If

                Case AwNavigateType.Delete
                    result = deleteCurrentRow()

                    If result = True Then
                        _navigateDataState = AwDataState.Modified
                    Else
                        ncr = AwNavigateResult.Uncompleted
                    End If
                    If _navigateListBox IsNot Nothing Then
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex
                    End If

                Case AwNavigateType.Update
                    ' Update reloads all rows from the source, keeping the same record current
                    ' when it still exists.
                    refill()
                    _newRowAdded = False
                    _navigateDataState = AwDataState.Modified
                    If _navigateListBox IsNot Nothing Then
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex
                    End If

                Case AwNavigateType.Sort
                    sort(_sortText)
                    If _navigateListBox IsNot Nothing Then
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex
                    End If

                Case AwNavigateType.Search
                    ' A row added since the last reload is refreshed from the source before the
                    ' filter is applied.
                    If _newRowAdded = True Then
                        refill()
                        _newRowAdded = False
                    End If
                    search(SearchDisplayText)

                Case AwNavigateType.ClearSearch
                    ' ClearSearch empties the search box and removes the filter.
                    SearchDisplayText = ""
                    search("")
            End Select

            boundControlsEndUpdate()
            UpdateInformation()

            ' Raised on every path through this half; ncr is Uncompleted only when Add or Delete
            ' failed.
            RaiseEvent NavigateCompleted(Me, New AwNavigateCompletedEventArgs(navigateType, ncr, _navigateDataState))

            Return ncr

        End Function

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : positionMove
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub positionMove(ByVal position As Integer)

            ' Clamps into 0 to Count-1: with 5 rows, a typed 9 gives index 8, clamped to 4; a
            ' typed 0 gives -1, clamped to 0.
            If position < 0 Then
                position = 0
            ElseIf _bmb.Count - 1 < position Then
                position = _bmb.Count - 1
            End If

            _bmb.Position = position
        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : positionMoveFirst
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub positionMoveFirst()

            If 0 < _bmb.Count Then
                _bmb.Position = 0
            End If

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : positionMovePrevious
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub positionMovePrevious()

            ' Does nothing on the first row, so Previous never wraps.
            If (0 < _bmb.Count) AndAlso (0 < _bmb.Position) Then
                _bmb.Position -= 1
            End If

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : positionMoveNext
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub positionMoveNext()

            ' Does nothing on the last row, so Next never wraps.
            If (0 < _bmb.Count) AndAlso (_bmb.Position < _bmb.Count - 1) Then
                _bmb.Position += 1
            End If

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : positionMoveLast
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub positionMoveLast()

            If 0 < _bmb.Count Then
                _bmb.Position = _bmb.Count - 1
            End If

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : positionMoveNew
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub positionMoveNew()

            ' The filter and sort are both cleared, then the position moves to the last row.
            SearchDisplayText = ""
            search("")
            toolBarButton208.Pushed = False
            _dv.Sort = ""
            positionMoveLast()

        End Sub

        '//////////////////////////////////////////////////////////////////////////////////
        '
        '   Function Name       : checkParameterValue
        '
        '//////////////////////////////////////////////////////////////////////////////////
        Private Sub checkParameterValue(ByVal colsName As String(), ByVal colsValue As Object())

            ' Both arrays Nothing passes, both present with equal lengths passes, and any other
            ' combination throws: two names with three values throws.
            Dim errorText As String = "Error : A value is not right.    "

            If Not (colsName Is Nothing) AndAlso Not (colsValue Is Nothing) Then
                If colsName.Length <> colsValue.Length Then
                    Throw New Exception(errorText)
                End If
            Else
                If colsName Is Nothing AndAlso Not (colsValue Is Nothing) Then
                    Throw New Exception(errorText)
                End If
                If Not (colsName Is Nothing) AndAlso colsValue Is Nothing Then
                    Throw New Exception(errorText)
                End If
            End If


        End Sub

#Region " Misc. Event Handlers "

        Private Sub AwDbNavigate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

            ' Applies the Dock and TabStop values kept by the shadowing properties.
            Me.Dock = _dock
            Me.TabStop = _tabStop

            ' Needs the parent form at load time. The form raises these events for keys typed in
            ' its child controls only when its KeyPreview is True.
            AddHandler Me.ParentForm.KeyDown, AddressOf parentForm_KeyDown
            AddHandler Me.ParentForm.KeyPress, AddressOf parentForm_KeyPress

        End Sub

        Private Sub AwDbNavigate_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
            ' The control's height is tied to the toolbar panel, so any other height snaps back.
            Me.Height = panelToolbar.Height
        End Sub

        Private Sub AwDbNavigate_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) _
         Handles MyBase.EnabledChanged

        End Sub

        ''' <summary>
        ''' Ctrl shortcuts act as toolbar clicks: Home first, Up or Left previous, Down or Right
        ''' next, End last, and Insert, Delete and Enter the further buttons; each click handler
        ''' picks the navigation type from the button's index.
        ''' </summary>
        Private Sub parentForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            ' * 0.8 Ctrl + Key is enabled.

            If e.Control = True Then

                Dim button As ToolBarButton = Nothing
                Select Case e.KeyCode
                    Case Keys.Home
                        e.Handled = True
                        button = toolBarButton101
                        toolBar1_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub

                    Case Keys.Up, Keys.Left
                        e.Handled = True
                        button = toolBarButton102
                        toolBar1_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub

                    Case Keys.Down, Keys.Right
                        e.Handled = True
                        button = toolBarButton201
                        toolBar2_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub

                    Case Keys.End
                        e.Handled = True
                        button = toolBarButton202
                        toolBar2_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub

                    Case Keys.Insert
                        e.Handled = True
                        button = toolBarButton204
                        toolBar2_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub

                    Case Keys.Delete
                        e.Handled = True
                        button = toolBarButton205
                        toolBar2_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub

                    Case Keys.Enter
                        e.Handled = True
                        button = toolBarButton206
                        ' Ctrl+Enter is followed by a KeyPress; the flag lets parentForm_KeyPress
                        ' swallow that character.
                        _keyCancelRequested = True
                        toolBar2_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(button))
                        Exit Sub
                End Select
            End If

        End Sub

        Private Sub parentForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' * 0.8 Ctrl + Key is enabled.

            If _keyCancelRequested = True Then
                ' Swallows only the single KeyPress that follows Ctrl+Enter, then clears the flag.
                e.Handled = True
                _keyCancelRequested = False
            End If

        End Sub

        'toolBar1 Event Handlers
        Private Sub toolBar1_ButtonClick( _
         ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick

            Dim navigateType As AwNavigateType

            ' Buttons are identified by their index in the toolbar, so reordering the buttons
            ' changes the mapping; any other index gives UpdateCurrentRow, which only saves the
            ' current row.
            Select Case toolBar1.Buttons.IndexOf(e.Button)
                Case 0
                    navigateType = AwNavigateType.MoveFirst
                Case 1
                    navigateType = AwNavigateType.MovePrevious
                Case Else
                    navigateType = AwNavigateType.UpdateCurrentRow
            End Select

            Me.Navigate(navigateType)
        End Sub

        'toolBar2 Event Handlers
        Private Sub toolBar2_ButtonClick( _
         ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles toolBar2.ButtonClick

            Dim navigateType As AwNavigateType

            ' Indexes 2, 6 and any others give UpdateCurrentRow, which only saves the current row.
            Select Case toolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    navigateType = AwNavigateType.MoveNext
                Case 1
                    navigateType = AwNavigateType.MoveLast
                Case 3
                    navigateType = AwNavigateType.Add
                Case 4
                    navigateType = AwNavigateType.Delete
                Case 5
                    navigateType = AwNavigateType.Update
                Case 7
                    navigateType = AwNavigateType.Sort
                    ' Flipped before Navigate so that sort reads the new state; navigateSub1 flips
                    ' it back if the save fails.
                    toolBarButton208.Pushed = Not toolBarButton208.Pushed
                Case Else
                    navigateType = AwNavigateType.UpdateCurrentRow
            End Select

            Me.Navigate(navigateType)
        End Sub

        'toolBar3 Event Handlers
        Private Sub toolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As ToolBarButtonClickEventArgs) Handles toolBar3.ButtonClick

            Dim navigateType As AwNavigateType

            Select Case toolBar3.Buttons.IndexOf(e.Button)
                Case 0
                    navigateType = AwNavigateType.Search
                Case 1
                    navigateType = AwNavigateType.ClearSearch
                Case Else
                    navigateType = AwNavigateType.UpdateCurrentRow
            End Select

            Me.Navigate(navigateType)

        End Sub

        'navigateListBox
        Private Sub navigateListBox_Enter(ByVal sender As Object, ByVal e As EventArgs)

            ' Captures the current item and list box scroll before the click changes the
            ' selection; navigateSub1 keeps these values for MoveByListBox.
            If _bmb IsNot Nothing AndAlso 0 < _bmb.Count Then
                _bmbCurrent = _bmb.Current
            Else
                _bmbCurrent = Nothing
            End If

            If _navigateListBox IsNot Nothing Then
                _navigateListBoxTopIndex = _navigateListBox.TopIndex
                _navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex
            End If
        End Sub

        Private Sub navigateListBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' The first half, NavigateRequested plus the save, runs at MouseDown; its result
            ' decides at MouseUp whether the second half runs.
            _listBoxNavigateResult = navigateSub1(AwNavigateType.MoveByListBox)
        End Sub

        Private Sub navigateListBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' A move cancelled at MouseDown, or whose save failed there, ends there as Uncompleted.
            If _dataBindingEnabled = True AndAlso _listBoxNavigateResult = AwNavigateResult.Completed Then
                navigateSub2(AwNavigateType.MoveByListBox)
            End If
            ' Labels are refreshed even when the second half is skipped, and focus leaves the list
            ' so the next click raises Enter again.
            UpdateInformation()
            textDummy.Focus()
        End Sub

        Private Sub navigateListBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
            If _navigateListBox IsNot Nothing Then
                ' Partly visible items count: a height of 100 with items 13 high gives 7.69,
                ' rounded up to 8.
                _navigateListBoxRowCount = CInt(Math.Ceiling(CSng(_navigateListBox.DisplayRectangle.Height) / CSng(_navigateListBox.ItemHeight)))
            End If
        End Sub

        'TextBox row number の event handlers
        Private Sub textRowNumber_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
         Handles textRowNumber.KeyDown

            ' Enter moves focus away, so the Leave handler runs the Move.
            If e.KeyCode = Keys.Enter Then
                textDummy.Focus()
            End If
        End Sub

        Private Sub textRowNumber_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
         Handles textRowNumber.KeyPress

            ' Stops the Enter character from reaching the text box.
            If e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = True
            End If
        End Sub

        Private Sub textRowNumber_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textRowNumber.Leave

            Dim i As Integer
            Dim hasOtherThanNumber As Boolean = False

            ' Any non-digit character, or empty text, resets the box to 1: "12a" becomes 1, while
            ' "3" moves to index 2.
            For i = 0 To textRowNumber.Text.Length - 1
                If Char.IsDigit(textRowNumber.Text, i) = False Then
                    hasOtherThanNumber = True

                End If
            Next

            If hasOtherThanNumber = True OrElse textRowNumber.Text.Length = 0 Then
                textRowNumber.Text = "1"
            End If

            ' Runs the full pipeline, so the current row is saved before moving.
            Me.Navigate(AwNavigateType.Move)

            Exit Sub

        End Sub


        'TextBox search の event handlers

        Private Sub textSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textSearch.KeyDown
            ' Moves focus off the search box, then searches as if the search button were clicked.
            If e.KeyCode = Keys.Enter Then
                textDummy.Focus()

                'Search execution by enter key in selchText command.  
                toolBar3_ButtonClick(Nothing, New ToolBarButtonClickEventArgs(toolBarButton301))
            End If
        End Sub

        Private Sub textSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
         Handles textSearch.KeyPress

            ' Stops the Enter character from reaching the search box.
            If e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = True
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)

            ' Scrolls the list box three items per wheel notch of 120: top 10 with delta -240
            ' becomes 16, and delta 120 gives 7. Integer division means a delta under 120 does not
            ' scroll, and the result is clamped to 0 through Count-1.
            If _navigateListBox IsNot Nothing Then
                Dim amount As Integer = _navigateListBox.TopIndex
                amount -= (e.Delta \ 120) * 3
                If amount < 0 Then
                    amount = 0
                ElseIf _bmb IsNot Nothing AndAlso _bmb.Count - 1 < amount Then
                    amount = _bmb.Count - 1
                End If
                _navigateListBox.TopIndex = amount
            End If

        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Internal result of updateCurrentRow: Conflicted covers both a remote change and a remote
        ''' delete, and NotFound means the view had no row to save.
        ''' </summary>
        Private Enum updateRowResult
            Succeeded = 0
            Failed = 1
            Unchanged = 2
            Conflicted = 3
            NotFound = 4
        End Enum

    End Class


End Namespace
