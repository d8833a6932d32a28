' Loads the rows of "itmtbl" whose itm_id1 is '101' and itm_id2 is greater than '0' into a grid,
' showing the ID as read-only and the editor name as editable, with no way to add rows. The data
' view _dv is filled in Load and used again in Closing, so Closing relies on Load having run
' first. Closing with OK writes the edits back through _dbExData and refreshes the shared
' timestamp. Any other result discards the pending edits.
Namespace DataMgr
Public Class FormDlgSetupEditor

    Private _dbExData As New Telsano.Data.AwDbExData(AppCommon.SrcFileName, "itmtbl")
    Private _dv As System.Data.DataView
    Private _ini As New Telsano.Setting.AwIni

    Public Sub New()
        MyBase.New()
        'Required by the Windows Form Designer
        InitializeComponent()

    End Sub

    Private Sub FormDlgSetupEditor_Load _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        Dim tgs As New System.Windows.Forms.DataGridTableStyle
        Dim tcId As New System.Windows.Forms.DataGridTextBoxColumn
        Dim tcEditorName As New System.Windows.Forms.DataGridTextBoxColumn
        Dim dao As New Telsano.Data.AwDao
        Dim sqlstr As String
        Dim fields() As String

        sqlstr = "SELECT * FROM itmtbl " & _
                 "WHERE itm_id1 = '101' AND itm_id2 > '0' " & _
                 "ORDER BY itm_id2"
        ' The field list is assigned to EditColsName before Fill, so it is already set when the
        ' query runs.
        fields = dao.GetUnSystemFields(AppCommon.SrcFileName, "itmtbl", False)

        _dbExData.EditColsName = fields
        _dbExData.Fill(sqlstr)
        _dv = _dbExData.View
        ' Blocks the grid's blank new-row line, so the dialog can only edit rows the query
        ' returned.
        _dv.AllowNew = False
        dataGrid1.DataSource = _dv

        ' A DataGrid uses a table style only when its MappingName equals the bound table's name,
        ' so the name is taken from the view's own table.
        tgs.MappingName = _dv.Table.TableName
        tgs.RowHeadersVisible = False
        tgs.AllowSorting = False

        tcId.MappingName = "itm_id2"
        tcEditorName.MappingName = "itm_name1"

        tcId.HeaderText = "ID"
        tcEditorName.HeaderText = "Editor Name"

        tcId.Width = 50
        tcEditorName.Width = 200
        tcId.ReadOnly = True
        tcEditorName.ReadOnly = False

        tgs.GridColumnStyles.Add(tcId)
        tgs.GridColumnStyles.Add(tcEditorName)

        dataGrid1.TableStyles.Add(tgs)

    End Sub

    Private Sub FormDlgSetupEditor_Closing _
        (ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles MyBase.Closing

        ' Only an OK result saves, and the timestamp is updated after the save.
        If Me.DialogResult = DialogResult.OK Then
            _dbExData.Update()
            AppCommon.UpdateCommonDataTimestamp()
        Else
            ' RejectChanges puts every edited cell back to its loaded value, so cancelled edits
            ' are not kept in the table.
            _dv.Table.RejectChanges()
        End If

    End Sub


End Class
End Namespace
