' Edits person records from psntbl through a navigator control that binds one data view to the
' list, text boxes and combo boxes. On load, shared lookup data is loaded and the query is bound.
' Computed columns for the ID, the address and a search string are added to the table, and then
' controls are bound and enabled to match the row count. Each navigator request stamps the current
' row with the editor ID and a timestamp, and Add also supplies a new ID pair. The toolbar, the
' preview menus and closing all commit the current row first and stop if that fails.
Imports System.IO
Imports System.Text
Imports Telsano.Data
Imports Telsano.IO
Imports Telsano.Setting
Imports Telsano.Utility

Namespace DataMgr
Public Class FormEditPsn

#Region " Win Form Designer Generated Code "

    ''' <summary>
    ''' The navigator's view, captured after binding in setupData. Its Table receives the computed
    ''' columns, its rows feed the CSV export, and its RowFilter is passed to the preview forms.
    ''' </summary>
    Private _dv As DataView
    ''' <summary>
    ''' Set when an item combo loses focus. The next Search request uses it to force an Update
    ''' before searching, then clears it.
    ''' </summary>
    Private _comboValueChanged As Boolean = False

    Public Sub New()
        MyBase.New()

        'The call to Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Private Procedures "

    Private Sub setupData()
        AppCommon.LoadCommonData()

        Dim tableSql As String
        ' Each subquery looks up itmtbl by a fixed itm_id1 code and the row's own item ID,
        ' returning the display name or the sort value. A row with no match gets null, which the
        ' ISNULL calls in the filter expression below turn into ''.
        tableSql = "SELECT *, "
        tableSql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, "
        tableSql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, "
        tableSql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, "
        tableSql &= "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, "
        tableSql &= "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, "
        tableSql &= "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, "
        tableSql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor "
        tableSql &= "FROM psntbl"
        awDbNavigate1.BindData(AppCommon.SrcFileName, "psntbl", tableSql)
        ' Taken only after BindData, because the view exists only once the navigator has loaded
        ' the query.
        _dv = awDbNavigate1.View

        Dim colId As DataColumn
        colId = New DataColumn
        colId.ColumnName = "x_psn_id"
        colId.DataType = GetType(String)
        Dim colIdExp As String
        ' Joins the two ID parts with a dash, e.g. psn_id1 "7" and psn_id2 "00042" give "7-00042".
        colIdExp = "psn_id1 + '-' + psn_id2"
        colId.Expression = colIdExp
        _dv.Table.Columns.Add(colId)

        Dim colAddress As DataColumn
        colAddress = New DataColumn
        colAddress.ColumnName = "x_psn_address"
        colAddress.DataType = GetType(String)
        Dim colAddressExp As String
        ' ISNULL keeps one missing address part from making the whole combined address null.
        colAddressExp = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')"
        colAddress.Expression = colAddressExp
        _dv.Table.Columns.Add(colAddress)

        Dim col As DataColumn
        col = New DataColumn
        col.ColumnName = "x_psn_filter"
        col.DataType = GetType(String)
        Dim colfilterexp As String
        ' Builds one space-separated string of every searchable field, later used as the
        ' navigator's SearchColName. It refers to x_psn_id and to the x_psn_itm and x_psn_editor
        ' lookup columns, so it must be added after x_psn_id and rely on the query's aliases.
        colfilterexp = "x_psn_id"
        colfilterexp &= " + ' ' + ISNULL(psn_name1, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_name2, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_zip, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_address1, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_address2, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_phone1, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_phone2, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_phone3, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_mail1, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_mail2, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_website, '')"
        colfilterexp &= " + ' ' + ISNULL(x_psn_itm1, '')"
        colfilterexp &= " + ' ' + ISNULL(x_psn_itm2, '')"
        colfilterexp &= " + ' ' + ISNULL(x_psn_itm3, '')"
        colfilterexp &= " + ' ' + ISNULL(psn_other, '')"
        colfilterexp &= " + ' ' + ISNULL(x_psn_editor, '')"
        col.Expression = colfilterexp
        _dv.Table.Columns.Add(col)

        ' Defaults give newly added rows empty strings instead of nulls for the bound text fields.
        ' The three item IDs default to "0", and the editor ID defaults to "".
        _dv.Table.Columns("psn_name1").DefaultValue = ""
        _dv.Table.Columns("psn_name2").DefaultValue = ""
        _dv.Table.Columns("psn_zip").DefaultValue = ""
        _dv.Table.Columns("psn_address1").DefaultValue = ""
        _dv.Table.Columns("psn_address2").DefaultValue = ""
        _dv.Table.Columns("psn_phone1").DefaultValue = ""
        _dv.Table.Columns("psn_phone2").DefaultValue = ""
        _dv.Table.Columns("psn_phone3").DefaultValue = ""
        _dv.Table.Columns("psn_mail1").DefaultValue = ""
        _dv.Table.Columns("psn_mail2").DefaultValue = ""
        _dv.Table.Columns("psn_website").DefaultValue = ""
        _dv.Table.Columns("psn_itm1_id").DefaultValue = "0"
        _dv.Table.Columns("psn_itm2_id").DefaultValue = "0"
        _dv.Table.Columns("psn_itm3_id").DefaultValue = "0"
        _dv.Table.Columns("psn_other").DefaultValue = ""
        _dv.Table.Columns("psn_editor_id").DefaultValue = ""

        awDbNavigate1.SearchColName = "x_psn_filter"
        ' Sorts by name first, then by the combined ID, which breaks ties between equal names.
        awDbNavigate1.SortText = "psn_name1, x_psn_id"

        ' The list uses the same _dv as every field binding, so selecting a list entry moves all
        ' bound controls to that row.
        awDbNavigate1.NavigateListBox = listNavigate
        listNavigate.DataSource = _dv
        listNavigate.DisplayMember = "psn_name1"

        textId.DataBindings.Add("Text", _dv, "x_psn_id")

        textName1.DataBindings.Add("Text", _dv, "psn_name1")
        textName2.DataBindings.Add("Text", _dv, "psn_name2")
        textZip.DataBindings.Add("Text", _dv, "psn_zip")
        textAddress1.DataBindings.Add("Text", _dv, "psn_address1")
        textAddress2.DataBindings.Add("Text", _dv, "psn_address2")
        textTelephone1.DataBindings.Add("Text", _dv, "psn_phone1")
        textTelephone2.DataBindings.Add("Text", _dv, "psn_phone2")
        textTelephone3.DataBindings.Add("Text", _dv, "psn_phone3")
        textMail1.DataBindings.Add("Text", _dv, "psn_mail1")
        textMail2.DataBindings.Add("Text", _dv, "psn_mail2")
        textWeb.DataBindings.Add("Text", _dv, "psn_website")
        textOther.DataBindings.Add("Text", _dv, "psn_other")
        textTimestamp.DataBindings.Add("Text", _dv, "psn_timestamp")

        ' SelectedValue is bound to the stored ID columns and matched against each combo's
        ' ValueMember itm_id2. The combo sources are set after these bindings.
        comboItem1.DataBindings.Add("SelectedValue", _dv, "psn_itm1_id")
        comboItem2.DataBindings.Add("SelectedValue", _dv, "psn_itm2_id")
        comboItem3.DataBindings.Add("SelectedValue", _dv, "psn_itm3_id")
        comboEditor.DataBindings.Add("SelectedValue", _dv, "psn_editor_id")

        Dim dvManager As DataViewManager
        ' Each combo gets its own view from the manager, so moving in one lookup list does not
        ' move the others.
        dvManager = New DataViewManager(AppCommon.CommonDs)

        comboItem1.DataSource = dvManager.CreateDataView(AppCommon.CommonDs.Tables("dtItm1"))
        comboItem1.ValueMember = "itm_id2"
        comboItem1.DisplayMember = "itm_name1"
        comboItem2.DataSource = dvManager.CreateDataView(AppCommon.CommonDs.Tables("dtItm2"))
        comboItem2.ValueMember = "itm_id2"
        comboItem2.DisplayMember = "itm_name1"
        comboItem3.DataSource = dvManager.CreateDataView(AppCommon.CommonDs.Tables("dtItm3"))
        comboItem3.ValueMember = "itm_id2"
        comboItem3.DisplayMember = "itm_name1"
        comboEditor.DataSource = dvManager.CreateDataView(AppCommon.CommonDs.Tables("dtEditor"))
        comboEditor.ValueMember = "itm_id2"
        comboEditor.DisplayMember = "itm_name1"
    End Sub

    ''' <summary>
    ''' Returns the next psn_id2 for the current editor as five zero-padded digits. With a maximum
    ''' of "00041" the result is "00042". No rows (DBNull) or a maximum below 1 gives "00001".
    ''' </summary>
    Private Function getNewId() As String
        Dim newId As Integer = 1
        Dim db As New AwDbData(AppCommon.SrcFileName)
        Dim sql As String
        sql = "SELECT MAX(psn_id2) "
        sql &= "FROM psntbl "
        ' Doubling single quotes lets the editor ID sit inside the SQL string literal.
        sql &= "WHERE psn_id1 = '" & AppCommon.EditorId.ToString.Replace("'", "''") & "'"
        Dim maxIdObj As Object
        maxIdObj = db.ExecuteScalar(sql, True)
        If maxIdObj Is System.DBNull.Value Then
            Return newId.ToString("00000")
        End If

        Dim maxId As Integer = Convert.ToInt32(maxIdObj)
        If (maxId < newId) Then
            Return newId.ToString("00000")
        Else
            Return (maxId + 1).ToString("00000")
        End If
    End Function

    Private Function checkDataForDelete() As Boolean
        'Insert check code 
        Return True
    End Function

    ''' <summary>
    ''' Writes a header from colsLabel and then one line per row of _dv, so only rows passing the
    ''' view's filter are written, in its sort order. colsName and colsLabel are paired by position.
    ''' Each value is quoted, CRLF and tab become spaces, and quotes are doubled, so He said "hi"
    ''' becomes "He said ""hi""".
    ''' </summary>
    Private Overloads Sub csvOut(ByVal colsName() As String, ByVal colsLabel() As String)
        If _dv.Count = 0 Then
            Dim msg As String = "Target data do not exist.    "
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim outFileName As String
        outFileName = AwFileDialog.GetSaveFileName("Output File Name", "", "", "CSV File (*.csv)|*.csv")
        ' An empty name means the save dialog was cancelled.
        If outFileName = "" Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Encoding.Default writes in the system's ANSI code page, and the False argument
        ' overwrites any existing file.
        Dim outFile As New StreamWriter(outFileName, False, Encoding.Default)
        Try
            Dim line As String
            line = ""
            Dim i, j As Integer
            For j = 0 To colsLabel.Length - 1
                Dim str As String = colsLabel(j)
                str = str.Replace(ControlChars.CrLf, " ")
                str = str.Replace(ControlChars.Tab, " ")
                str = str.Replace(ControlChars.Quote, """""")
                If line <> "" Then
                    line &= ","
                End If
                line &= """" & str & """"
            Next
            outFile.WriteLine(line)

            For i = 0 To _dv.Count - 1
                line = ""
                For j = 0 To colsName.Length - 1
                    Dim str As String = _dv.Item(i)(colsName(j)).ToString()
                    str = str.Replace(ControlChars.CrLf, " ")
                    str = str.Replace(ControlChars.Tab, " ")
                    str = str.Replace(ControlChars.Quote, """""")
                    If line <> "" Then
                        line &= ","
                    End If
                    line &= """" & str & """"
                Next
                outFile.WriteLine(line)
            Next
        Finally
            outFile.Close()

            Cursor.Current = Cursors.Default
        End Try
        Dim message As String = "Completed the output.    "
        MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Enables or disables editing to match the view's row count. Focus moves to the navigator when
    ''' empty so it does not stay on a control about to be disabled.
    ''' </summary>
    Private Sub setupControlsState()
        Dim isEnabled As Boolean = True
        If _dv.Count = 0 Then
            isEnabled = False
            awDbNavigate1.Focus()
        End If

        panel1.Enabled = isEnabled

        Dim ctrl As Control
        For Each ctrl In panel3.Controls
            ' Exact type checks match only plain TextBox and ComboBox controls placed directly in
            ' panel3, not subclasses or controls nested deeper.
            If ctrl.GetType Is GetType(TextBox) OrElse ctrl.GetType Is GetType(ComboBox) Then
                ctrl.Enabled = isEnabled
                If isEnabled Then
                    ctrl.BackColor = SystemColors.Window
                Else
                    ctrl.BackColor = SystemColors.Control
                End If
            End If
        Next
    End Sub

    Private Sub setupControlsState2()
        ' Edition names other than the two listed leave every button enabled.
        Select Case AppValue.EditionName
            Case "Light Edition"
                toolBarButton2.Enabled = False
                toolBarButton3.Enabled = False
                toolBarButton4.Enabled = False
                buttonGetZip.Enabled = False
                buttonGetAddress.Enabled = False
                buttonMail1.Enabled = False
                buttonMail2.Enabled = False
                buttonWeb.Enabled = False
            Case "Standard Edition"
                toolBarButton2.Enabled = False
                toolBarButton3.Enabled = False
        End Select
        ' The zip and address buttons are hidden in every edition.
        buttonGetZip.Visible = False
        buttonGetAddress.Visible = False
    End Sub

#End Region

#Region " Events Handled "

    Private Sub FormEditPsn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppCommon.LoadCommonData()
        ' setupData must run before setupControlsState below, which reads _dv.
        setupData()

        Dim setting As New AwFormSetting()
        setting.RestoreLocation(Me)
        setting.RestoreSize(Me)

        Dim ini As New AwIni()
        Try
            ' A missing or unparsable stored width leaves the designer width unchanged.
            panel2.Width = Integer.Parse(ini.GetValue(Me.Name, "Panel2Width", panel2.Width.ToString))
        Catch
            'Nop 
        End Try

        setupControlsState()
        setupControlsState2()

    End Sub

    Private Sub FormEditPsn_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Commits pending edits. If the commit does not complete, closing is cancelled, but
        ' location, size and width are still saved below.
        Dim result As AwNavigateResult = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow)
        If (result = AwNavigateResult.Uncompleted) Then
            e.Cancel = True
        End If

        Dim setting As New AwFormSetting()
        setting.SaveLocation(Me)
        setting.SaveSize(Me)

        Dim ini As New AwIni()
        ' Only the normal-state width is saved, so a maximized layout does not overwrite the
        ' restored one.
        If Me.WindowState = FormWindowState.Normal Then
            ini.WriteValue(Me.Name, "Panel2Width", panel2.Width.ToString)
        End If

    End Sub

    Private Sub FormEditPsn_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            ' Keeps the list panel at least as wide as the splitter's minimum whenever the window
            ' is visible.
            If Me.panel2.Width <= splitter1.MinSize Then
                Me.panel2.Width = splitter1.MinSize
            End If
        End If
    End Sub

    Private Sub awDbNavigate1_NavigateRequested( _
            ByVal sender As System.Object, _
            ByVal e As Telsano.Data.AwNavigateRequestedEventArgs _
            ) Handles awDbNavigate1.NavigateRequested

        ' These values are applied to the current row on every navigation type, recording who
        ' touched it last and when. The DB-formatted time is converted back to a DateTime.
        e.CurrentRowModifyColsName = New String() {"psn_editor_id", "psn_timestamp"}
        e.CurrentRowModifyColsValue = New Object() {AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))}

        Select Case e.NavigateType
            Case AwNavigateType.Add
                Dim colNames() As String
                Dim colValues() As Object
                ' A new row's first ID part is the editor ID, and the second is the next number
                ' from getNewId for that editor.
                colNames = New String() {"psn_id1", "psn_id2", "psn_editor_id", "psn_timestamp"}
                colValues = New Object() {AppCommon.EditorId, getNewId, AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))}
                e.NewRowModifyColsName = colNames
                e.NewRowModifyColsValue = colValues
                Exit Select
            Case AwNavigateType.Delete
                If Not checkDataForDelete() Then
                    e.Cancel = True
                    Exit Select
                End If
            Case AwNavigateType.Search
                ' Item combos can change the row only on focus loss, so the pending change is
                ' pushed as an Update before the search replaces the view.
                If _comboValueChanged = True Then
                    Me.awDbNavigate1.Navigate(AwNavigateType.Update)
                    _comboValueChanged = False
                End If
        End Select
    End Sub

    Private Sub awDbNavigate1_NavigateCompleted( _
            ByVal sender As System.Object, _
            ByVal e As Telsano.Data.AwNavigateCompletedEventArgs _
            ) Handles awDbNavigate1.NavigateCompleted

        ' Any navigation can change the row count, for example deleting the last row, so the
        ' enabled state is recomputed every time.
        setupControlsState()

        Select Case e.NavigateType
            Case AwNavigateType.Add
                textName1.Focus()
                Exit Select
        End Select

        ' Modifications update the shared data timestamp kept by AppCommon.
        If e.DataState = AwDataState.Modified Then
            AppCommon.UpdateCommonDataTimestamp()
        End If
    End Sub

    ''' <summary>
    ''' Only the three item combos are handled here, not the editor combo. Leaving one snaps it to a
    ''' matching entry and marks a pending change for the next search.
    ''' </summary>
    Private Sub comboData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboItem1.Leave, comboItem2.Leave, comboItem3.Leave
        AwControlUtility.SetComboBoxMatchingItem(CType(sender, ComboBox))
        _comboValueChanged = True
    End Sub

    Private Sub toolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
        ' Every toolbar action first commits the current row. Button index 0 and any index above 3
        ' do nothing beyond this commit.
        Dim result As AwNavigateResult = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow)
        If (result = AwNavigateResult.Uncompleted) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Select Case toolBar1.Buttons.IndexOf(e.Button)
            Case 1
                Dim searchForm As Form
                ' The dialog works on the navigator's DbExData. Afterwards the control state and
                ' navigator display are refreshed, because the search can change which rows are
                ' shown.
                searchForm = New FormDlgSearch(Me.awDbNavigate1.DbExData)
                searchForm.ShowDialog(Me)
                searchForm.Dispose()
                setupControlsState()
                awDbNavigate1.UpdateInformation()
                Exit Select
            Case 2
                Dim menu_target_form As Form
                Dim menu_open_forms() As Form = Nothing
                ' The preview gets the current RowFilter so it shows the same rows. An already
                ' open MDI child with the same name (the first one found) is closed before this
                ' one is shown.
                menu_target_form = New FormPrv01(_dv.RowFilter)
                menu_open_forms = AwFormUtility.GetTargetMdiChildren(Me.ParentForm, menu_target_form.Name, Nothing)
                If Not menu_open_forms Is Nothing Then
                    menu_open_forms(0).Close()
                End If
                menu_target_form.MdiParent = Me.ParentForm
                menu_target_form.Show()
                Exit Select
            Case 3
                Dim csvColsName, csvColsLabel As String()
                ' Column names and labels are paired by position, so both arrays must change
                ' together.
                csvColsName = New String() {
                    "x_psn_id", "psn_name1", "psn_name2", _
                    "psn_zip", "psn_address1", "psn_address2", _
                    "psn_phone1", "psn_phone2", "psn_phone3", _
                    "psn_mail1", "psn_mail2", "psn_website", _
                    "x_psn_itm1", "x_psn_itm2", "x_psn_itm3", _
                    "psn_other"}
                csvColsLabel = New String() {
                    "ID", "Name", "Nickname", _
                    "Zip Code", "Address 1", "Address 2", _
                    "Phone 1", "Phone 2", "Phone 3", _
                    "E-mail 1", "E-mail 2", "Web", _
                    "Item 1", "Item 2", "Item 3", _
                    "Other"}
                csvOut(csvColsName, csvColsLabel)
                Exit Select
        End Select

        Cursor.Current = Cursors.Default
    End Sub


    Private Sub menuPreview01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPreview01.Click
        Me.menuPreviewSub(0)
    End Sub

    Private Sub menuPreview02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPreview02.Click
        Me.menuPreviewSub(1)
    End Sub

    Private Sub menuPreview03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPreview03.Click
        Me.menuPreviewSub(2)
    End Sub

    Private Sub menuPreview04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPreview04.Click
        Me.menuPreviewSub(3)
    End Sub

    ''' <summary>
    ''' Shared by the four preview menu items. Index 0 opens the list preview, and indexes 1 to 3
    ''' open the grouped preview for the itmtbl codes used by x_psn_itm1 to x_psn_itm3.
    ''' </summary>
    Private Sub menuPreviewSub(ByVal menuIndex As Integer)
        Dim result As AwNavigateResult = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow)
        If (result = AwNavigateResult.Uncompleted) Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim prvForm As Form = Nothing
        Dim tag As Object = Nothing
        Select Case menuIndex
            Case 0
                prvForm = New FormPrv01(_dv.RowFilter)
            Case 1
                prvForm = New FormPrv02("201", _dv.RowFilter)
                ' The tag is passed to GetTargetMdiChildren and stored on the form, so a reopened
                ' preview closes the one with the same tag rather than the others.
                tag = "1"
            Case 2
                prvForm = New FormPrv02("202", _dv.RowFilter)
                tag = "2"
            Case 3
                prvForm = New FormPrv02("203", _dv.RowFilter)
                tag = "3"
        End Select

        'Exist question. 
        If Not prvForm Is Nothing Then
            Dim existingForms() As Form
            existingForms = AwFormUtility.GetTargetMdiChildren(Me.ParentForm, prvForm.Name, tag)
            If Not existingForms Is Nothing Then
                existingForms(0).Close()
            End If

            prvForm.MdiParent = Me.ParentForm
            prvForm.Tag = tag
            prvForm.Show()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub buttonGetZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetZip.Click

    End Sub

    Private Sub buttonGetAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetAddress.Click

    End Sub

    Private Sub buttonMail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMail1.Click
        Dim mailAddress As String
        mailAddress = Me.textMail1.Text
        If mailAddress = "" Then
            Dim message As String = "Mail address is empty.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim mailUrl As String
        ' The mailto link is passed to the shell, which opens it with the system's default mail
        ' handler.
        mailUrl = "mailto:" & mailAddress
        Dim p As System.Diagnostics.Process
        p = System.Diagnostics.Process.Start(mailUrl)
    End Sub

    Private Sub buttonMail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMail2.Click
        Dim mailAddress As String
        mailAddress = Me.textMail2.Text
        If mailAddress = "" Then
            Dim message As String = "Mail address is empty.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim mailUrl As String
        ' Same as buttonMail1_Click but reads the second address box.
        mailUrl = "mailto:" & mailAddress
        Dim p As System.Diagnostics.Process
        p = System.Diagnostics.Process.Start(mailUrl)
    End Sub

    Private Sub buttonWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonWeb.Click
        Dim url As String
        url = Me.textWeb.Text
        If url = "" Then
            Dim message As String = "URL of the Web site is empty.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not url.StartsWith("https://", StringComparison.OrdinalIgnoreCase) AndAlso Not url.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
            url = "http://" & url
        End If

        Dim p As System.Diagnostics.Process
        p = System.Diagnostics.Process.Start(url)
    End Sub


#End Region

End Class
End Namespace
