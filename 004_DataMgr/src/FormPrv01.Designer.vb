Partial Class FormPrv01
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(FormPrv01))
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.toolStripButtonClear = New System.Windows.Forms.ToolStripButton()
        Me.toolStripButtonSearch = New System.Windows.Forms.ToolStripButton()
        Me.awPrintPreview1 = New Telsano.PrintPreview.AwPrintPreview()
        Me.toolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolStrip1
        '
        Me.toolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripButtonClear, Me.toolStripButtonSearch})
        Me.toolStrip1.Location = New System.Drawing.Point(338, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStrip1.Size = New System.Drawing.Size(80, 25)
        Me.toolStrip1.TabIndex = 1
        Me.toolStrip1.Text = "toolStrip1"
        '
        'toolStripButtonClear
        '
        Me.toolStripButtonClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonClear.Image = CType(resources.GetObject("toolStripButtonClear.Image"), System.Drawing.Image)
        Me.toolStripButtonClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonClear.Name = "toolStripButtonClear"
        Me.toolStripButtonClear.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonClear.ToolTipText = "Clear Search Condition"
        '
        'toolStripButtonSearch
        '
        Me.toolStripButtonSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonSearch.Image = CType(resources.GetObject("toolStripButtonSearch.Image"), System.Drawing.Image)
        Me.toolStripButtonSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonSearch.Name = "toolStripButtonSearch"
        Me.toolStripButtonSearch.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonSearch.ToolTipText = "Search"
        '
        'awPrintPreview1
        '
        Me.awPrintPreview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.awPrintPreview1.HandCursorEnabled = True
        Me.awPrintPreview1.Location = New System.Drawing.Point(0, 0)
        Me.awPrintPreview1.Name = "awPrintPreview1"
        Me.awPrintPreview1.PreviewScale = 1.0F
        Me.awPrintPreview1.Size = New System.Drawing.Size(692, 466)
        Me.awPrintPreview1.TabIndex = 0
        '
        'FormPrv01
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(692, 466)
        Me.Controls.Add(Me.toolStrip1)
        Me.Controls.Add(Me.awPrintPreview1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPrv01"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preview"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents awPrintPreview1 As Telsano.PrintPreview.AwPrintPreview
    Private WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Private toolStripButtonClear As System.Windows.Forms.ToolStripButton
    Private toolStripButtonSearch As System.Windows.Forms.ToolStripButton
#End Region

End Class
