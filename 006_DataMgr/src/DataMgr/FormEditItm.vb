' Edits the rows of one item group in itmtbl, chosen by the group id given to the constructor,
' through a navigator control that binds a data view to a list box, three text boxes and an editor
' combo. On load the form loads common data and builds the query and bindings. It then restores
' its window layout and enables the detail controls only if rows exist. Before each navigation the
' handler stamps the editor and time, gives new rows their group and next id, and blocks deleting
' an item still referenced in psntbl.
Imports System.Windows.Forms
Imports System.ComponentModel

Imports Telsano.Utility
Imports Telsano.Setting
Imports Telsano.Data

Namespace DataMgr
Public Class FormEditItm

#Region " Declaration "

    ''' <summary>
    ''' Group id used to filter every query, pick the form title and pick the psntbl column checked
    ''' before a delete.
    ''' </summary>
    Private _itemGroupId As String
    Private _dv As DataView
    ''' <summary>
    ''' Set by comboData_Leave and cleared by the next search, which first saves the row.
    ''' </summary>
    Private _comboValueChanged As Boolean = False

#End Region

#Region " Constructor "

    Public Sub New(ByVal itemGroupId As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _itemGroupId = itemGroupId
    End Sub

#End Region

#Region " Private Method "

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function escapeSqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    Private Sub setupData()
        AppCommon.LoadCommonData()

        'Set ItemListDataView
        Dim _strSelect As String = "SELECT *, "
        ' Correlated subquery that fetches the row's editor name from group '101', exposed as
        ' x_itm_editor so it can be searched. The text comparison itm_id2 > '0' keeps only ids
        ' that sort after '0'.
        _strSelect += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = tblX.itm_editor_id) AS x_itm_editor "
        _strSelect += "FROM itmtbl AS tblX "
        _strSelect += "WHERE itm_id1 = '" & escapeSqlText(_itemGroupId) & "' AND itm_id2 > '0'"
        Me.awDbNavigate1.BindData(AppCommon.SrcFileName, "itmtbl", _strSelect)
        ' The view only exists after BindData, so every later step in this method depends on this
        ' order.
        _dv = Me.awDbNavigate1.View

        'Set Search ComoData
        Dim column As New DataColumn()
        column.ColumnName = "x_itm_filter"
        column.DataType = GetType(System.String)
        Dim strExpression As String = "itm_id2"
        strExpression += " + ' ' + ISNULL(itm_name1, '')"
        strExpression += " + ' ' + ISNULL(itm_sort, '')"
        strExpression += " + ' ' + ISNULL(x_itm_editor, '')"
        ' Joins id, name, sort key and editor name with spaces. ISNULL turns a null part into
        ' empty text so one null does not null the whole value, e.g. "00003 Red 10 " when no
        ' editor is set. It is the search column, so a search matches any of these parts.
        column.Expression = strExpression
        _dv.Table.Columns.Add(column)

        'Set Add DefaultValue & DataBind
        Me._dv.Table.Columns("itm_name1").DefaultValue = ""
        Me._dv.Table.Columns("itm_name2").DefaultValue = ""
        Me._dv.Table.Columns("itm_sort").DefaultValue = ""
        Me._dv.Table.Columns("itm_editor_id").DefaultValue = ""
        Me.awDbNavigate1.SearchColName = "x_itm_filter"
        Me.awDbNavigate1.SortText = "itm_sort, itm_name1"
        Me.awDbNavigate1.NavigateListBox = Me.listNavigate
        Me.listNavigate.DataSource = Me._dv
        Me.listNavigate.DisplayMember = "itm_name1"
        Me.textId.DataBindings.Add("Text", _dv, "itm_id2")
        Me.textName.DataBindings.Add("Text", _dv, "itm_name1")
        Me.textSort.DataBindings.Add("Text", _dv, "itm_sort")
        Me.textTimestamp.DataBindings.Add("Text", _dv, "itm_timestamp")
        Me.comboEditor.DataBindings.Add("SelectedValue", _dv, "itm_editor_id")

        'Set Editor DataSource
        Dim dvmComboData As New DataViewManager(AppCommon.CommonDs)
        ' Editor choices come from dtEditor in the common dataset; its itm_id2 is the value
        ' written into itm_editor_id.
        Me.comboEditor.DataSource = dvmComboData.CreateDataView(AppCommon.CommonDs.Tables("dtEditor"))
        Me.comboEditor.ValueMember = "itm_id2"
        Me.comboEditor.DisplayMember = "itm_name1"
    End Sub

    ''' <summary>
    ''' Takes the highest itm_id2 stored in the database for this group. If there is none, or it is
    ''' below 1, the result is 1; otherwise it is max plus one, padded to five digits, e.g. max
    ''' 00041 gives "00042".
    ''' </summary>
    Private Function getNewId() As String
        Dim _newId As Integer
        Dim _defaultId As Integer = 1

        Dim _db As New AwDbData(AppCommon.SrcFileName)
        Dim _strSelect As String = "SELECT MAX(itm_id2) "
        _strSelect += "FROM itmtbl "
        _strSelect += "WHERE itm_id1 = '" & escapeSqlText(_itemGroupId) & "'"
        Dim _obj As Object = _db.ExecuteScalar(_strSelect, True)
        If _obj Is DBNull.Value Then
            _newId = _defaultId
        Else
            Dim _maxId As Integer = Convert.ToInt32(_obj)
            If _maxId < _defaultId Then
                _newId = _defaultId
            Else
                _newId = _maxId + 1
            End If
        End If

        Return _newId.ToString("00000")
    End Function

    ''' <summary>
    ''' Returns True only when a current row exists, the count query returns a value and no psntbl
    ''' row references the item. Otherwise it returns False and shows a message when the item is in
    ''' use.
    ''' </summary>
    Private Function checkDataForDelete() As Boolean
        'Use AwDbData to check Constrant
        Dim _db As New AwDbData(AppCommon.SrcFileName)
        Dim _drv As DataRowView = Me.awDbNavigate1.CurrentRow
        If _drv Is Nothing Then
            Return False
        End If

        'Set strSelect For Constrant
        Dim _obj As Object
        Dim _strSelect As String
        Dim _strMessage As String
        Dim _colName As String = ""
        ' Groups 201, 202 and 203 map to the matching psntbl reference column.
        Select Case Me._itemGroupId
            Case "201"
                _colName = "psn_itm1_id"
            Case "202"
                _colName = "psn_itm2_id"
            Case "203"
                _colName = "psn_itm3_id"
        End Select

        Dim _itemId As String = _drv("itm_id2").ToString
        _strSelect = "SELECT COUNT(*) FROM psntbl WHERE " & _colName & " = '" & escapeSqlText(_itemId) & "'"
        _obj = _db.ExecuteScalar(_strSelect, True)

        If _obj Is Nothing Then
            Return False
        Else
            If Integer.Parse(_obj.ToString) = 0 Then
                'Not Constrant
                Return True
            Else
                'Constrant
                _strMessage = "Cannot delete this data because it is used.    "
                MessageBox.Show(_strMessage, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' With an empty view the split container is disabled and focus goes to the navigator, leaving
    ''' it as the way to add a row. Only exact TextBox and ComboBox types in Panel2 are toggled and
    ''' recoloured.
    ''' </summary>
    Private Sub setupControlsState()
        Dim _enabled As Boolean = True
        If Me._dv.Count = 0 Then
            _enabled = False
            Me.awDbNavigate1.Focus()
        End If
        Me.splitContainer1.Enabled = _enabled

        Dim ctl As Control
        For Each ctl In Me.splitContainer1.Panel2.Controls
            If ctl.GetType Is GetType(System.Windows.Forms.TextBox) OrElse _
                ctl.GetType Is GetType(System.Windows.Forms.ComboBox) Then
                ctl.Enabled = _enabled
                If _enabled Then
                    ctl.BackColor = System.Drawing.SystemColors.Window
                Else
                    ctl.BackColor = System.Drawing.SystemColors.Control
                End If
            End If
        Next
    End Sub

#End Region

#Region " Event - Form "

    'Form Load
    Private Sub FormEditItm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case _itemGroupId
            Case "201" : Me.Text = "Item 1"
            Case "202" : Me.Text = "Item 2"
            Case "203" : Me.Text = "Item 3"
        End Select
        setupData()

        Dim fs As New AwFormSetting
        fs.RestoreLocation(Me)
        fs.RestoreSize(Me)

        Dim ini As New AwIni
        Try
            ' Restores the splitter from the ini section named after the form, defaulting to the
            ' current value. A parse or range failure is swallowed, so the current distance stays.
            Me.splitContainer1.SplitterDistance _
                = Integer.Parse(ini.GetValue(Me.Name, "SplitterDistance", Me.splitContainer1.SplitterDistance.ToString))
        Catch
        End Try
        Me.splitContainer1.Panel2MinSize = 273

        setupControlsState()
    End Sub

    'FormClosing
    Private Sub FormEditItm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Commits pending edits to the current row; if that does not complete, closing is
        ' cancelled, but the window layout below is still saved.
        Dim _nr As AwNavigateResult = Me.awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow)
        If _nr = AwNavigateResult.Uncompleted Then
            e.Cancel = True
        End If

        Dim fs As New AwFormSetting
        fs.SaveLocation(Me)
        fs.SaveSize(Me)

        Dim ini As New AwIni
        ' Splitter distance is saved only in the Normal state, so a maximized layout is not
        ' stored.
        Select Case Me.WindowState
            Case FormWindowState.Normal
                ini.WriteValue(Me.Name, "SplitterDistance", Me.splitContainer1.SplitterDistance.ToString)
            Case Else
        End Select
    End Sub

    'Form Resize
    Private Sub FormEditItm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            ' Keeps panel 1 from collapsing below its minimum after a resize.
            If Me.splitContainer1.SplitterDistance <= Me.splitContainer1.Panel1MinSize Then
                Me.splitContainer1.SplitterDistance = Me.splitContainer1.Panel1MinSize
            End If
        End If
    End Sub

#End Region

#Region " Event - AwDbNavigate "


    'NavigateRequested
    Private Sub awDbNavigate1_NavigateRequested(ByVal sender As Object, ByVal e As Telsano.Data.AwNavigateRequestedEventArgs) Handles awDbNavigate1.NavigateRequested
        ' Every navigation stamps the current editor and time onto the current row; the time
        ' passes through GetDateTimeForDB and is converted back to a DateTime.
        e.CurrentRowModifyColsName = New String() {"itm_editor_id", "itm_timestamp"}
        e.CurrentRowModifyColsValue = New Object() {AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))}
        Select Case e.NavigateType
            Case AwNavigateType.Add
                e.NewRowModifyColsName = New String() {"itm_id1", "itm_id2", "itm_editor_id", "itm_timestamp"}
                ' New rows get this group id and the next free id, computed at the moment Add is
                ' requested.
                e.NewRowModifyColsValue = New Object() {_itemGroupId, getNewId(), AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))}
            Case AwNavigateType.Delete
                If Me.checkDataForDelete = False Then
                    e.Cancel = True
                End If
            Case AwNavigateType.Search
                ' After the combo has been left, the row is updated before searching so the chosen
                ' editor is stored before the position moves.
                If Me._comboValueChanged Then
                    Me.awDbNavigate1.Navigate(AwNavigateType.Update)
                    Me._comboValueChanged = False
                End If
            Case Else
                'Do nothing
        End Select
    End Sub

    'NavigateCompleted
    Private Sub awDbNavigate1_NavigateCompleted(ByVal sender As Object, ByVal e As Telsano.Data.AwNavigateCompletedEventArgs) Handles awDbNavigate1.NavigateCompleted
        setupControlsState()
        Select Case e.NavigateType
            Case AwNavigateType.Add
                Me.textName.Focus()
            Case Else
                'Nothing
        End Select
        ' A modification refreshes the common-data timestamp.
        If e.DataState = AwDataState.Modified Then
            AppCommon.UpdateCommonDataTimestamp()
        End If
    End Sub

#End Region

#Region " Event - Control "


    'ComboData - Leave
    Private Sub comboData_Leave(ByVal sender As Object, _
                                ByVal e As System.EventArgs)
        ' Aligns the combo with its matching item, then flags that the next search must save
        ' first.
        Telsano.Utility.AwControlUtility.SetComboBoxMatchingItem(CType(sender, ComboBox))
        Me._comboValueChanged = True
    End Sub

#End Region

End Class
End Namespace
