Namespace DataMgr
Partial Class FormPrv02
    Inherits System.Windows.Forms.Form

    Private WithEvents toolBar1 As System.Windows.Forms.ToolBar
    Private toolBarButton2 As System.Windows.Forms.ToolBarButton
    Private imageList1 As System.Windows.Forms.ImageList
    Private toolBarButton1 As System.Windows.Forms.ToolBarButton
    Private panelToolBar As System.Windows.Forms.Panel
    Private WithEvents awPrintPreview1 As Telsano.PrintPreview.AwPrintPreview

#Region " Designer code "

    ''' <summary>
    ''' Designer support - occurs in InitializeComponent.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Initialize form component.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormPrv02))
        Me.awPrintPreview1 = New Telsano.PrintPreview.AwPrintPreview
        Me.panelToolBar = New System.Windows.Forms.Panel
        Me.toolBar1 = New System.Windows.Forms.ToolBar
        Me.toolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.toolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'awPrintPreview1
        '
        Me.awPrintPreview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.awPrintPreview1.HandCursorEnabled = True
        Me.awPrintPreview1.Name = "awPrintPreview1"
        Me.awPrintPreview1.PreviewScale = 1.0!
        Me.awPrintPreview1.Size = New System.Drawing.Size(692, 473)
        Me.awPrintPreview1.TabIndex = 0
        '
        'panelToolBar
        '
        Me.panelToolBar.Controls.AddRange(New System.Windows.Forms.Control() {Me.toolBar1})
        Me.panelToolBar.Location = New System.Drawing.Point(338, 1)
        Me.panelToolBar.Name = "panelToolBar"
        Me.panelToolBar.Size = New System.Drawing.Size(200, 22)
        Me.panelToolBar.TabIndex = 1
        '
        'toolBar1
        '
        Me.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton1, Me.toolBarButton2})
        Me.toolBar1.Divider = False
        Me.toolBar1.DropDownArrows = True
        Me.toolBar1.ImageList = Me.imageList1
        Me.toolBar1.Name = "toolBar1"
        Me.toolBar1.ShowToolTips = True
        Me.toolBar1.Size = New System.Drawing.Size(200, 23)
        Me.toolBar1.TabIndex = 0
        '
        'toolBarButton1
        '
        Me.toolBarButton1.ImageIndex = 0
        Me.toolBarButton1.ToolTipText = "Clear Search Condition"
        '
        'toolBarButton2
        '
        Me.toolBarButton2.ImageIndex = 1
        Me.toolBarButton2.ToolTipText = "Search"
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FormPrv02
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(692, 473)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.panelToolBar, Me.awPrintPreview1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPrv02"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preview"
        Me.panelToolBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
