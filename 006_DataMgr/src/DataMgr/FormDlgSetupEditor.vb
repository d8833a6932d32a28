Imports Telsano.Data
Imports Telsano.Setting

Namespace DataMgr
Public Class FormDlgSetupEditor

    ''' <summary>
    ''' Works on the item table of the current source file; the same object fills the grid and later
    ''' writes edits back.
    ''' </summary>
    Dim _dbExData As New AwDbExData(AppCommon.SrcFileName, "itmtbl")
    Dim _dv As DataView
    Dim _ini As New AwIni

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub FormDlgSetupEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        ' Read database fields from the database file.
        Dim dao As New AwDao
        Dim sql As String = _
            "SELECT * FROM itmtbl WHERE itm_id1 = '101'" & _
            " AND itm_id2 > '0' ORDER BY itm_id2"
        Dim fieldNames As String() = _
            dao.GetUnSystemFields(AppCommon.SrcFileName, "itmtbl", False)
        _dbExData.EditColsName = fieldNames
        ' Fetch the table.
        _dbExData.Fill(sql)
        ' Get the view.
        _dv = _dbExData.View
        ' Together with the grid's add and delete settings, this keeps the row set fixed, so only
        ' existing names can change.
        _dv.AllowNew = False
        dataGridView1.DataSource = _dv
        ' Limit the visible column.
        For Each c As DataGridViewColumn In dataGridView1.Columns
            ' Hide every column first so only itm_id2 and itm_name1 show, whatever fields the
            ' table holds.
            c.Visible = False
        Next
        ' Set the properties of itm_id2.
        dataGridView1.Columns("itm_id2").Visible = True
        dataGridView1.Columns("itm_id2").Width = 50
        dataGridView1.Columns("itm_id2").HeaderText = "ID"
        dataGridView1.Columns("itm_id2").SortMode = _
            DataGridViewColumnSortMode.NotSortable
        dataGridView1.Columns("itm_id2").ReadOnly = True
        ' Set the properties of itm_name1.
        dataGridView1.Columns("itm_name1").Visible = True
        dataGridView1.Columns("itm_name1").Width = 202
        dataGridView1.Columns("itm_name1").HeaderText = "Editor Name"
        dataGridView1.Columns("itm_name1").SortMode = _
            DataGridViewColumnSortMode.NotSortable
    End Sub

    Private Sub FormDlgSetupEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' Any close other than OK, including Cancel or Esc, discards the grid edits so the table
        ' keeps its loaded values.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Save Changes into the database file.
            _dbExData.Update()
            ' Update the common time stamp.
            AppCommon.UpdateCommonDataTimestamp()
        Else
            ' Reset the dataset.
            _dv.Table.RejectChanges()
        End If
    End Sub

End Class
End Namespace
