' Provides a search dialog with twenty filter controls on two pages of ten, and builds one row
' filter from them for the view passed to the constructor. The first page's filters are ANDed into
' a base condition. Each non-empty second-page filter is ANDed with that base, and those branches
' are ORed together. The result is assigned to the view's RowFilter only when the dialog closes
' with OK and every control validates. Each control's settings are persisted through AwIni in
' numbered memory slots. setupSearchControl must run before any other method touches the control
' array.
Imports System.Data.OleDb
Imports Telsano
Imports Telsano.Data
Imports Telsano.Setting

Namespace DataMgr
Partial Public Class FormDlgSearch

    ''' <summary>
    ''' The view taken from dbExData is the object whose RowFilter the Closing handler overwrites.
    ''' </summary>
    Public Sub New(ByVal dbExData As AwDbExData)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _dbExData = dbExData
        _dv = dbExData.View
    End Sub


#Region "Private member section"

    Private Const FILTER_COUNT As Integer = 20
    Private Const FILTER1_FIRST_INDEX As Integer = 0
    ''' <summary>
    ''' Indices 0 to 9 form the first page (base condition) and 10 to 19 the second page (OR
    ''' branches), matching the literal bounds used in getFilter and setupMarker.
    ''' </summary>
    Private Const FILTER2_FIRST_INDEX As Integer = 10
    Private _dbSearch(FILTER_COUNT - 1) As AwDbSearch
    Private _baseCondition As String
    Private _addedCondition() As String
    Private _dbExData As AwDbExData
    Private _dv As DataView

    ' Memory Index
    Private _memoryIndex As Integer = -1

    ''' <summary>
    ''' Gives all twenty controls the same sixteen searchable fields. Text fields pass two flags and
    ''' an IME mode. Lookup fields pass a view of a common table with display and value column
    ''' names.
    ''' </summary>
    Private Sub setupSearchControl()
        Dim dvm As New DataViewManager(CommonDs)

        _dbSearch(0) = awDbSearch0
        _dbSearch(1) = awDbSearch1
        _dbSearch(2) = awDbSearch2
        _dbSearch(3) = awDbSearch3
        _dbSearch(4) = awDbSearch4
        _dbSearch(5) = awDbSearch5
        _dbSearch(6) = awDbSearch6
        _dbSearch(7) = awDbSearch7
        _dbSearch(8) = awDbSearch8
        _dbSearch(9) = awDbSearch9
        _dbSearch(10) = awDbSearch10
        _dbSearch(11) = awDbSearch11
        _dbSearch(12) = awDbSearch12
        _dbSearch(13) = awDbSearch13
        _dbSearch(14) = awDbSearch14
        _dbSearch(15) = awDbSearch15
        _dbSearch(16) = awDbSearch16
        _dbSearch(17) = awDbSearch17
        _dbSearch(18) = awDbSearch18
        _dbSearch(19) = awDbSearch19

        For i As Integer = 0 To FILTER_COUNT - 1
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
            ' CreateDataView is called per control, so the twenty controls never share one view
            ' object.
            _dbSearch(i).AddItem("Item 1", "psn_itm1_id", False, dvm.CreateDataView(CommonDs.Tables("dtItm1")), "itm_name1", "itm_id2")
            _dbSearch(i).AddItem("Item 2", "psn_itm2_id", False, dvm.CreateDataView(CommonDs.Tables("dtItm2")), "itm_name1", "itm_id2")
            _dbSearch(i).AddItem("Item 3", "psn_itm3_id", False, dvm.CreateDataView(CommonDs.Tables("dtItm3")), "itm_name1", "itm_id2")
            _dbSearch(i).AddItem("Others", "psn_other", True, False, ImeMode.Off)
            _dbSearch(i).AddItem("Editor", "psn_editor_id", False, dvm.CreateDataView(CommonDs.Tables("dtEditor")), "itm_name1", "itm_id2")
        Next i
    End Sub

    Private Function getFilter() As String
        Dim a_ErrorExist As Boolean = True
        Dim _filter As String = ""
        Dim errorExist As Boolean
        Dim strMsg As String

        ' Validate the condition data
        errorExist = False
        ' Every control is checked before anything is built. Any entry error returns Nothing,
        ' which the Closing handler turns into a cancelled close.
        For i As Integer = 0 To FILTER_COUNT - 1
            If _dbSearch(i).EntryError = a_ErrorExist Then errorExist = True
        Next i
        If errorExist = True Then
            strMsg = "Entered search conditions are not right.    "
            MessageBox.Show(strMsg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If

        ' Combine the condition data
        _baseCondition = ""
        ' Only entries 10 to 19 are ever filled; entries 0 to 9 stay empty, so the later loops
        ' skip them.
        ReDim _addedCondition(FILTER_COUNT - 1)
        For i As Integer = 0 To FILTER_COUNT - 1
            _addedCondition(i) = ""
        Next i
        ' For example, with first-page filters A and B and second-page filters C (control 10) and
        ' D (control 12), the base is "A AND B" and the entries become C and D before the next
        ' loop prefixes the base.
        For i As Integer = 0 To FILTER_COUNT - 1
            If i <= 9 Then
                _baseCondition = getConnectedCondition(_baseCondition, _dbSearch(i).Filter)
            Else
                _addedCondition(i) = getConnectedCondition(_addedCondition(i), _dbSearch(i).Filter)
            End If
        Next i
        For i As Integer = 0 To FILTER_COUNT - 1
            If _addedCondition(i).Trim <> "" Then
                _addedCondition(i) = getConnectedCondition(_baseCondition, _addedCondition(i))
            End If
        Next i

        ' Build the optional condition data
        For i As Integer = 0 To FILTER_COUNT - 1
            If _addedCondition(i).Trim <> "" Then
                If _filter = "" Then
                    _filter = "(" + _addedCondition(i).Trim + ")"
                Else
                    _filter = _filter + " OR " + "(" + _addedCondition(i).Trim + ")"
                End If
            End If
        Next
        ' With no second-page filter the base stands alone. If both are empty, "" is returned and
        ' assigning it leaves the view unfiltered.
        If _filter = "" Then
            If _baseCondition <> "" Then
                _filter = "(" + _baseCondition + ")"
            End If
        End If

        Return _filter
    End Function

    ''' <summary>
    ''' Treats Nothing and whitespace-only text as empty and joins two non-empty conditions with
    ''' AND. For example, " x=1 " and "" yields "x=1".
    ''' </summary>
    Private Function getConnectedCondition(ByVal condition1 As String, ByVal condition2 As String) As String
        Dim _combinedCondition As String

        If condition1 Is Nothing Then condition1 = ""
        If condition2 Is Nothing Then condition2 = ""
        condition1 = condition1.Trim
        condition2 = condition2.Trim
        If condition1 <> "" AndAlso condition2 <> "" Then
            _combinedCondition = condition1 + " AND " + condition2
        ElseIf condition1 <> "" AndAlso condition2 = "" Then
            _combinedCondition = condition1
        ElseIf condition1 = "" AndAlso condition2 <> "" Then
            _combinedCondition = condition2
        Else
            _combinedCondition = ""
        End If

        Return _combinedCondition
    End Function

    Private Sub restoreSetting()
        Dim _ini As New AwIni

        ' Get memory index
        Try
            ' Any exception from parsing or selecting is swallowed. A parse failure leaves the
            ' index at -1, so the keys below are then read with a "-1-" prefix.
            If _memoryIndex = -1 Then
                _memoryIndex = Integer.Parse(_ini.GetValue(Me.Name, "Memory", "0"))
                comboMemory.SelectedIndex = _memoryIndex
            End If
        Catch
            ' EMPTY CODE BLOCK : Exception prevention
        End Try
        ' Get search control settings
        For i As Integer = 0 To FILTER_COUNT - 1
            ' Keys combine the slot index and the control's Name, e.g. slot 2 gives "2-" followed
            ' by the name. A missing key yields "", the default passed here.
            _dbSearch(i).SettingText = _ini.GetValue(Me.Name, _memoryIndex.ToString + "-" + _dbSearch(i).Name, "")
        Next i
    End Sub

    ''' <summary>
    ''' Writes under the current _memoryIndex, so callers must save before changing the index or the
    ''' data lands in the wrong slot.
    ''' </summary>
    Private Sub saveSetting()
        Dim _ini As New AwIni

        ' Set memory index
        _ini.WriteValue(Me.Name, "Memory", _memoryIndex.ToString)
        ' Set search control settings
        For i As Integer = 0 To FILTER_COUNT - 1
            _ini.WriteValue(Me.Name, _memoryIndex.ToString + "-" + _dbSearch(i).Name, _dbSearch(i).SettingText)
        Next i
    End Sub

    ''' <summary>
    ''' Shows each page's marker when at least one control on that page has a non-empty filter. An
    ''' exception keeps whatever flags were set before it.
    ''' </summary>
    Private Sub setupMarker()
        Dim existFilter1 As Boolean = False
        Dim existFilter2 As Boolean = False

        Try
            For i As Integer = 0 To 9
                If _dbSearch(i).Filter <> "" Then
                    existFilter1 = True
                    Exit For
                End If
            Next
            For i As Integer = FILTER2_FIRST_INDEX To 19
                If _dbSearch(i).Filter <> "" Then
                    existFilter2 = True
                    Exit For
                End If
            Next
        Catch
            ' EMPTY CODE BLOCK : Exception prevention
        End Try
        labelMarker1.Visible = existFilter1
        labelMarker2.Visible = existFilter2
    End Sub

#End Region


#Region " Event procedure section"

    Private Sub FormDlgSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LOAD common data.
        LoadCommonData()

        ' SETUP controls
        setupSearchControl()

        ' SETUP memory combo
        For i As Integer = 0 To FILTER_COUNT - 1
            Dim index As Integer = i + 1
            ' Items must exist before restoreSetting sets SelectedIndex. Slots are labelled 01 to
            ' 20 and their count follows FILTER_COUNT.
            comboMemory.Items.Add(index.ToString("00"))
        Next i

        ' RESTORE control settings.
        restoreSetting()

        ' SETUP marker
        setupMarker()
    End Sub

    Private Sub FormDlgSearch_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' SAVE control settings.
        saveSetting()

        ' IF DialogResult is OK, THEN set the search filter.
        If Me.DialogResult = DialogResult.OK Then
            Dim _filter As String

            _filter = getFilter()
            ' Nothing signals a validation failure, already reported to the user, so cancelling
            ' keeps the dialog open for correction.
            If _filter IsNot Nothing Then
                ' SET the search filter.
                _dv.RowFilter = _filter
            Else
                ' Cancel the close event
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub radioPageChange1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioPageChange1.CheckedChanged
        panelSearch1.Visible = radioPageChange1.Checked
        ' The markers are refreshed so the page indicators stay current after switching pages.
        setupMarker()
    End Sub

    Private Sub buttonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClear.Click
        ' Clears both pages, including the hidden one, before the markers are recomputed.
        For i As Integer = 0 To FILTER_COUNT - 1
            _dbSearch(i).Clear()
        Next i
        setupMarker()
    End Sub

    ''' <summary>
    ''' Saves the outgoing slot, switches the index, then loads the new slot into the controls, so
    ''' this order must be kept.
    ''' </summary>
    Private Sub comboMemory_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboMemory.SelectionChangeCommitted
        Cursor.Current = Cursors.WaitCursor
        ' SAVE control settings.
        saveSetting()

        ' Refresh memory index
        _memoryIndex = comboMemory.SelectedIndex

        ' RESTORE control settings.
        restoreSetting()

        ' SETUP marker
        setupMarker()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
End Namespace
