' Builds a DataView row filter from twenty search-row controls and applies it to the view of the
' data object passed to the constructor. Rows 0–9 form a base page and rows 10–19 an additional
' page. Load gives every row the same field list, then fills the rows from the ini slot chosen in
' the memory combo. Closing first saves the rows under the current slot, then, on OK, builds the
' filter and cancels the close if any row reports an entry error. Changing the memory slot saves
' the old slot before loading the new one.
Option Strict On
Option Explicit On 
Imports Telsano.Setting

Public Class FormDlgSearch
    Inherits System.Windows.Forms.Form

    Private Const FILTER_COUNT As Integer = 20
    Private Const FILTER1_FIRST_INDEX As Integer = 0
    Private Const FILTER2_FIRST_INDEX As Integer = 10
    ''' <summary>
    ''' Sized by FILTER_COUNT. Filled in setupSearchControl and indexed 0–19 everywhere else.
    ''' </summary>
    Private _dbSearch(FILTER_COUNT - 1) As Telsano.Data.AwDbSearch
    ''' <summary>
    ''' AND of all non-empty base-page filters. Rebuilt on each getFilter call.
    ''' </summary>
    Private _baseCondition As String
    ''' <summary>
    ''' One entry per row index. Only indexes 10–19 ever receive text; each becomes its own OR
    ''' branch of the final filter.
    ''' </summary>
    Private _addedCondition() As String
    Private _dbExData As Telsano.Data.AwDbExData
    Private _dv As DataView
    ''' <summary>
    ''' -1 means the slot has not yet been read from the ini file. restoreSetting reads the stored
    ''' "Memory" key only in that state.
    ''' </summary>
    Private _memoryIndex As Integer = -1

    '====================================================
    ' Method : Constructor
    '====================================================
    Public Sub New(ByVal dbExData As Telsano.Data.AwDbExData)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加してください。
        _dbExData = dbExData
        ' The filter built on OK is written to this view's RowFilter.
        _dv = dbExData.View
    End Sub

    '====================================================
    ' Method : 検索項目の設定
    '====================================================
    Private Sub setupSearchControl()
        ' Each lookup item below gets its own DataView over a table of AppCommon.CommonDs, created
        ' through this manager.
        Dim dvm As DataViewManager = New DataViewManager(AppCommon.CommonDs)

        _dbSearch(0) = Me.awDbSearch0
        _dbSearch(1) = Me.awDbSearch1
        _dbSearch(2) = Me.awDbSearch2
        _dbSearch(3) = Me.awDbSearch3
        _dbSearch(4) = Me.awDbSearch4
        _dbSearch(5) = Me.awDbSearch5
        _dbSearch(6) = Me.awDbSearch6
        _dbSearch(7) = Me.awDbSearch7
        _dbSearch(8) = Me.awDbSearch8
        _dbSearch(9) = Me.awDbSearch9
        _dbSearch(10) = Me.awDbSearch10
        _dbSearch(11) = Me.awDbSearch11
        _dbSearch(12) = Me.awDbSearch12
        _dbSearch(13) = Me.awDbSearch13
        _dbSearch(14) = Me.awDbSearch14
        _dbSearch(15) = Me.awDbSearch15
        _dbSearch(16) = Me.awDbSearch16
        _dbSearch(17) = Me.awDbSearch17
        _dbSearch(18) = Me.awDbSearch18
        _dbSearch(19) = Me.awDbSearch19

        ' Every row gets the same field list in the same order, so the rows on both pages offer
        ' identical choices.
        For i As Integer = 0 To 19
            _dbSearch(i).AddItem("ID", "x_psn_id", True, True, ImeMode.Off)
            _dbSearch(i).AddItem("Name", "psn_name1", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Nickname", "psn_name2", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Zip Code", "psn_zip", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Address", "x_psn_address", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Phone 1", "psn_phone1", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Phone 2", "psn_phone2", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Phone 3", "psn_phone3", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("E-mail 1", "psn_mail1", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("E-mail 2", "psn_mail2", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Web", "psn_website", True, False, ImeMode.Off)

            ' The lookup items take a data view and two column names instead of the text-entry
            ' arguments and IME mode used by the other items.
            _dbSearch(i).AddItem("Item 1", "psn_itm1_id", False, _
                                 dvm.CreateDataView(AppCommon.CommonDs.Tables("dtItm1")), "itm_name1", "itm_id2")
            _dbSearch(i).AddItem("Item 2", "psn_itm2_id", False, _
                                 dvm.CreateDataView(AppCommon.CommonDs.Tables("dtItm2")), "itm_name1", "itm_id2")
            _dbSearch(i).AddItem("Item 3", "psn_itm3_id", False, _
                                 dvm.CreateDataView(AppCommon.CommonDs.Tables("dtItm3")), "itm_name1", "itm_id2")
            _dbSearch(i).AddItem("Others", "psn_other", True, False, ImeMode.Off)

            _dbSearch(i).AddItem("Editor", "psn_editor_id", False, _
                                 dvm.CreateDataView(AppCommon.CommonDs.Tables("dtEditor")), "itm_name1", "itm_id2")
        Next
    End Sub
    '====================================================
    ' Method : フィルタの作成
    '====================================================
    Private Function getFilter() As String
        Dim retStr As String
        Dim errFlg As Boolean
        Dim message As String

        retStr = ""
        errFlg = False
        ' All twenty rows are checked before any filter is built. One bad row rejects the whole
        ' search.
        For i As Integer = 0 To 19
            If _dbSearch(i).EntryError Then
                errFlg = True
            End If
        Next

        If errFlg Then
            message = "Entered search conditions are not right.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Nothing, not an empty string, signals an error to FormClosing, which then cancels
            ' the close.
            Return Nothing
        End If

        _baseCondition = ""
        ' Reallocated on each call, so nothing from an earlier OK attempt remains.
        ReDim _addedCondition(19)
        For i As Integer = 0 To 19
            _addedCondition(i) = ""
        Next
        For i As Integer = 0 To 19
            If (i <= 9) Then
                _baseCondition = Me.getConnectedCondition(_baseCondition, _dbSearch(i).Filter)
            Else
                _addedCondition(i) = Me.getConnectedCondition(_addedCondition(i), _dbSearch(i).Filter)
            End If
        Next
        ' Each non-empty additional row is prefixed with the whole base condition. Example: base
        ' rows give "A" and "B", and rows 10 and 12 give "C" and "D". The branches become "A AND B
        ' AND C" and "A AND B AND D".
        For i As Integer = 0 To 19
            If (_addedCondition(i).Trim() <> "") Then
                _addedCondition(i) = Me.getConnectedCondition(_baseCondition, _addedCondition(i))
            End If
        Next
        ' Continuing the example, the result is "(A AND B AND C) OR (A AND B AND D)". Empty
        ' additional rows add no branch.
        For i As Integer = 0 To 19
            If (_addedCondition(i).Trim() <> "") Then
                If (retStr = "") Then
                    retStr = "(" + _addedCondition(i).Trim() + ")"
                Else
                    retStr = retStr + " OR " + "(" + _addedCondition(i).Trim() + ")"
                End If
            End If
        Next
        ' Used only when no additional row is set. Example: base "A AND B" gives "(A AND B)". With
        ' no conditions at all, the result is an empty string.
        If (retStr = "") AndAlso (_baseCondition <> "") Then
            retStr = "(" + _baseCondition + ")"
        End If
        Return retStr

    End Function
    '====================================================
    ' Method : 条件の接続
    '====================================================
    Private Function getConnectedCondition(ByVal condition1 As String, ByVal condition2 As String) As String
        ' Nothing counts as an empty condition, so callers can pass a row's Filter directly.
        If (condition1 Is Nothing) Then
            condition1 = ""
        End If
        If (condition2 Is Nothing) Then
            condition2 = ""
        End If
        condition1 = condition1.Trim()
        condition2 = condition2.Trim()

        ' Both sides are trimmed first, so a whitespace-only side is dropped rather than producing
        ' a dangling " AND ".
        If (condition1 <> "") AndAlso (condition2 <> "") Then
            Return (condition1 + " AND " + condition2)
        ElseIf (condition1 <> "") AndAlso (condition2 = "") Then
            Return condition1
        ElseIf (condition1 = "") AndAlso (condition2 <> "") Then
            Return condition2
        Else
            Return ""
        End If
    End Function
    '====================================================
    ' Method : 設定の読込
    '====================================================
    Private Sub restoreSetting()
        Dim ini As AwIni = New AwIni()

        Try
            ' The stored slot is read only on first load. Later calls keep the slot the combo
            ' already set.
            If (Me._memoryIndex = -1) Then
                Me._memoryIndex = Integer.Parse(ini.GetValue(Me.Name, "Memory", "0"))
                Me.comboMemory.SelectedIndex = Me._memoryIndex
            End If
        Catch

        End Try
        For i As Integer = 0 To 19
            ' Row keys combine slot and control name, as "<slot>-<row name>". Each slot therefore
            ' keeps separate texts for all twenty rows. A missing key yields an empty row.
            Me._dbSearch(i).SettingText = ini.GetValue(Me.Name, Me._memoryIndex.ToString() + "-" + _
                                                        Me._dbSearch(i).Name, "")
        Next
    End Sub
    '====================================================
    ' Method : 設定の書込
    '====================================================
    Private Sub saveSetting()
        Dim ini As AwIni = New AwIni()

        ' Stores the current slot so the next load starts from it.
        ini.WriteValue(Me.Name, "Memory", Me._memoryIndex.ToString())
        For i As Integer = 0 To 19
            ini.WriteValue(Me.Name, Me._memoryIndex.ToString() + "-" + Me._dbSearch(i).Name, _
                           Me._dbSearch(i).SettingText)
        Next
    End Sub
    '====================================================
    ' Method : マークの設定
    '====================================================
    Private Sub setupMarker()
        Dim condition1 As Boolean = False
        Dim condition2 As Boolean = False

        Try
            ' Each marker shows whether its page has at least one non-empty filter. The scan stops
            ' at the first row found.
            For i As Integer = 0 To 9
                If (Me._dbSearch(i).Filter <> "") Then
                    condition1 = True
                    Exit For
                End If
            Next
            For i As Integer = 10 To 19
                If (Me._dbSearch(i).Filter <> "") Then
                    condition2 = True
                    Exit For
                End If
            Next

        Catch

        End Try
        Me.labelMarker1.Visible = condition1
        Me.labelMarker2.Visible = condition2
    End Sub

#Region "Event"
    '====================================================
    ' Method : フォームロード
    '==================================================== 
    Private Sub FormDlgSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before setupSearchControl, which reads tables from AppCommon.CommonDs.
        AppCommon.LoadCommonData()

        setupSearchControl()
        For i As Integer = 0 To 19
            ' Combo index i shows as i+1 with two digits ("01" to "20"). The selected index is
            ' used directly as the slot number.
            Me.comboMemory.Items.Add((i + 1).ToString("00"))
        Next
        ' Needs the combo items added above, because it sets comboMemory.SelectedIndex.
        restoreSetting()
        setupMarker()
    End Sub
    '====================================================
    ' Method : フォームクロ－ズ
    '==================================================== 
    Private Sub FormDlgSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim filter As String

        ' Runs whatever the dialog result, so rows are persisted even when the dialog is
        ' cancelled.
        saveSetting()
        If (DialogResult = DialogResult.OK) Then
            filter = getFilter()
            If (filter IsNot Nothing) Then
                ' An empty filter string is also assigned here, which removes any earlier filter
                ' from the view.
                _dv.RowFilter = filter
            Else
                ' Keeps the dialog open so the user can correct the rows.
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub radioPageChange1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioPageChange1.CheckedChanged
        ' Toggles the base page's panel. The markers are recomputed to reflect the current rows.
        panelSearch1.Visible = Me.radioPageChange1.Checked
        Me.setupMarker()
    End Sub
    Private Sub buttonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClear.Click
        'クリアボタンをクリック
        For i As Integer = 0 To 19
            ' Clears all twenty rows on both pages, not just the visible page.
            _dbSearch(i).Clear()
        Next
        Me.setupMarker()

    End Sub
    Private Sub comboMemory_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboMemory.SelectionChangeCommitted
        Cursor.Current = Cursors.WaitCursor

        ' Saving must come before changing _memoryIndex, or the current rows would be written
        ' under the newly selected slot.
        saveSetting()
        Me._memoryIndex = Me.comboMemory.SelectedIndex
        restoreSetting()
        setupMarker()

        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
