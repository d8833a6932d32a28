Namespace DataMgr
Partial Public Class FormDlgSearch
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
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private WithEvents buttonClear As System.Windows.Forms.Button
    Private WithEvents comboMemory As System.Windows.Forms.ComboBox
    Private WithEvents radioPageChange1 As System.Windows.Forms.RadioButton
    Private buttonCancel As System.Windows.Forms.Button
    Private buttonOk As System.Windows.Forms.Button
    Private panelSearch1 As System.Windows.Forms.Panel
    Private panelSearch2 As System.Windows.Forms.Panel
    Private radioPageChange2 As System.Windows.Forms.RadioButton
    Private labelMarker1 As System.Windows.Forms.Label
    Private labelMarker2 As System.Windows.Forms.Label
    Private textDummy As System.Windows.Forms.TextBox
    Private panel2 As System.Windows.Forms.Panel
    Private labelMemory As System.Windows.Forms.Label
    Private labelSearch1 As System.Windows.Forms.Label
    Private labelSearch2 As System.Windows.Forms.Label
    Private panel1 As System.Windows.Forms.Panel
    Private labelLine1 As System.Windows.Forms.Label
    Private labelLine2 As System.Windows.Forms.Label
    Private awDbSearch9 As Telsano.Data.AwDbSearch
    Private awDbSearch8 As Telsano.Data.AwDbSearch
    Private awDbSearch7 As Telsano.Data.AwDbSearch
    Private awDbSearch6 As Telsano.Data.AwDbSearch
    Private awDbSearch5 As Telsano.Data.AwDbSearch
    Private awDbSearch4 As Telsano.Data.AwDbSearch
    Private awDbSearch3 As Telsano.Data.AwDbSearch
    Private awDbSearch2 As Telsano.Data.AwDbSearch
    Private awDbSearch1 As Telsano.Data.AwDbSearch
    Private awDbSearch0 As Telsano.Data.AwDbSearch
    Private awDbSearch10 As Telsano.Data.AwDbSearch
    Private awDbSearch11 As Telsano.Data.AwDbSearch
    Private awDbSearch12 As Telsano.Data.AwDbSearch
    Private awDbSearch13 As Telsano.Data.AwDbSearch
    Private awDbSearch14 As Telsano.Data.AwDbSearch
    Private awDbSearch15 As Telsano.Data.AwDbSearch
    Private awDbSearch16 As Telsano.Data.AwDbSearch
    Private awDbSearch17 As Telsano.Data.AwDbSearch
    Private awDbSearch18 As Telsano.Data.AwDbSearch
    Private awDbSearch19 As Telsano.Data.AwDbSearch

    Private Sub InitializeComponent()
        Me.buttonClear = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.buttonOk = New System.Windows.Forms.Button
        Me.panel2 = New System.Windows.Forms.Panel
        Me.labelMemory = New System.Windows.Forms.Label
        Me.comboMemory = New System.Windows.Forms.ComboBox
        Me.panelSearch1 = New System.Windows.Forms.Panel
        Me.labelSearch1 = New System.Windows.Forms.Label
        Me.awDbSearch9 = New Telsano.Data.AwDbSearch
        Me.awDbSearch8 = New Telsano.Data.AwDbSearch
        Me.awDbSearch7 = New Telsano.Data.AwDbSearch
        Me.awDbSearch6 = New Telsano.Data.AwDbSearch
        Me.awDbSearch5 = New Telsano.Data.AwDbSearch
        Me.awDbSearch4 = New Telsano.Data.AwDbSearch
        Me.awDbSearch3 = New Telsano.Data.AwDbSearch
        Me.awDbSearch2 = New Telsano.Data.AwDbSearch
        Me.awDbSearch1 = New Telsano.Data.AwDbSearch
        Me.awDbSearch0 = New Telsano.Data.AwDbSearch
        Me.panelSearch2 = New System.Windows.Forms.Panel
        Me.labelSearch2 = New System.Windows.Forms.Label
        Me.awDbSearch10 = New Telsano.Data.AwDbSearch
        Me.awDbSearch11 = New Telsano.Data.AwDbSearch
        Me.awDbSearch12 = New Telsano.Data.AwDbSearch
        Me.awDbSearch13 = New Telsano.Data.AwDbSearch
        Me.awDbSearch14 = New Telsano.Data.AwDbSearch
        Me.awDbSearch15 = New Telsano.Data.AwDbSearch
        Me.awDbSearch16 = New Telsano.Data.AwDbSearch
        Me.awDbSearch17 = New Telsano.Data.AwDbSearch
        Me.awDbSearch18 = New Telsano.Data.AwDbSearch
        Me.awDbSearch19 = New Telsano.Data.AwDbSearch
        Me.panel1 = New System.Windows.Forms.Panel
        Me.radioPageChange1 = New System.Windows.Forms.RadioButton
        Me.radioPageChange2 = New System.Windows.Forms.RadioButton
        Me.labelMarker2 = New System.Windows.Forms.Label
        Me.labelMarker1 = New System.Windows.Forms.Label
        Me.labelLine1 = New System.Windows.Forms.Label
        Me.labelLine2 = New System.Windows.Forms.Label
        Me.textDummy = New System.Windows.Forms.TextBox
        Me.panel2.SuspendLayout()
        Me.panelSearch1.SuspendLayout()
        Me.panelSearch2.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'buttonClear
        '
        Me.buttonClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonClear.Location = New System.Drawing.Point(265, 5)
        Me.buttonClear.Name = "buttonClear"
        Me.buttonClear.Size = New System.Drawing.Size(125, 21)
        Me.buttonClear.TabIndex = 2
        Me.buttonClear.Text = "Clear Condition"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(425, 360)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(90, 23)
        Me.buttonCancel.TabIndex = 8
        Me.buttonCancel.Text = "Cancel"
        '
        'buttonOk
        '
        Me.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOk.Location = New System.Drawing.Point(325, 360)
        Me.buttonOk.Name = "buttonOk"
        Me.buttonOk.Size = New System.Drawing.Size(90, 23)
        Me.buttonOk.TabIndex = 7
        Me.buttonOk.Text = "OK"
        '
        'panel2
        '
        Me.panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelMemory, Me.comboMemory})
        Me.panel2.Location = New System.Drawing.Point(410, 10)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(110, 30)
        Me.panel2.TabIndex = 2
        '
        'labelMemory
        '
        Me.labelMemory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelMemory.Location = New System.Drawing.Point(5, 5)
        Me.labelMemory.Name = "labelMemory"
        Me.labelMemory.Size = New System.Drawing.Size(50, 20)
        Me.labelMemory.TabIndex = 0
        Me.labelMemory.Text = "Memory"
        Me.labelMemory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'comboMemory
        '
        Me.comboMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboMemory.Location = New System.Drawing.Point(60, 5)
        Me.comboMemory.MaxDropDownItems = 20
        Me.comboMemory.Name = "comboMemory"
        Me.comboMemory.Size = New System.Drawing.Size(45, 20)
        Me.comboMemory.TabIndex = 1
        '
        'panelSearch1
        '
        Me.panelSearch1.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelSearch1, Me.awDbSearch9, Me.awDbSearch8, Me.awDbSearch7, Me.awDbSearch6, Me.awDbSearch5, Me.awDbSearch4, Me.awDbSearch3, Me.awDbSearch2, Me.awDbSearch1, Me.awDbSearch0})
        Me.panelSearch1.Location = New System.Drawing.Point(10, 50)
        Me.panelSearch1.Name = "panelSearch1"
        Me.panelSearch1.Size = New System.Drawing.Size(510, 295)
        Me.panelSearch1.TabIndex = 4
        '
        'labelSearch1
        '
        Me.labelSearch1.Location = New System.Drawing.Point(5, 3)
        Me.labelSearch1.Name = "labelSearch1"
        Me.labelSearch1.Size = New System.Drawing.Size(500, 20)
        Me.labelSearch1.TabIndex = 0
        Me.labelSearch1.Text = "Search data that matched the following all conditions."
        Me.labelSearch1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'awDbSearch9
        '
        Me.awDbSearch9.Location = New System.Drawing.Point(5, 268)
        Me.awDbSearch9.Name = "awDbSearch9"
        Me.awDbSearch9.SettingText = "-1;;-1;-1"
        Me.awDbSearch9.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch9.TabIndex = 10
        '
        'awDbSearch8
        '
        Me.awDbSearch8.Location = New System.Drawing.Point(5, 241)
        Me.awDbSearch8.Name = "awDbSearch8"
        Me.awDbSearch8.SettingText = "-1;;-1;-1"
        Me.awDbSearch8.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch8.TabIndex = 9
        '
        'awDbSearch7
        '
        Me.awDbSearch7.Location = New System.Drawing.Point(5, 214)
        Me.awDbSearch7.Name = "awDbSearch7"
        Me.awDbSearch7.SettingText = "-1;;-1;-1"
        Me.awDbSearch7.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch7.TabIndex = 8
        '
        'awDbSearch6
        '
        Me.awDbSearch6.Location = New System.Drawing.Point(5, 187)
        Me.awDbSearch6.Name = "awDbSearch6"
        Me.awDbSearch6.SettingText = "-1;;-1;-1"
        Me.awDbSearch6.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch6.TabIndex = 7
        '
        'awDbSearch5
        '
        Me.awDbSearch5.Location = New System.Drawing.Point(5, 160)
        Me.awDbSearch5.Name = "awDbSearch5"
        Me.awDbSearch5.SettingText = "-1;;-1;-1"
        Me.awDbSearch5.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch5.TabIndex = 6
        '
        'awDbSearch4
        '
        Me.awDbSearch4.Location = New System.Drawing.Point(5, 133)
        Me.awDbSearch4.Name = "awDbSearch4"
        Me.awDbSearch4.SettingText = "-1;;-1;-1"
        Me.awDbSearch4.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch4.TabIndex = 5
        '
        'awDbSearch3
        '
        Me.awDbSearch3.Location = New System.Drawing.Point(5, 106)
        Me.awDbSearch3.Name = "awDbSearch3"
        Me.awDbSearch3.SettingText = "-1;;-1;-1"
        Me.awDbSearch3.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch3.TabIndex = 4
        '
        'awDbSearch2
        '
        Me.awDbSearch2.Location = New System.Drawing.Point(5, 79)
        Me.awDbSearch2.Name = "awDbSearch2"
        Me.awDbSearch2.SettingText = "-1;;-1;-1"
        Me.awDbSearch2.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch2.TabIndex = 3
        '
        'awDbSearch1
        '
        Me.awDbSearch1.Location = New System.Drawing.Point(5, 52)
        Me.awDbSearch1.Name = "awDbSearch1"
        Me.awDbSearch1.SettingText = "-1;;-1;-1"
        Me.awDbSearch1.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch1.TabIndex = 2
        '
        'awDbSearch0
        '
        Me.awDbSearch0.Location = New System.Drawing.Point(5, 25)
        Me.awDbSearch0.Name = "awDbSearch0"
        Me.awDbSearch0.SettingText = "-1;;-1;-1"
        Me.awDbSearch0.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch0.TabIndex = 1
        '
        'panelSearch2
        '
        Me.panelSearch2.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelSearch2, Me.awDbSearch10, Me.awDbSearch11, Me.awDbSearch12, Me.awDbSearch13, Me.awDbSearch14, Me.awDbSearch15, Me.awDbSearch16, Me.awDbSearch17, Me.awDbSearch18, Me.awDbSearch19})
        Me.panelSearch2.Location = New System.Drawing.Point(10, 50)
        Me.panelSearch2.Name = "panelSearch2"
        Me.panelSearch2.Size = New System.Drawing.Size(510, 295)
        Me.panelSearch2.TabIndex = 5
        '
        'labelSearch2
        '
        Me.labelSearch2.Location = New System.Drawing.Point(5, 3)
        Me.labelSearch2.Name = "labelSearch2"
        Me.labelSearch2.Size = New System.Drawing.Size(500, 20)
        Me.labelSearch2.TabIndex = 0
        Me.labelSearch2.Text = "Search data that matched one of the following conditions."
        Me.labelSearch2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'awDbSearch10
        '
        Me.awDbSearch10.Location = New System.Drawing.Point(5, 268)
        Me.awDbSearch10.Name = "awDbSearch10"
        Me.awDbSearch10.SettingText = "-1;;-1;-1"
        Me.awDbSearch10.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch10.TabIndex = 10
        '
        'awDbSearch11
        '
        Me.awDbSearch11.Location = New System.Drawing.Point(5, 241)
        Me.awDbSearch11.Name = "awDbSearch11"
        Me.awDbSearch11.SettingText = "-1;;-1;-1"
        Me.awDbSearch11.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch11.TabIndex = 9
        '
        'awDbSearch12
        '
        Me.awDbSearch12.Location = New System.Drawing.Point(5, 214)
        Me.awDbSearch12.Name = "awDbSearch12"
        Me.awDbSearch12.SettingText = "-1;;-1;-1"
        Me.awDbSearch12.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch12.TabIndex = 8
        '
        'awDbSearch13
        '
        Me.awDbSearch13.Location = New System.Drawing.Point(5, 187)
        Me.awDbSearch13.Name = "awDbSearch13"
        Me.awDbSearch13.SettingText = "-1;;-1;-1"
        Me.awDbSearch13.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch13.TabIndex = 7
        '
        'awDbSearch14
        '
        Me.awDbSearch14.Location = New System.Drawing.Point(5, 160)
        Me.awDbSearch14.Name = "awDbSearch14"
        Me.awDbSearch14.SettingText = "-1;;-1;-1"
        Me.awDbSearch14.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch14.TabIndex = 6
        '
        'awDbSearch15
        '
        Me.awDbSearch15.Location = New System.Drawing.Point(5, 133)
        Me.awDbSearch15.Name = "awDbSearch15"
        Me.awDbSearch15.SettingText = "-1;;-1;-1"
        Me.awDbSearch15.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch15.TabIndex = 5
        '
        'awDbSearch16
        '
        Me.awDbSearch16.Location = New System.Drawing.Point(5, 106)
        Me.awDbSearch16.Name = "awDbSearch16"
        Me.awDbSearch16.SettingText = "-1;;-1;-1"
        Me.awDbSearch16.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch16.TabIndex = 4
        '
        'awDbSearch17
        '
        Me.awDbSearch17.Location = New System.Drawing.Point(5, 79)
        Me.awDbSearch17.Name = "awDbSearch17"
        Me.awDbSearch17.SettingText = "-1;;-1;-1"
        Me.awDbSearch17.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch17.TabIndex = 3
        '
        'awDbSearch18
        '
        Me.awDbSearch18.Location = New System.Drawing.Point(5, 52)
        Me.awDbSearch18.Name = "awDbSearch18"
        Me.awDbSearch18.SettingText = "-1;;-1;-1"
        Me.awDbSearch18.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch18.TabIndex = 2
        '
        'awDbSearch19
        '
        Me.awDbSearch19.Location = New System.Drawing.Point(5, 25)
        Me.awDbSearch19.Name = "awDbSearch19"
        Me.awDbSearch19.SettingText = "-1;;-1;-1"
        Me.awDbSearch19.Size = New System.Drawing.Size(500, 24)
        Me.awDbSearch19.TabIndex = 1
        '
        'panel1
        '
        Me.panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.radioPageChange1, Me.radioPageChange2, Me.buttonClear, Me.labelMarker2, Me.labelMarker1})
        Me.panel1.Location = New System.Drawing.Point(10, 10)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(400, 30)
        Me.panel1.TabIndex = 1
        '
        'radioPageChange1
        '
        Me.radioPageChange1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioPageChange1.Checked = True
        Me.radioPageChange1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radioPageChange1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radioPageChange1.Location = New System.Drawing.Point(5, 5)
        Me.radioPageChange1.Name = "radioPageChange1"
        Me.radioPageChange1.Size = New System.Drawing.Size(125, 21)
        Me.radioPageChange1.TabIndex = 0
        Me.radioPageChange1.TabStop = True
        Me.radioPageChange1.Text = "Necessary Condition"
        Me.radioPageChange1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radioPageChange2
        '
        Me.radioPageChange2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioPageChange2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radioPageChange2.Location = New System.Drawing.Point(135, 5)
        Me.radioPageChange2.Name = "radioPageChange2"
        Me.radioPageChange2.Size = New System.Drawing.Size(125, 21)
        Me.radioPageChange2.TabIndex = 1
        Me.radioPageChange2.Text = "Selection Condition"
        Me.radioPageChange2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelMarker2
        '
        Me.labelMarker2.BackColor = System.Drawing.Color.Yellow
        Me.labelMarker2.Location = New System.Drawing.Point(136, 0)
        Me.labelMarker2.Name = "labelMarker2"
        Me.labelMarker2.Size = New System.Drawing.Size(123, 2)
        Me.labelMarker2.TabIndex = 4
        Me.labelMarker2.Visible = False
        '
        'labelMarker1
        '
        Me.labelMarker1.BackColor = System.Drawing.Color.Yellow
        Me.labelMarker1.Location = New System.Drawing.Point(6, 0)
        Me.labelMarker1.Name = "labelMarker1"
        Me.labelMarker1.Size = New System.Drawing.Size(123, 2)
        Me.labelMarker1.TabIndex = 3
        Me.labelMarker1.Visible = False
        '
        'labelLine1
        '
        Me.labelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelLine1.Location = New System.Drawing.Point(15, 45)
        Me.labelLine1.Name = "labelLine1"
        Me.labelLine1.Size = New System.Drawing.Size(500, 2)
        Me.labelLine1.TabIndex = 3
        '
        'labelLine2
        '
        Me.labelLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelLine2.Location = New System.Drawing.Point(15, 350)
        Me.labelLine2.Name = "labelLine2"
        Me.labelLine2.Size = New System.Drawing.Size(500, 2)
        Me.labelLine2.TabIndex = 6
        '
        'textDummy
        '
        Me.textDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textDummy.Location = New System.Drawing.Point(20, 20)
        Me.textDummy.Name = "textDummy"
        Me.textDummy.Size = New System.Drawing.Size(12, 12)
        Me.textDummy.TabIndex = 0
        Me.textDummy.Text = ""
        '
        'FormDlgSearch
        '
        Me.AcceptButton = Me.buttonOk
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(529, 395)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelLine1, Me.panel1, Me.panel2, Me.buttonCancel, Me.buttonOk, Me.labelLine2, Me.panelSearch1, Me.panelSearch2, Me.textDummy})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDlgSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
        Me.panel2.ResumeLayout(False)
        Me.panelSearch1.ResumeLayout(False)
        Me.panelSearch2.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
