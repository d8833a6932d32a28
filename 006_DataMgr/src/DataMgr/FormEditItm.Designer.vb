Namespace DataMgr
Partial Class FormEditItm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private WithEvents awDbNavigate1 As Telsano.Data.AwDbNavigate
    Private splitContainer1 As System.Windows.Forms.SplitContainer
    Private listNavigate As System.Windows.Forms.ListBox
    Private comboEditor As System.Windows.Forms.ComboBox
    Private labelEditor As System.Windows.Forms.Label
    Private labelTimestamp As System.Windows.Forms.Label
    Private textTimestamp As System.Windows.Forms.TextBox
    Private textName As System.Windows.Forms.TextBox
    Private textId As System.Windows.Forms.TextBox
    Private labelName As System.Windows.Forms.Label
    Private labelSort As System.Windows.Forms.Label
    Private labelId As System.Windows.Forms.Label
    Private textSort As System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEditItm))
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer
        Me.listNavigate = New System.Windows.Forms.ListBox
        Me.comboEditor = New System.Windows.Forms.ComboBox
        Me.labelEditor = New System.Windows.Forms.Label
        Me.labelTimestamp = New System.Windows.Forms.Label
        Me.textTimestamp = New System.Windows.Forms.TextBox
        Me.textName = New System.Windows.Forms.TextBox
        Me.textId = New System.Windows.Forms.TextBox
        Me.labelName = New System.Windows.Forms.Label
        Me.labelSort = New System.Windows.Forms.Label
        Me.labelId = New System.Windows.Forms.Label
        Me.textSort = New System.Windows.Forms.TextBox
        Me.awDbNavigate1 = New Telsano.Data.AwDbNavigate
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitContainer1
        '
        Me.splitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.splitContainer1.Name = "splitContainer1"
        '
        'splitContainer1.Panel1
        '
        Me.splitContainer1.Panel1.Controls.Add(Me.listNavigate)
        Me.splitContainer1.Panel1MinSize = 150
        '
        'splitContainer1.Panel2
        '
        Me.splitContainer1.Panel2.Controls.Add(Me.comboEditor)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelEditor)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelTimestamp)
        Me.splitContainer1.Panel2.Controls.Add(Me.textTimestamp)
        Me.splitContainer1.Panel2.Controls.Add(Me.textName)
        Me.splitContainer1.Panel2.Controls.Add(Me.textId)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelName)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelSort)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelId)
        Me.splitContainer1.Panel2.Controls.Add(Me.textSort)
        Me.splitContainer1.Size = New System.Drawing.Size(592, 398)
        Me.splitContainer1.SplitterDistance = 203
        Me.splitContainer1.SplitterWidth = 1
        Me.splitContainer1.TabIndex = 1
        Me.splitContainer1.TabStop = False
        '
        'listNavigate
        '
        Me.listNavigate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.listNavigate.ItemHeight = 12
        Me.listNavigate.Location = New System.Drawing.Point(15, 15)
        Me.listNavigate.Name = "listNavigate"
        Me.listNavigate.ScrollAlwaysVisible = True
        Me.listNavigate.Size = New System.Drawing.Size(173, 364)
        Me.listNavigate.TabIndex = 0
        Me.listNavigate.TabStop = False
        Me.listNavigate.Tag = ""
        '
        'comboEditor
        '
        Me.comboEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboEditor.BackColor = System.Drawing.SystemColors.Window
        Me.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.comboEditor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboEditor.Location = New System.Drawing.Point(110, 89)
        Me.comboEditor.Name = "comboEditor"
        Me.comboEditor.Size = New System.Drawing.Size(260, 20)
        Me.comboEditor.TabIndex = 7
        Me.comboEditor.TabStop = False
        AddHandler Me.comboEditor.Leave, AddressOf Me.comboData_Leave
        '
        'labelEditor
        '
        Me.labelEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelEditor.Location = New System.Drawing.Point(15, 90)
        Me.labelEditor.Name = "labelEditor"
        Me.labelEditor.Size = New System.Drawing.Size(90, 19)
        Me.labelEditor.TabIndex = 6
        Me.labelEditor.Text = "Editor"
        Me.labelEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelTimestamp
        '
        Me.labelTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelTimestamp.Location = New System.Drawing.Point(15, 115)
        Me.labelTimestamp.Name = "labelTimestamp"
        Me.labelTimestamp.Size = New System.Drawing.Size(90, 19)
        Me.labelTimestamp.TabIndex = 8
        Me.labelTimestamp.Text = "Edit Date"
        Me.labelTimestamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textTimestamp
        '
        Me.textTimestamp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textTimestamp.BackColor = System.Drawing.SystemColors.Window
        Me.textTimestamp.Location = New System.Drawing.Point(110, 115)
        Me.textTimestamp.Name = "textTimestamp"
        Me.textTimestamp.ReadOnly = True
        Me.textTimestamp.Size = New System.Drawing.Size(261, 19)
        Me.textTimestamp.TabIndex = 9
        Me.textTimestamp.TabStop = False
        '
        'textName
        '
        Me.textName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textName.Location = New System.Drawing.Point(110, 40)
        Me.textName.Name = "textName"
        Me.textName.Size = New System.Drawing.Size(261, 19)
        Me.textName.TabIndex = 3
        Me.textName.Tag = ""
        '
        'textId
        '
        Me.textId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textId.BackColor = System.Drawing.SystemColors.Window
        Me.textId.Location = New System.Drawing.Point(110, 15)
        Me.textId.Name = "textId"
        Me.textId.ReadOnly = True
        Me.textId.Size = New System.Drawing.Size(261, 19)
        Me.textId.TabIndex = 1
        Me.textId.TabStop = False
        Me.textId.Tag = ""
        '
        'labelName
        '
        Me.labelName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelName.Location = New System.Drawing.Point(15, 40)
        Me.labelName.Name = "labelName"
        Me.labelName.Size = New System.Drawing.Size(90, 19)
        Me.labelName.TabIndex = 2
        Me.labelName.Text = "Item Name"
        Me.labelName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelSort
        '
        Me.labelSort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelSort.Location = New System.Drawing.Point(15, 65)
        Me.labelSort.Name = "labelSort"
        Me.labelSort.Size = New System.Drawing.Size(90, 19)
        Me.labelSort.TabIndex = 4
        Me.labelSort.Text = "Sort Text"
        Me.labelSort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelId
        '
        Me.labelId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelId.Location = New System.Drawing.Point(15, 15)
        Me.labelId.Name = "labelId"
        Me.labelId.Size = New System.Drawing.Size(90, 19)
        Me.labelId.TabIndex = 0
        Me.labelId.Text = "ID"
        Me.labelId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textSort
        '
        Me.textSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textSort.Location = New System.Drawing.Point(110, 65)
        Me.textSort.Name = "textSort"
        Me.textSort.Size = New System.Drawing.Size(261, 19)
        Me.textSort.TabIndex = 5
        Me.textSort.Tag = ""
        '
        'awDbNavigate1
        '
        Me.awDbNavigate1.CurrentRowPosition = -1
        Me.awDbNavigate1.Location = New System.Drawing.Point(0, 0)
        Me.awDbNavigate1.Name = "awDbNavigate1"
        Me.awDbNavigate1.NavigateListBox = Nothing
        Me.awDbNavigate1.RowCountDisplayText = "0"
        Me.awDbNavigate1.RowNumberDisplayText = "0"
        Me.awDbNavigate1.SearchColName = ""
        Me.awDbNavigate1.SearchDisplayText = ""
        Me.awDbNavigate1.Size = New System.Drawing.Size(592, 25)
        Me.awDbNavigate1.SortEnabled = False
        Me.awDbNavigate1.SortText = ""
        Me.awDbNavigate1.TabIndex = 0
        '
        'FormEditItm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(592, 423)
        Me.Controls.Add(Me.splitContainer1)
        Me.Controls.Add(Me.awDbNavigate1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FormEditItm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Item Data"
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.Panel2.PerformLayout()
        Me.splitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
