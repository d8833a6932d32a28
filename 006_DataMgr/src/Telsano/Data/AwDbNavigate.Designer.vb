Namespace Telsano.Data
Partial Class AwDbNavigate
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AwDbNavigate))
        Me.panelInfo = New System.Windows.Forms.Panel
        Me.labelRowCount = New System.Windows.Forms.Label
        Me.labelInfoSeparator = New System.Windows.Forms.Label
        Me.textRowNumber = New System.Windows.Forms.TextBox
        Me.textSearch = New System.Windows.Forms.TextBox
        Me.textDummy = New System.Windows.Forms.TextBox
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolStripButtonFirst = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonPrevious = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonNext = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonLast = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripButtonAdd = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonDelete = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonUpdate = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripButtonSort = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripButtonExecuteSearch = New System.Windows.Forms.ToolStripButton
        Me.toolStripButtonClearSearch = New System.Windows.Forms.ToolStripButton
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelSearch = New System.Windows.Forms.Panel
        Me.panelInfo.SuspendLayout()
        Me.toolStrip1.SuspendLayout()
        Me.panelSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelInfo
        '
        Me.panelInfo.BackColor = System.Drawing.SystemColors.Window
        Me.panelInfo.Controls.Add(Me.labelRowCount)
        Me.panelInfo.Controls.Add(Me.labelInfoSeparator)
        Me.panelInfo.Controls.Add(Me.textRowNumber)
        Me.panelInfo.Location = New System.Drawing.Point(52, 4)
        Me.panelInfo.Name = "panelInfo"
        Me.panelInfo.Size = New System.Drawing.Size(100, 16)
        Me.panelInfo.TabIndex = 2
        '
        'labelRowCount
        '
        Me.labelRowCount.Location = New System.Drawing.Point(60, 2)
        Me.labelRowCount.Name = "labelRowCount"
        Me.labelRowCount.Size = New System.Drawing.Size(40, 12)
        Me.labelRowCount.TabIndex = 2
        Me.labelRowCount.Text = "0"
        Me.labelRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelInfoSeparator
        '
        Me.labelInfoSeparator.BackColor = System.Drawing.SystemColors.Window
        Me.labelInfoSeparator.Location = New System.Drawing.Point(46, 2)
        Me.labelInfoSeparator.Name = "labelInfoSeparator"
        Me.labelInfoSeparator.Size = New System.Drawing.Size(10, 12)
        Me.labelInfoSeparator.TabIndex = 1
        Me.labelInfoSeparator.Text = "/"
        Me.labelInfoSeparator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textRowNumber
        '
        Me.textRowNumber.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textRowNumber.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.textRowNumber.Location = New System.Drawing.Point(0, 2)
        Me.textRowNumber.MaxLength = 6
        Me.textRowNumber.Name = "textRowNumber"
        Me.textRowNumber.Size = New System.Drawing.Size(40, 12)
        Me.textRowNumber.TabIndex = 0
        Me.textRowNumber.TabStop = False
        Me.textRowNumber.Tag = "1"
        Me.textRowNumber.Text = "0"
        Me.textRowNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.toolTip1.SetToolTip(Me.textRowNumber, "Move to Record of Specified Position")
        '
        'textSearch
        '
        Me.textSearch.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textSearch.Location = New System.Drawing.Point(3, 2)
        Me.textSearch.Name = "textSearch"
        Me.textSearch.Size = New System.Drawing.Size(114, 12)
        Me.textSearch.TabIndex = 0
        Me.textSearch.TabStop = False
        Me.textSearch.Tag = "1"
        Me.toolTip1.SetToolTip(Me.textSearch, "Search Text")
        '
        'textDummy
        '
        Me.textDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textDummy.Location = New System.Drawing.Point(5, 5)
        Me.textDummy.Name = "textDummy"
        Me.textDummy.Size = New System.Drawing.Size(10, 12)
        Me.textDummy.TabIndex = 0
        '
        'toolStrip1
        '
        Me.toolStrip1.CanOverflow = False
        Me.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripButtonFirst, Me.toolStripButtonPrevious, Me.toolStripButtonNext, Me.toolStripButtonLast, Me.toolStripSeparator1, Me.toolStripButtonAdd, Me.toolStripButtonDelete, Me.toolStripButtonUpdate, Me.toolStripSeparator2, Me.toolStripButtonSort, Me.toolStripSeparator3, Me.toolStripButtonExecuteSearch, Me.toolStripButtonClearSearch})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStrip1.Size = New System.Drawing.Size(600, 25)
        Me.toolStrip1.TabIndex = 1
        '
        'toolStripButtonFirst
        '
        Me.toolStripButtonFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonFirst.Image = CType(resources.GetObject("toolStripButtonFirst.Image"), System.Drawing.Image)
        Me.toolStripButtonFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonFirst.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.toolStripButtonFirst.Name = "toolStripButtonFirst"
        Me.toolStripButtonFirst.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonFirst.ToolTipText = "Move to First Record (Ctrl+Home)"
        '
        'toolStripButtonPrevious
        '
        Me.toolStripButtonPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonPrevious.Image = CType(resources.GetObject("toolStripButtonPrevious.Image"), System.Drawing.Image)
        Me.toolStripButtonPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonPrevious.Name = "toolStripButtonPrevious"
        Me.toolStripButtonPrevious.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonPrevious.ToolTipText = "Move to Previous Record (Ctrl+Left)"
        '
        'toolStripButtonNext
        '
        Me.toolStripButtonNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonNext.Image = CType(resources.GetObject("toolStripButtonNext.Image"), System.Drawing.Image)
        Me.toolStripButtonNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonNext.Margin = New System.Windows.Forms.Padding(108, 1, 0, 2)
        Me.toolStripButtonNext.Name = "toolStripButtonNext"
        Me.toolStripButtonNext.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonNext.ToolTipText = "Move to Next Record (Ctrl+Right)"
        '
        'toolStripButtonLast
        '
        Me.toolStripButtonLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonLast.Image = CType(resources.GetObject("toolStripButtonLast.Image"), System.Drawing.Image)
        Me.toolStripButtonLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonLast.Name = "toolStripButtonLast"
        Me.toolStripButtonLast.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonLast.ToolTipText = "Move to Last Record (Ctrl+End)"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolStripButtonAdd
        '
        Me.toolStripButtonAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonAdd.Image = CType(resources.GetObject("toolStripButtonAdd.Image"), System.Drawing.Image)
        Me.toolStripButtonAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonAdd.Name = "toolStripButtonAdd"
        Me.toolStripButtonAdd.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonAdd.ToolTipText = "Add New Record (Ctrl+Insert)"
        '
        'toolStripButtonDelete
        '
        Me.toolStripButtonDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonDelete.Image = CType(resources.GetObject("toolStripButtonDelete.Image"), System.Drawing.Image)
        Me.toolStripButtonDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonDelete.Name = "toolStripButtonDelete"
        Me.toolStripButtonDelete.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonDelete.ToolTipText = "Delete Current Record (Ctrl+Delete)"
        '
        'toolStripButtonUpdate
        '
        Me.toolStripButtonUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonUpdate.Image = CType(resources.GetObject("toolStripButtonUpdate.Image"), System.Drawing.Image)
        Me.toolStripButtonUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonUpdate.Name = "toolStripButtonUpdate"
        Me.toolStripButtonUpdate.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonUpdate.ToolTipText = "Update (Ctrl+Enter)"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'toolStripButtonSort
        '
        Me.toolStripButtonSort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonSort.Image = CType(resources.GetObject("toolStripButtonSort.Image"), System.Drawing.Image)
        Me.toolStripButtonSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonSort.Name = "toolStripButtonSort"
        Me.toolStripButtonSort.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonSort.ToolTipText = "Sort"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'toolStripButtonExecuteSearch
        '
        Me.toolStripButtonExecuteSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonExecuteSearch.Image = CType(resources.GetObject("toolStripButtonExecuteSearch.Image"), System.Drawing.Image)
        Me.toolStripButtonExecuteSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonExecuteSearch.Margin = New System.Windows.Forms.Padding(128, 1, 0, 2)
        Me.toolStripButtonExecuteSearch.Name = "toolStripButtonExecuteSearch"
        Me.toolStripButtonExecuteSearch.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonExecuteSearch.ToolTipText = "Execute Search"
        '
        'toolStripButtonClearSearch
        '
        Me.toolStripButtonClearSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonClearSearch.Image = CType(resources.GetObject("toolStripButtonClearSearch.Image"), System.Drawing.Image)
        Me.toolStripButtonClearSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonClearSearch.Name = "toolStripButtonClearSearch"
        Me.toolStripButtonClearSearch.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonClearSearch.ToolTipText = "Clear Search Condition"
        '
        'panelSearch
        '
        Me.panelSearch.BackColor = System.Drawing.SystemColors.Window
        Me.panelSearch.Controls.Add(Me.textSearch)
        Me.panelSearch.Location = New System.Drawing.Point(315, 4)
        Me.panelSearch.Name = "panelSearch"
        Me.panelSearch.Size = New System.Drawing.Size(120, 16)
        Me.panelSearch.TabIndex = 3
        '
        'AwDbNavigate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.panelSearch)
        Me.Controls.Add(Me.panelInfo)
        Me.Controls.Add(Me.toolStrip1)
        Me.Controls.Add(Me.textDummy)
        Me.Name = "AwDbNavigate"
        Me.Size = New System.Drawing.Size(600, 25)
        Me.panelInfo.ResumeLayout(False)
        Me.panelInfo.PerformLayout()
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.panelSearch.ResumeLayout(False)
        Me.panelSearch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private panelInfo As System.Windows.Forms.Panel
    Private labelRowCount As System.Windows.Forms.Label
    Private labelInfoSeparator As System.Windows.Forms.Label
    Private WithEvents textRowNumber As System.Windows.Forms.TextBox
    Private WithEvents textSearch As System.Windows.Forms.TextBox
    Private textDummy As System.Windows.Forms.TextBox
    Private WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Private toolStripButtonFirst As System.Windows.Forms.ToolStripButton
    Private toolStripButtonPrevious As System.Windows.Forms.ToolStripButton
    Private toolStripButtonNext As System.Windows.Forms.ToolStripButton
    Private toolStripButtonLast As System.Windows.Forms.ToolStripButton
    Private toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private toolStripButtonAdd As System.Windows.Forms.ToolStripButton
    Private toolStripButtonDelete As System.Windows.Forms.ToolStripButton
    Private toolStripButtonUpdate As System.Windows.Forms.ToolStripButton
    Private toolStripButtonSort As System.Windows.Forms.ToolStripButton
    Private toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private toolStripButtonExecuteSearch As System.Windows.Forms.ToolStripButton
    Private toolStripButtonClearSearch As System.Windows.Forms.ToolStripButton
    Private toolTip1 As System.Windows.Forms.ToolTip
    Private panelSearch As System.Windows.Forms.Panel
    Private toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace
