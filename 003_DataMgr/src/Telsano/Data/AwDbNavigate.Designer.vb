Namespace Telsano.Data

    Partial Public Class AwDbNavigate

#Region "コンポーネントデザイナで生成されたコード "

        'UserControl はコンポーネント クラスをオーバーライドして、コンポーネント一覧をクリーンアップします。
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        '必須
        Private components As System.ComponentModel.IContainer

        Private imageList1 As System.Windows.Forms.ImageList
        Private toolTip1 As System.Windows.Forms.ToolTip
        Private toolBarButton101 As System.Windows.Forms.ToolBarButton
        Private toolBarButton102 As System.Windows.Forms.ToolBarButton
        Private toolBarButton201 As System.Windows.Forms.ToolBarButton
        Private toolBarButton202 As System.Windows.Forms.ToolBarButton
        Private toolBarButton203 As System.Windows.Forms.ToolBarButton
        Private toolBarButton204 As System.Windows.Forms.ToolBarButton
        Private toolBarButton205 As System.Windows.Forms.ToolBarButton
        Private toolBarButton206 As System.Windows.Forms.ToolBarButton
        Private toolBarButton207 As System.Windows.Forms.ToolBarButton
        Private toolBarButton208 As System.Windows.Forms.ToolBarButton
        Private toolBarButton209 As System.Windows.Forms.ToolBarButton
        Private toolBarButton301 As System.Windows.Forms.ToolBarButton
        Private toolBarButton302 As System.Windows.Forms.ToolBarButton
        Private panelSearch As System.Windows.Forms.Panel
        Private panelToolbar As System.Windows.Forms.Panel
        Private textDummy As System.Windows.Forms.TextBox
        Private labelRowCount As System.Windows.Forms.Label
        Private panelToolbar1 As System.Windows.Forms.Panel
        Private WithEvents toolBar1 As System.Windows.Forms.ToolBar
        Private panelToolbar2 As System.Windows.Forms.Panel
        Private WithEvents toolBar2 As System.Windows.Forms.ToolBar
        Private panelToolbar3 As System.Windows.Forms.Panel
        Private WithEvents toolBar3 As System.Windows.Forms.ToolBar
        Private WithEvents textSearch As System.Windows.Forms.TextBox
        Private WithEvents textRowNumber As System.Windows.Forms.TextBox
        Private labelNaviSeparator As System.Windows.Forms.Label
        Private panelInfo As System.Windows.Forms.Panel

        'メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
        'コンポーネント デザイナを使用して変更できます。 
        'コード エディタを使用して変更しないでください。
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AwDbNavigate))
            Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
            Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.textRowNumber = New System.Windows.Forms.TextBox()
            Me.textSearch = New System.Windows.Forms.TextBox()
            Me.panelToolbar = New System.Windows.Forms.Panel()
            Me.panelSearch = New System.Windows.Forms.Panel()
            Me.panelToolbar1 = New System.Windows.Forms.Panel()
            Me.toolBar1 = New System.Windows.Forms.ToolBar()
            Me.toolBarButton101 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton102 = New System.Windows.Forms.ToolBarButton()
            Me.textDummy = New System.Windows.Forms.TextBox()
            Me.panelToolbar2 = New System.Windows.Forms.Panel()
            Me.toolBar2 = New System.Windows.Forms.ToolBar()
            Me.toolBarButton201 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton202 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton203 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton204 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton205 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton206 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton207 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton208 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton209 = New System.Windows.Forms.ToolBarButton()
            Me.panelToolbar3 = New System.Windows.Forms.Panel()
            Me.toolBar3 = New System.Windows.Forms.ToolBar()
            Me.toolBarButton301 = New System.Windows.Forms.ToolBarButton()
            Me.toolBarButton302 = New System.Windows.Forms.ToolBarButton()
            Me.panelInfo = New System.Windows.Forms.Panel()
            Me.labelRowCount = New System.Windows.Forms.Label()
            Me.labelNaviSeparator = New System.Windows.Forms.Label()
            Me.panelToolbar.SuspendLayout()
            Me.panelSearch.SuspendLayout()
            Me.panelToolbar1.SuspendLayout()
            Me.panelToolbar2.SuspendLayout()
            Me.panelToolbar3.SuspendLayout()
            Me.panelInfo.SuspendLayout()
            Me.SuspendLayout()
            '
            'imageList1
            '
            Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
            Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
            Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
            '
            'textRowNumber
            '
            Me.textRowNumber.BackColor = System.Drawing.SystemColors.Window
            Me.textRowNumber.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.textRowNumber.ForeColor = System.Drawing.SystemColors.WindowText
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
            Me.textSearch.BackColor = System.Drawing.SystemColors.Window
            Me.textSearch.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.textSearch.Location = New System.Drawing.Point(3, 2)
            Me.textSearch.Name = "textSearch"
            Me.textSearch.Size = New System.Drawing.Size(116, 12)
            Me.textSearch.TabIndex = 0
            Me.textSearch.TabStop = False
            Me.textSearch.Tag = "1"
            Me.textSearch.Text = ""
            Me.toolTip1.SetToolTip(Me.textSearch, "Search Text")
            '
            'panelToolbar
            '
            Me.panelToolbar.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
            Me.panelToolbar.Controls.AddRange(New System.Windows.Forms.Control() {Me.panelSearch, Me.panelToolbar1, Me.textDummy, Me.panelToolbar2, Me.panelToolbar3, Me.panelInfo})
            Me.panelToolbar.Name = "panelToolbar"
            Me.panelToolbar.Size = New System.Drawing.Size(600, 24)
            Me.panelToolbar.TabIndex = 0
            '
            'panelSearch
            '
            Me.panelSearch.BackColor = System.Drawing.SystemColors.Window
            Me.panelSearch.Controls.AddRange(New System.Windows.Forms.Control() {Me.textSearch})
            Me.panelSearch.Location = New System.Drawing.Point(317, 4)
            Me.panelSearch.Name = "panelSearch"
            Me.panelSearch.Size = New System.Drawing.Size(120, 16)
            Me.panelSearch.TabIndex = 4
            '
            'panelToolbar1
            '
            Me.panelToolbar1.Controls.AddRange(New System.Windows.Forms.Control() {Me.toolBar1})
            Me.panelToolbar1.Location = New System.Drawing.Point(2, 1)
            Me.panelToolbar1.Name = "panelToolbar1"
            Me.panelToolbar1.Size = New System.Drawing.Size(48, 23)
            Me.panelToolbar1.TabIndex = 1
            '
            'toolBar1
            '
            Me.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
            Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton101, Me.toolBarButton102})
            Me.toolBar1.Divider = False
            Me.toolBar1.DropDownArrows = True
            Me.toolBar1.ImageList = Me.imageList1
            Me.toolBar1.Name = "toolBar1"
            Me.toolBar1.ShowToolTips = True
            Me.toolBar1.Size = New System.Drawing.Size(48, 23)
            Me.toolBar1.TabIndex = 0
            Me.toolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
            Me.toolBar1.Wrappable = False
            '
            'toolBarButton101
            '
            Me.toolBarButton101.ImageIndex = 0
            Me.toolBarButton101.ToolTipText = "Move to First Record (Ctrl+Home)"
            '
            'toolBarButton102
            '
            Me.toolBarButton102.ImageIndex = 1
            Me.toolBarButton102.ToolTipText = "Move to Previous Record (Ctrl+Left)"
            '
            'textDummy
            '
            Me.textDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.textDummy.Location = New System.Drawing.Point(5, 5)
            Me.textDummy.Name = "textDummy"
            Me.textDummy.Size = New System.Drawing.Size(10, 12)
            Me.textDummy.TabIndex = 0
            Me.textDummy.Text = ""
            '
            'panelToolbar2
            '
            Me.panelToolbar2.Controls.AddRange(New System.Windows.Forms.Control() {Me.toolBar2})
            Me.panelToolbar2.Location = New System.Drawing.Point(158, 1)
            Me.panelToolbar2.Name = "panelToolbar2"
            Me.panelToolbar2.Size = New System.Drawing.Size(156, 23)
            Me.panelToolbar2.TabIndex = 3
            '
            'toolBar2
            '
            Me.toolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
            Me.toolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton201, Me.toolBarButton202, Me.toolBarButton203, Me.toolBarButton204, Me.toolBarButton205, Me.toolBarButton206, Me.toolBarButton207, Me.toolBarButton208, Me.toolBarButton209})
            Me.toolBar2.Divider = False
            Me.toolBar2.DropDownArrows = True
            Me.toolBar2.ImageList = Me.imageList1
            Me.toolBar2.Name = "toolBar2"
            Me.toolBar2.ShowToolTips = True
            Me.toolBar2.Size = New System.Drawing.Size(156, 23)
            Me.toolBar2.TabIndex = 0
            Me.toolBar2.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
            Me.toolBar2.Wrappable = False
            '
            'toolBarButton201
            '
            Me.toolBarButton201.ImageIndex = 2
            Me.toolBarButton201.ToolTipText = "Move to Next Record (Ctrl+Right)"
            '
            'toolBarButton202
            '
            Me.toolBarButton202.ImageIndex = 3
            Me.toolBarButton202.ToolTipText = "Move to Last Record (Ctrl+End)"
            '
            'toolBarButton203
            '
            Me.toolBarButton203.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
            '
            'toolBarButton204
            '
            Me.toolBarButton204.ImageIndex = 4
            Me.toolBarButton204.ToolTipText = "Add New Record (Ctrl+Insert)"
            '
            'toolBarButton205
            '
            Me.toolBarButton205.ImageIndex = 5
            Me.toolBarButton205.ToolTipText = "Delete Current Record (Ctrl+Delete)"
            '
            'toolBarButton206
            '
            Me.toolBarButton206.ImageIndex = 6
            Me.toolBarButton206.ToolTipText = "Update (Ctrl+Enter)"
            '
            'toolBarButton207
            '
            Me.toolBarButton207.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
            '
            'toolBarButton208
            '
            Me.toolBarButton208.ImageIndex = 7
            Me.toolBarButton208.ToolTipText = "Sort"
            '
            'toolBarButton209
            '
            Me.toolBarButton209.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
            '
            'panelToolbar3
            '
            Me.panelToolbar3.Controls.AddRange(New System.Windows.Forms.Control() {Me.toolBar3})
            Me.panelToolbar3.Location = New System.Drawing.Point(441, 1)
            Me.panelToolbar3.Name = "panelToolbar3"
            Me.panelToolbar3.Size = New System.Drawing.Size(50, 23)
            Me.panelToolbar3.TabIndex = 5
            '
            'toolBar3
            '
            Me.toolBar3.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
            Me.toolBar3.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton301, Me.toolBarButton302})
            Me.toolBar3.Divider = False
            Me.toolBar3.DropDownArrows = True
            Me.toolBar3.ImageList = Me.imageList1
            Me.toolBar3.Name = "toolBar3"
            Me.toolBar3.ShowToolTips = True
            Me.toolBar3.Size = New System.Drawing.Size(50, 23)
            Me.toolBar3.TabIndex = 0
            Me.toolBar3.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
            Me.toolBar3.Wrappable = False
            '
            'toolBarButton301
            '
            Me.toolBarButton301.ImageIndex = 8
            Me.toolBarButton301.ToolTipText = "Execute Search"
            '
            'toolBarButton302
            '
            Me.toolBarButton302.ImageIndex = 9
            Me.toolBarButton302.ToolTipText = "Clear Search Condition"
            '
            'panelInfo
            '
            Me.panelInfo.BackColor = System.Drawing.SystemColors.Window
            Me.panelInfo.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelRowCount, Me.labelNaviSeparator, Me.textRowNumber})
            Me.panelInfo.Location = New System.Drawing.Point(54, 4)
            Me.panelInfo.Name = "panelInfo"
            Me.panelInfo.Size = New System.Drawing.Size(100, 16)
            Me.panelInfo.TabIndex = 1
            '
            'labelRowCount
            '
            Me.labelRowCount.BackColor = System.Drawing.SystemColors.Window
            Me.labelRowCount.Location = New System.Drawing.Point(60, 2)
            Me.labelRowCount.Name = "labelRowCount"
            Me.labelRowCount.Size = New System.Drawing.Size(40, 14)
            Me.labelRowCount.TabIndex = 2
            Me.labelRowCount.Text = "0"
            Me.labelRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'labelNaviSeparator
            '
            Me.labelNaviSeparator.BackColor = System.Drawing.SystemColors.Window
            Me.labelNaviSeparator.Location = New System.Drawing.Point(46, 2)
            Me.labelNaviSeparator.Name = "labelNaviSeparator"
            Me.labelNaviSeparator.Size = New System.Drawing.Size(10, 14)
            Me.labelNaviSeparator.TabIndex = 1
            Me.labelNaviSeparator.Text = "/"
            Me.labelNaviSeparator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'AwDbNavigate
            '
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.panelToolbar})
            Me.Name = "AwDbNavigate"
            Me.Size = New System.Drawing.Size(600, 24)
            Me.panelToolbar.ResumeLayout(False)
            Me.panelSearch.ResumeLayout(False)
            Me.panelToolbar1.ResumeLayout(False)
            Me.panelToolbar2.ResumeLayout(False)
            Me.panelToolbar3.ResumeLayout(False)
            Me.panelInfo.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

#End Region

    End Class

End Namespace
