' Form for browsing and editing person rows of psntbl through the awDbNavigate1 control. It keeps
' one DataView shared by the list, the text boxes and the combo boxes. On load, setupData queries
' the rows together with their looked-up item names, adds computed ID, address and search columns,
' sets default values and binds every control. Navigator events do the rest: before each request
' the row gets the editor and a timestamp, an Add also gets a fresh ID, and after each navigation
' the edit panel is enabled or greyed by row count. Each toolbar action first commits the current
' row, and CSV export then writes the view's rows.
Option Strict On
Namespace DataMgr
Public Class FormEditPsn

    ''' <summary>
    ''' View handed out by the navigator after BindData. Bindings, state checks and CSV export all
    ''' read it, so setupData must run before any of them.
    ''' </summary>
    Private _dv As DataView
    ''' <summary>
    ''' Set when an item combo loses focus. The Search case of NavigateRequested reads it, pushes an
    ''' Update and clears it.
    ''' </summary>
    Private _comboValueChanged As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ' *** Data Handling Routines

    Private Sub setupData()

        ' Common Data

        AppCommon.LoadCommonData()

        ' DataView

        Dim sql As String

        ' Each correlated subquery looks up itmtbl by a fixed first key plus the row's own id,
        ' giving a display name or sort key per item column. A row with no match gets NULL, which
        ' the filter expression below absorbs with ISNULL.
        sql = "SELECT *, "
        sql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, "
        sql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, "
        sql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, "
        sql &= "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, "
        sql &= "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, "
        sql &= "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, "
        sql &= "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor "
        sql &= "FROM psntbl"

        ' The table exists only after BindData, so the computed columns and defaults below must be
        ' added after this call, not before.
        awDbNavigate1.BindData(AppCommon.SrcFileName, "psntbl", sql)

        _dv = awDbNavigate1.View

        ' Calculated Columns

        Dim colId As DataColumn
        colId = New DataColumn()
        colId.ColumnName = "x_psn_id"
        colId.DataType = GetType(String)
        ' Joins the two key parts with a hyphen, e.g. psn_id1 "7" and psn_id2 "00012" give
        ' "7-00012". This is the ID shown in textId and exported to CSV.
        colId.Expression = "psn_id1 + '-' + psn_id2"
        _dv.Table.Columns.Add(colId)

        Dim colAddress As DataColumn
        colAddress = New DataColumn()
        colAddress.ColumnName = "x_psn_address"
        colAddress.DataType = GetType(String)
        colAddress.Expression = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')"
        _dv.Table.Columns.Add(colAddress)

        Dim colFilter As DataColumn
        colFilter = New DataColumn()
        colFilter.ColumnName = "x_psn_filter"
        colFilter.DataType = GetType(String)
        Dim exp As String
        ' Builds one space-separated text of all searchable fields so the navigator can search a
        ' single column. It reads x_psn_id, so colId must be added to the table before this
        ' column.
        exp = "x_psn_id"
        exp &= " + ' ' + ISNULL(psn_name1, '')"
        exp &= " + ' ' + ISNULL(psn_name2, '')"
        exp &= " + ' ' + ISNULL(psn_zip, '')"
        exp &= " + ' ' + ISNULL(psn_address1, '')"
        exp &= " + ' ' + ISNULL(psn_address2, '')"
        exp &= " + ' ' + ISNULL(psn_phone1, '')"
        exp &= " + ' ' + ISNULL(psn_phone2, '')"
        exp &= " + ' ' + ISNULL(psn_phone3, '')"
        exp &= " + ' ' + ISNULL(psn_mail1, '')"
        exp &= " + ' ' + ISNULL(psn_mail2, '')"
        exp &= " + ' ' + ISNULL(psn_website, '')"
        exp &= " + ' ' + ISNULL(x_psn_itm1, '')"
        exp &= " + ' ' + ISNULL(x_psn_itm2, '')"
        exp &= " + ' ' + ISNULL(x_psn_itm3, '')"
        exp &= " + ' ' + ISNULL(psn_other, '')"
        exp &= " + ' ' + ISNULL(x_psn_editor, '')"
        colFilter.Expression = exp
        _dv.Table.Columns.Add(colFilter)

        ' Default Values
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
        ' New rows start with empty strings rather than DBNull, so bound text boxes show blanks.
        ' The item ids default to "0" instead.
        _dv.Table.Columns("psn_itm1_id").DefaultValue = "0"
        _dv.Table.Columns("psn_itm2_id").DefaultValue = "0"
        _dv.Table.Columns("psn_itm3_id").DefaultValue = "0"
        _dv.Table.Columns("psn_other").DefaultValue = ""
        _dv.Table.Columns("psn_editor_id").DefaultValue = ""

        ' Search

        awDbNavigate1.SearchColName = "x_psn_filter"

        ' Sort

        awDbNavigate1.SortText = "psn_name1, x_psn_id"

        ' Link to Listbox
     
        awDbNavigate1.NavigateListBox = listNavigate
        ' The list shares _dv with the bound controls, so choosing a name there moves the same
        ' current row the text boxes and combos show.
        listNavigate.DataSource = _dv
        listNavigate.DisplayMember = "psn_name1"

        ' Bind Controls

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
        ' The combos bind SelectedValue to the stored ids. Their item lists are attached further
        ' down, and ValueMember itm_id2 is what these ids must match.
        comboItem1.DataBindings.Add("SelectedValue", _dv, "psn_itm1_id")
        comboItem2.DataBindings.Add("SelectedValue", _dv, "psn_itm2_id")
        comboItem3.DataBindings.Add("SelectedValue", _dv, "psn_itm3_id")
        comboEditor.DataBindings.Add("SelectedValue", _dv, "psn_editor_id")

        ' Setup Combo Boxes

        Dim dvManager As DataViewManager
        ' CreateDataView gives each combo its own view of the common tables, so scrolling one
        ' combo's list does not move another's position.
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
    ''' Returns the next psn_id2 for the current editor: MAX over that editor's rows, plus one,
    ''' padded to five digits. A max of 41 gives "00042". No rows (DBNull), or a max below 1, gives
    ''' "00001". Values above 99999 print with more digits.
    ''' </summary>
    Private Function getNewId() As String

        Dim ret As Integer
        Dim defaultId As Integer = 1
        Dim newId As Integer
        Dim objValue As Object

        Dim w_db As Telsano.Data.AwDbData
        w_db = New Telsano.Data.AwDbData(AppCommon.SrcFileName)

        Dim sql As String
        sql = "SELECT MAX(psn_id2) "
        sql &= "FROM psntbl "
        sql &= "WHERE psn_id1 = '" & AppCommon.EditorId.ToString & "'"

        objValue = w_db.ExecuteScalar(sql, True)

        If objValue Is DBNull.Value Then
            ret = defaultId
        Else
            newId = Convert.ToInt32(objValue)

            If newId < defaultId Then
                ret = defaultId
            Else
                ret = newId + 1
            End If
        End If

        Return ret.ToString("00000")

    End Function

    ''' <summary>
    ''' Returns True, so the Delete case in NavigateRequested never cancels.
    ''' </summary>
    Private Function checkDataForDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes the view's rows, in its current sort and filter, as quoted CSV. colsLabel fills the
    ''' header and colsName picks each row's fields by position, so both arrays must line up. An
    ''' empty view or a cancelled dialog returns before any file is created.
    ''' </summary>
    Private Sub csvOut(ByVal colsName() As String, ByVal colsLabel() As String)

        Dim msg As String

        If _dv.Count = 0 Then
            msg = "Target data do not exist.    "
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' File Name
        Dim saveFileName As String
        ' An empty name means the user cancelled, and nothing is written.
        saveFileName = Telsano.IO.AwFileDialog.GetSaveFileName("Output File Name", "", "", "CSV File (*.csv)|*.csv")
        If saveFileName = "" Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Encoding.Default writes in the system's default code page. The writer is opened before
        ' the Try, so Finally can always close it and restore the cursor.
        Dim writer As New System.IO.StreamWriter(saveFileName, False, System.Text.Encoding.Default)
        Try

            Dim line As String
            Dim i As Integer
            Dim colName, colValue As String

            ' Header Column
            line = ""
            For i = 0 To colsLabel.Length - 1
                colName = colsLabel(i)
                colName = colName.Replace(vbCrLf, " ")
                colName = colName.Replace(vbTab, " ")
                ' Inner quotes are doubled before the value is wrapped in quotes, e.g. Say "hi"
                ' becomes "Say ""hi""".
                colName = colName.Replace("""", """""")

                If line <> "" Then
                    line &= ","
                End If
                line &= """" & colName & """"
            Next i
            writer.WriteLine(line)

            ' Data
            Dim n As Integer
            For n = 0 To _dv.Count - 1
                line = ""
                For i = 0 To colsName.Length - 1
                    ' Null fields turn into empty strings here, so each line keeps one field per
                    ' column.
                    colValue = _dv.Item(n)(colsName(i)).ToString
                    colValue = colValue.Replace(vbCrLf, " ")
                    colValue = colValue.Replace(vbTab, " ")
                    colValue = colValue.Replace("""", """""")

                    If line <> "" Then
                        line &= ","
                    End If
                    line &= """" & colValue & """"
                Next i
                writer.WriteLine(line)
            Next n

        Finally
            writer.Close()

            Cursor.Current = Cursors.Default
        End Try

        ' Message
        msg = "Completed the output.    "
        ' An exception leaves through Finally and skips this, so the message appears only after a
        ' complete write.
        MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

    End Sub

    ' *** Screen Handling Routine

    Private Sub setupControlsState()

        ' With no rows there is nothing to edit. The panel is disabled and its boxes greyed, and
        ' focus goes to the navigator so the user can add a row.
        Dim canEdit As Boolean = True

        If _dv.Count = 0 Then
            canEdit = False
            awDbNavigate1.Focus()
        End If

        splitContainer1.Enabled = canEdit
        Dim ctl As Control
        For Each ctl In splitContainer1.Panel2.Controls
            ' The exact type comparison means only plain TextBox and ComboBox controls directly in
            ' Panel2 are switched. Subclasses and nested controls are left alone.
            If ctl.GetType Is GetType(TextBox) OrElse ctl.GetType Is GetType(ComboBox) Then
                ctl.Enabled = canEdit
                If canEdit Then
                    ctl.BackColor = SystemColors.Window
                Else
                    ctl.BackColor = SystemColors.Control
                End If
            End If
        Next

    End Sub

    Private Sub setupControlsState2()

        ' Light Edition turns off search, preview, CSV and all helper buttons. Standard Edition
        ' turns off only search and preview. Any other name leaves everything enabled.
        Select Case AppValue.EditionName

            Case "Light Edition"

                toolStripButtonSearch.Enabled = False
                toolStripSplitButtonPreview.Enabled = False
                toolStripButtonCSV.Enabled = False

                buttonGetZip.Enabled = False
                buttonGetAddress.Enabled = False

                buttonMail1.Enabled = False
                buttonMail2.Enabled = False
                buttonWeb.Enabled = False

            Case "Standard Edition"

                toolStripButtonSearch.Enabled = False
                toolStripSplitButtonPreview.Enabled = False

        End Select

        ' These two buttons are hidden under every edition, whatever the Select chose.
        buttonGetZip.Visible = False
        buttonGetAddress.Visible = False

    End Sub

    ' *** Event Handler

    Private Sub FormEditPsn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' setupData runs before the state routines below because they read _dv.
        AppCommon.LoadCommonData()

        setupData()

        ' Restore Form Window Position and Size
        '   e.g. that of previous run.

        Dim setting As New Telsano.Utility.AwFormSetting()
        setting.RestoreLocation(Me)
        setting.RestoreSize(Me)

        ' Restore Form SplitterDistance
        '   Won't fit another screen resolution.

        Dim iniFile As New Telsano.Setting.AwIni()

        Try
            ' Falls back to the current distance when no value is stored. The empty Catch keeps
            ' the designer layout if parsing or assigning the stored value fails.
            splitContainer1.SplitterDistance = Integer.Parse(iniFile.GetValue(Me.Name, "SplitterDistance", splitContainer1.SplitterDistance.ToString))
        Catch
        End Try
        ' Panel2MinSize is set after the stored distance is applied.
        splitContainer1.Panel2MinSize = 273

        setupControlsState()

        setupControlsState2()

    End Sub

    Private Sub FormEditPsn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Check Data

        Dim result As Telsano.Data.AwNavigateResult = awDbNavigate1.Navigate(Telsano.Data.AwNavigateType.UpdateCurrentRow)
        ' Commits the pending row first. If that does not complete, closing is cancelled, but
        ' position, size and splitter are still saved below.
        If result = Telsano.Data.AwNavigateResult.Uncompleted Then
            e.Cancel = True
        End If

        ' Save Form Window Position and Size
        ' e.g. for next run.

        Dim setting As New Telsano.Utility.AwFormSetting()
        setting.SaveLocation(Me)
        setting.SaveSize(Me)

        ' Save Form SplitterDistance
        '   Won't fit another screen resolution.

        Dim iniFile As New Telsano.Setting.AwIni()
        ' The splitter is saved only in the normal window state, so a maximized layout is not
        ' restored into a normal window.
        If WindowState = FormWindowState.Normal Then
            iniFile.WriteValue(Me.Name, "SplitterDistance", splitContainer1.SplitterDistance.ToString)
        End If

    End Sub

    Private Sub FormEditPsn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If WindowState <> FormWindowState.Minimized Then
            ' After restore or resize, the splitter is pushed back to at least Panel1MinSize so
            ' the list stays visible.
            If splitContainer1.SplitterDistance <= splitContainer1.Panel1MinSize Then
                splitContainer1.SplitterDistance = splitContainer1.Panel1MinSize
            End If
        End If

    End Sub

    ' *** AwDbNavigate Event Handler

    Private Sub awDbNavigate1_NavigateRequested(ByVal sender As Object, ByVal e As Telsano.Data.AwNavigateRequestedEventArgs) Handles awDbNavigate1.NavigateRequested

        ' Every request stamps the current row with the editor and a timestamp. The timestamp
        ' value from GetDateTimeForDB is converted back to a DateTime.
        e.CurrentRowModifyColsName = New String() {"psn_editor_id", "psn_timestamp"}
        e.CurrentRowModifyColsValue = New Object() {AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(Date.Now))}

        Select Case e.NavigateType

            Case Telsano.Data.AwNavigateType.Add

                Dim colsName() As String
                Dim colsValue() As Object
                ' The new row is keyed by the editor id plus getNewId, and gets the same editor
                ' and timestamp stamp.
                colsName = New String() _
                        {"psn_id1", "psn_id2", "psn_editor_id", "psn_timestamp"}
                colsValue = New Object() _
                        {AppCommon.EditorId, getNewId(), AppCommon.EditorId, Convert.ToDateTime(AppCommon.GetDateTimeForDB(Date.Now))}

                e.NewRowModifyColsName = colsName
                e.NewRowModifyColsValue = colsValue

            Case Telsano.Data.AwNavigateType.Delete

                If checkDataForDelete() = False Then
                    e.Cancel = True
                End If

            Case Telsano.Data.AwNavigateType.Search

                ' Once an item combo has been left, Update runs before the search goes ahead, and
                ' the flag is cleared so this happens once per change.
                If _comboValueChanged Then
                    awDbNavigate1.Navigate(Telsano.Data.AwNavigateType.Update)
                    _comboValueChanged = False
                End If

        End Select

    End Sub

    Private Sub awDbNavigate1_NavigateCompleted(ByVal sender As Object, ByVal e As Telsano.Data.AwNavigateCompletedEventArgs) Handles awDbNavigate1.NavigateCompleted

        ' The row count may have just reached or left zero, so the panel state is worked out again
        ' after each navigation.
        setupControlsState()

        Select Case e.NavigateType
            Case Telsano.Data.AwNavigateType.Add
                textName1.Focus()
        End Select


        ' Update Common Timestamp
        If e.DataState = Telsano.Data.AwDataState.Modified Then
            ' Only modifying navigations refresh the shared timestamp held in AppCommon.
            AppCommon.UpdateCommonDataTimestamp()
        End If

    End Sub

    ' *** Screen Event Handler

    Private Sub comboData_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboItem1.Leave, comboItem2.Leave, comboItem3.Leave

        ' Only the three item combos are wired here. comboEditor never sets the flag.
        Telsano.Utility.AwControlUtility.SetComboBoxMatchingItem(DirectCast(sender, ComboBox))

        _comboValueChanged = True

    End Sub

    ' *** ToolStrip Event Handler

    Private Sub toolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolStrip1.ItemClicked

        ' Clicking the arrow of the preview split button only opens its dropdown, so it returns
        ' before any commit or action.
        If e.ClickedItem Is toolStripSplitButtonPreview AndAlso toolStripSplitButtonPreview.DropDownButtonPressed Then
            Exit Sub
        End If

        ' Check Data
        Dim result As Telsano.Data.AwNavigateResult = awDbNavigate1.Navigate(Telsano.Data.AwNavigateType.UpdateCurrentRow)
        ' Every toolbar action commits the current row first, and does nothing if that commit is
        ' left uncompleted.
        If result = Telsano.Data.AwNavigateResult.Uncompleted Then
            Exit Sub
        End If

        ' Do Item
        Cursor.Current = Cursors.WaitCursor

        ' Actions are chosen by each item's position in toolStrip1.Items, so reordering the
        ' toolbar changes which case runs. Index 0 falls through, and Search and Preview do
        ' nothing here.
        Select Case toolStrip1.Items.IndexOf(e.ClickedItem)

            Case 1  ' Search
            Case 2  ' Preview - Default Item 
            Case 3  ' CSV Output
                Dim colsName() As String
                Dim colsLabel() As String
                ' Sixteen field names and sixteen labels, paired by position. Item columns export
                ' their looked-up names, not their ids.
                colsName = New String() {"x_psn_id", "psn_name1", "psn_name2", "psn_zip", "psn_address1", "psn_address2", "psn_phone1", "psn_phone2", "psn_phone3", "psn_mail1", "psn_mail2", "psn_website", "x_psn_itm1", "x_psn_itm2", "x_psn_itm3", "psn_other"}
                colsLabel = New String() {"ID", "Name", "Nickname", "Zip Code", "Address 1", "Address 2", "Phone 1", "Phone 2", "Phone 3", "E-mail 1", "E-mail 2", "Web", "Item 1", "Item 2", "Item 3", "Other"}
                csvOut(colsName, colsLabel)
        End Select

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub toolStripSplitButtonPreview_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolStripSplitButtonPreview.DropDownItemClicked

    End Sub

    Private Sub buttonGetZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetZip.Click

    End Sub

    Private Sub buttonGetAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetAddress.Click

    End Sub

    Private Sub buttonMail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMail1.Click

        Dim uri As String
        uri = textMail1.Text
        ' An empty address shows a message instead of starting a blank mailto.
        If uri = "" Then
            Dim msg As String
            msg = "Mail address is empty.    "
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' The mailto URI goes to the shell, which opens the system's default mail handler.
        System.Diagnostics.Process.Start("mailto:" & uri)

    End Sub

    Private Sub buttonMail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMail2.Click

        Dim uri As String
        uri = textMail2.Text
        ' Same as buttonMail1_Click, but for the second address box.
        If uri = "" Then
            Dim msg As String
            msg = "Mail address is empty.    "
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        System.Diagnostics.Process.Start("mailto:" & uri)

    End Sub

    Private Sub buttonWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonWeb.Click

        Dim uri As String
        uri = textWeb.Text
        If uri = "" Then
            Dim msg As String
            msg = "URL of the Web site is empty.    "
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        If Not uri.StartsWith("https://") AndAlso Not uri.StartsWith("http://") Then
            uri = "http://" & uri
        End If

        System.Diagnostics.Process.Start(uri)

    End Sub

End Class
End Namespace
