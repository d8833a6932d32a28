Namespace DataMgr
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEditPsn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEditPsn))
        Me.listNavigate = New System.Windows.Forms.ListBox
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer
        Me.labelWeb = New System.Windows.Forms.Label
        Me.labelMail2 = New System.Windows.Forms.Label
        Me.labelMail1 = New System.Windows.Forms.Label
        Me.labelName2 = New System.Windows.Forms.Label
        Me.labelAddress = New System.Windows.Forms.Label
        Me.labelZip = New System.Windows.Forms.Label
        Me.buttonGetZip = New System.Windows.Forms.Button
        Me.labelId = New System.Windows.Forms.Label
        Me.textZip = New System.Windows.Forms.TextBox
        Me.labelItem2 = New System.Windows.Forms.Label
        Me.comboItem1 = New System.Windows.Forms.ComboBox
        Me.labelItem3 = New System.Windows.Forms.Label
        Me.labelOther = New System.Windows.Forms.Label
        Me.textName1 = New System.Windows.Forms.TextBox
        Me.textOther = New System.Windows.Forms.TextBox
        Me.labelTimestamp = New System.Windows.Forms.Label
        Me.textName2 = New System.Windows.Forms.TextBox
        Me.textId = New System.Windows.Forms.TextBox
        Me.labelName1 = New System.Windows.Forms.Label
        Me.textTimestamp = New System.Windows.Forms.TextBox
        Me.comboEditor = New System.Windows.Forms.ComboBox
        Me.labelEditor = New System.Windows.Forms.Label
        Me.textAddress1 = New System.Windows.Forms.TextBox
        Me.comboItem2 = New System.Windows.Forms.ComboBox
        Me.comboItem3 = New System.Windows.Forms.ComboBox
        Me.textTelephone1 = New System.Windows.Forms.TextBox
        Me.textTelephone2 = New System.Windows.Forms.TextBox
        Me.textTelephone3 = New System.Windows.Forms.TextBox
        Me.textMail1 = New System.Windows.Forms.TextBox
        Me.textMail2 = New System.Windows.Forms.TextBox
        Me.textWeb = New System.Windows.Forms.TextBox
        Me.buttonGetAddress = New System.Windows.Forms.Button
        Me.buttonMail1 = New System.Windows.Forms.Button
        Me.buttonMail2 = New System.Windows.Forms.Button
        Me.buttonWeb = New System.Windows.Forms.Button
        Me.labelTelephone1 = New System.Windows.Forms.Label
        Me.labelItem1 = New System.Windows.Forms.Label
        Me.labelTelephone2 = New System.Windows.Forms.Label
        Me.labelTelephone3 = New System.Windows.Forms.Label
        Me.textAddress2 = New System.Windows.Forms.TextBox
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.toolStripButtonSearch = New System.Windows.Forms.ToolStripButton
        Me.toolStripSplitButtonPreview = New System.Windows.Forms.ToolStripSplitButton
        Me.menuPreview01 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview02 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview03 = New System.Windows.Forms.ToolStripMenuItem
        Me.menuPreview04 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripButtonCSV = New System.Windows.Forms.ToolStripButton
        Me.awDbNavigate1 = New Telsano.Data.AwDbNavigate
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        Me.toolStrip1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.listNavigate.Size = New System.Drawing.Size(173, 436)
        Me.listNavigate.TabIndex = 0
        Me.listNavigate.TabStop = False
        Me.listNavigate.Tag = ""
        '
        'splitContainer1
        '
        Me.splitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitContainer1.IsSplitterFixed = True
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
        Me.splitContainer1.Panel2.Controls.Add(Me.labelWeb)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelMail2)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelMail1)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelName2)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelAddress)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelZip)
        Me.splitContainer1.Panel2.Controls.Add(Me.buttonGetZip)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelId)
        Me.splitContainer1.Panel2.Controls.Add(Me.textZip)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelItem2)
        Me.splitContainer1.Panel2.Controls.Add(Me.comboItem1)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelItem3)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelOther)
        Me.splitContainer1.Panel2.Controls.Add(Me.textName1)
        Me.splitContainer1.Panel2.Controls.Add(Me.textOther)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelTimestamp)
        Me.splitContainer1.Panel2.Controls.Add(Me.textName2)
        Me.splitContainer1.Panel2.Controls.Add(Me.textId)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelName1)
        Me.splitContainer1.Panel2.Controls.Add(Me.textTimestamp)
        Me.splitContainer1.Panel2.Controls.Add(Me.comboEditor)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelEditor)
        Me.splitContainer1.Panel2.Controls.Add(Me.textAddress1)
        Me.splitContainer1.Panel2.Controls.Add(Me.comboItem2)
        Me.splitContainer1.Panel2.Controls.Add(Me.comboItem3)
        Me.splitContainer1.Panel2.Controls.Add(Me.textTelephone1)
        Me.splitContainer1.Panel2.Controls.Add(Me.textTelephone2)
        Me.splitContainer1.Panel2.Controls.Add(Me.textTelephone3)
        Me.splitContainer1.Panel2.Controls.Add(Me.textMail1)
        Me.splitContainer1.Panel2.Controls.Add(Me.textMail2)
        Me.splitContainer1.Panel2.Controls.Add(Me.textWeb)
        Me.splitContainer1.Panel2.Controls.Add(Me.buttonGetAddress)
        Me.splitContainer1.Panel2.Controls.Add(Me.buttonMail1)
        Me.splitContainer1.Panel2.Controls.Add(Me.buttonMail2)
        Me.splitContainer1.Panel2.Controls.Add(Me.buttonWeb)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelTelephone1)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelItem1)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelTelephone2)
        Me.splitContainer1.Panel2.Controls.Add(Me.labelTelephone3)
        Me.splitContainer1.Panel2.Controls.Add(Me.textAddress2)
        Me.splitContainer1.Size = New System.Drawing.Size(703, 466)
        Me.splitContainer1.SplitterDistance = 203
        Me.splitContainer1.SplitterWidth = 1
        Me.splitContainer1.TabIndex = 2
        Me.splitContainer1.TabStop = False
        '
        'labelWeb
        '
        Me.labelWeb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelWeb.Location = New System.Drawing.Point(15, 265)
        Me.labelWeb.Name = "labelWeb"
        Me.labelWeb.Size = New System.Drawing.Size(90, 19)
        Me.labelWeb.TabIndex = 25
        Me.labelWeb.Text = "Web"
        Me.labelWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelMail2
        '
        Me.labelMail2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelMail2.Location = New System.Drawing.Point(15, 240)
        Me.labelMail2.Name = "labelMail2"
        Me.labelMail2.Size = New System.Drawing.Size(90, 19)
        Me.labelMail2.TabIndex = 22
        Me.labelMail2.Text = "E-mail 2"
        Me.labelMail2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelMail1
        '
        Me.labelMail1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelMail1.Location = New System.Drawing.Point(15, 215)
        Me.labelMail1.Name = "labelMail1"
        Me.labelMail1.Size = New System.Drawing.Size(90, 19)
        Me.labelMail1.TabIndex = 19
        Me.labelMail1.Text = "E-mail 1"
        Me.labelMail1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelName2
        '
        Me.labelName2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelName2.Location = New System.Drawing.Point(265, 40)
        Me.labelName2.Name = "labelName2"
        Me.labelName2.Size = New System.Drawing.Size(65, 19)
        Me.labelName2.TabIndex = 4
        Me.labelName2.Text = "Nickname"
        Me.labelName2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelAddress
        '
        Me.labelAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelAddress.Location = New System.Drawing.Point(16, 90)
        Me.labelAddress.Name = "labelAddress"
        Me.labelAddress.Size = New System.Drawing.Size(90, 44)
        Me.labelAddress.TabIndex = 9
        Me.labelAddress.Text = "Address"
        Me.labelAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelZip
        '
        Me.labelZip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelZip.Location = New System.Drawing.Point(16, 65)
        Me.labelZip.Name = "labelZip"
        Me.labelZip.Size = New System.Drawing.Size(90, 19)
        Me.labelZip.TabIndex = 6
        Me.labelZip.Text = "Zip Code"
        Me.labelZip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'buttonGetZip
        '
        Me.buttonGetZip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonGetZip.Location = New System.Drawing.Point(263, 64)
        Me.buttonGetZip.Name = "buttonGetZip"
        Me.buttonGetZip.Size = New System.Drawing.Size(60, 21)
        Me.buttonGetZip.TabIndex = 8
        Me.buttonGetZip.TabStop = False
        Me.buttonGetZip.Text = "Get"
        Me.toolTip1.SetToolTip(Me.buttonGetZip, "")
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
        'textZip
        '
        Me.textZip.Location = New System.Drawing.Point(109, 65)
        Me.textZip.Name = "textZip"
        Me.textZip.Size = New System.Drawing.Size(150, 19)
        Me.textZip.TabIndex = 7
        '
        'labelItem2
        '
        Me.labelItem2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelItem2.Location = New System.Drawing.Point(15, 316)
        Me.labelItem2.Name = "labelItem2"
        Me.labelItem2.Size = New System.Drawing.Size(90, 18)
        Me.labelItem2.TabIndex = 30
        Me.labelItem2.Text = "Item 2"
        Me.labelItem2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'comboItem1
        '
        Me.comboItem1.Location = New System.Drawing.Point(109, 290)
        Me.comboItem1.MaxDropDownItems = 20
        Me.comboItem1.Name = "comboItem1"
        Me.comboItem1.Size = New System.Drawing.Size(150, 20)
        Me.comboItem1.TabIndex = 29
        '
        'labelItem3
        '
        Me.labelItem3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelItem3.Location = New System.Drawing.Point(15, 341)
        Me.labelItem3.Name = "labelItem3"
        Me.labelItem3.Size = New System.Drawing.Size(90, 19)
        Me.labelItem3.TabIndex = 32
        Me.labelItem3.Text = "Item 3"
        Me.labelItem3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelOther
        '
        Me.labelOther.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelOther.Location = New System.Drawing.Point(15, 365)
        Me.labelOther.Name = "labelOther"
        Me.labelOther.Size = New System.Drawing.Size(90, 60)
        Me.labelOther.TabIndex = 34
        Me.labelOther.Text = "Others"
        Me.labelOther.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textName1
        '
        Me.textName1.Location = New System.Drawing.Point(109, 40)
        Me.textName1.Name = "textName1"
        Me.textName1.Size = New System.Drawing.Size(150, 19)
        Me.textName1.TabIndex = 3
        Me.textName1.Tag = ""
        '
        'textOther
        '
        Me.textOther.Location = New System.Drawing.Point(109, 365)
        Me.textOther.Multiline = True
        Me.textOther.Name = "textOther"
        Me.textOther.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textOther.Size = New System.Drawing.Size(375, 60)
        Me.textOther.TabIndex = 35
        '
        'labelTimestamp
        '
        Me.labelTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelTimestamp.Location = New System.Drawing.Point(265, 432)
        Me.labelTimestamp.Name = "labelTimestamp"
        Me.labelTimestamp.Size = New System.Drawing.Size(90, 19)
        Me.labelTimestamp.TabIndex = 38
        Me.labelTimestamp.Text = "Edit Date"
        Me.labelTimestamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textName2
        '
        Me.textName2.Location = New System.Drawing.Point(333, 40)
        Me.textName2.Name = "textName2"
        Me.textName2.Size = New System.Drawing.Size(150, 19)
        Me.textName2.TabIndex = 5
        Me.textName2.Tag = ""
        '
        'textId
        '
        Me.textId.BackColor = System.Drawing.SystemColors.Window
        Me.textId.Location = New System.Drawing.Point(109, 15)
        Me.textId.Name = "textId"
        Me.textId.ReadOnly = True
        Me.textId.Size = New System.Drawing.Size(150, 19)
        Me.textId.TabIndex = 1
        Me.textId.TabStop = False
        Me.textId.Tag = ""
        '
        'labelName1
        '
        Me.labelName1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelName1.Location = New System.Drawing.Point(15, 40)
        Me.labelName1.Name = "labelName1"
        Me.labelName1.Size = New System.Drawing.Size(90, 19)
        Me.labelName1.TabIndex = 2
        Me.labelName1.Text = "Name"
        Me.labelName1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textTimestamp
        '
        Me.textTimestamp.BackColor = System.Drawing.SystemColors.Window
        Me.textTimestamp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.textTimestamp.Location = New System.Drawing.Point(358, 432)
        Me.textTimestamp.Name = "textTimestamp"
        Me.textTimestamp.ReadOnly = True
        Me.textTimestamp.Size = New System.Drawing.Size(125, 19)
        Me.textTimestamp.TabIndex = 39
        Me.textTimestamp.TabStop = False
        '
        'comboEditor
        '
        Me.comboEditor.BackColor = System.Drawing.SystemColors.Window
        Me.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.comboEditor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboEditor.Location = New System.Drawing.Point(109, 431)
        Me.comboEditor.Name = "comboEditor"
        Me.comboEditor.Size = New System.Drawing.Size(150, 20)
        Me.comboEditor.TabIndex = 37
        Me.comboEditor.TabStop = False
        '
        'labelEditor
        '
        Me.labelEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelEditor.Location = New System.Drawing.Point(15, 432)
        Me.labelEditor.Name = "labelEditor"
        Me.labelEditor.Size = New System.Drawing.Size(90, 19)
        Me.labelEditor.TabIndex = 36
        Me.labelEditor.Text = "Editor"
        Me.labelEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textAddress1
        '
        Me.textAddress1.Location = New System.Drawing.Point(109, 90)
        Me.textAddress1.Name = "textAddress1"
        Me.textAddress1.Size = New System.Drawing.Size(310, 19)
        Me.textAddress1.TabIndex = 10
        '
        'comboItem2
        '
        Me.comboItem2.Location = New System.Drawing.Point(109, 315)
        Me.comboItem2.MaxDropDownItems = 20
        Me.comboItem2.Name = "comboItem2"
        Me.comboItem2.Size = New System.Drawing.Size(150, 20)
        Me.comboItem2.TabIndex = 31
        '
        'comboItem3
        '
        Me.comboItem3.Location = New System.Drawing.Point(109, 340)
        Me.comboItem3.MaxDropDownItems = 20
        Me.comboItem3.Name = "comboItem3"
        Me.comboItem3.Size = New System.Drawing.Size(150, 20)
        Me.comboItem3.TabIndex = 33
        '
        'textTelephone1
        '
        Me.textTelephone1.Location = New System.Drawing.Point(109, 140)
        Me.textTelephone1.Name = "textTelephone1"
        Me.textTelephone1.Size = New System.Drawing.Size(150, 19)
        Me.textTelephone1.TabIndex = 14
        '
        'textTelephone2
        '
        Me.textTelephone2.Location = New System.Drawing.Point(109, 165)
        Me.textTelephone2.Name = "textTelephone2"
        Me.textTelephone2.Size = New System.Drawing.Size(150, 19)
        Me.textTelephone2.TabIndex = 16
        '
        'textTelephone3
        '
        Me.textTelephone3.Location = New System.Drawing.Point(109, 190)
        Me.textTelephone3.Name = "textTelephone3"
        Me.textTelephone3.Size = New System.Drawing.Size(150, 19)
        Me.textTelephone3.TabIndex = 18
        '
        'textMail1
        '
        Me.textMail1.Location = New System.Drawing.Point(109, 215)
        Me.textMail1.Name = "textMail1"
        Me.textMail1.Size = New System.Drawing.Size(310, 19)
        Me.textMail1.TabIndex = 20
        '
        'textMail2
        '
        Me.textMail2.Location = New System.Drawing.Point(109, 240)
        Me.textMail2.Name = "textMail2"
        Me.textMail2.Size = New System.Drawing.Size(310, 19)
        Me.textMail2.TabIndex = 23
        '
        'textWeb
        '
        Me.textWeb.Location = New System.Drawing.Point(109, 265)
        Me.textWeb.Name = "textWeb"
        Me.textWeb.Size = New System.Drawing.Size(310, 19)
        Me.textWeb.TabIndex = 26
        '
        'buttonGetAddress
        '
        Me.buttonGetAddress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonGetAddress.Location = New System.Drawing.Point(423, 89)
        Me.buttonGetAddress.Name = "buttonGetAddress"
        Me.buttonGetAddress.Size = New System.Drawing.Size(60, 44)
        Me.buttonGetAddress.TabIndex = 12
        Me.buttonGetAddress.TabStop = False
        Me.buttonGetAddress.Text = "Get"
        Me.toolTip1.SetToolTip(Me.buttonGetAddress, "")
        '
        'buttonMail1
        '
        Me.buttonMail1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonMail1.Location = New System.Drawing.Point(423, 213)
        Me.buttonMail1.Name = "buttonMail1"
        Me.buttonMail1.Size = New System.Drawing.Size(60, 21)
        Me.buttonMail1.TabIndex = 21
        Me.buttonMail1.TabStop = False
        Me.buttonMail1.Text = "Mailer"
        Me.toolTip1.SetToolTip(Me.buttonMail1, "Start Mailer")
        '
        'buttonMail2
        '
        Me.buttonMail2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonMail2.Location = New System.Drawing.Point(423, 238)
        Me.buttonMail2.Name = "buttonMail2"
        Me.buttonMail2.Size = New System.Drawing.Size(60, 21)
        Me.buttonMail2.TabIndex = 24
        Me.buttonMail2.TabStop = False
        Me.buttonMail2.Text = "Mailer"
        Me.toolTip1.SetToolTip(Me.buttonMail2, "Start Mailer")
        '
        'buttonWeb
        '
        Me.buttonWeb.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonWeb.Location = New System.Drawing.Point(423, 263)
        Me.buttonWeb.Name = "buttonWeb"
        Me.buttonWeb.Size = New System.Drawing.Size(60, 21)
        Me.buttonWeb.TabIndex = 27
        Me.buttonWeb.TabStop = False
        Me.buttonWeb.Text = "Browser"
        Me.toolTip1.SetToolTip(Me.buttonWeb, "Start Browser")
        '
        'labelTelephone1
        '
        Me.labelTelephone1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelTelephone1.Location = New System.Drawing.Point(15, 140)
        Me.labelTelephone1.Name = "labelTelephone1"
        Me.labelTelephone1.Size = New System.Drawing.Size(90, 19)
        Me.labelTelephone1.TabIndex = 13
        Me.labelTelephone1.Text = "Phone 1"
        Me.labelTelephone1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelItem1
        '
        Me.labelItem1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelItem1.Location = New System.Drawing.Point(15, 291)
        Me.labelItem1.Name = "labelItem1"
        Me.labelItem1.Size = New System.Drawing.Size(90, 18)
        Me.labelItem1.TabIndex = 28
        Me.labelItem1.Text = "Item 1"
        Me.labelItem1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelTelephone2
        '
        Me.labelTelephone2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelTelephone2.Location = New System.Drawing.Point(15, 165)
        Me.labelTelephone2.Name = "labelTelephone2"
        Me.labelTelephone2.Size = New System.Drawing.Size(90, 19)
        Me.labelTelephone2.TabIndex = 15
        Me.labelTelephone2.Text = "Phone 2"
        Me.labelTelephone2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelTelephone3
        '
        Me.labelTelephone3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelTelephone3.Location = New System.Drawing.Point(15, 190)
        Me.labelTelephone3.Name = "labelTelephone3"
        Me.labelTelephone3.Size = New System.Drawing.Size(90, 19)
        Me.labelTelephone3.TabIndex = 17
        Me.labelTelephone3.Text = "Phone 3"
        Me.labelTelephone3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'textAddress2
        '
        Me.textAddress2.Location = New System.Drawing.Point(109, 115)
        Me.textAddress2.Name = "textAddress2"
        Me.textAddress2.Size = New System.Drawing.Size(310, 19)
        Me.textAddress2.TabIndex = 11
        '
        'toolStrip1
        '
        Me.toolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripSeparator1, Me.toolStripButtonSearch, Me.toolStripSplitButtonPreview, Me.toolStripButtonCSV})
        Me.toolStrip1.Location = New System.Drawing.Point(487, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStrip1.Size = New System.Drawing.Size(87, 25)
        Me.toolStrip1.TabIndex = 1
        Me.toolStrip1.Text = "toolStrip1"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolStripButtonSearch
        '
        Me.toolStripButtonSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonSearch.Image = CType(resources.GetObject("toolStripButtonSearch.Image"), System.Drawing.Image)
        Me.toolStripButtonSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonSearch.Name = "toolStripButtonSearch"
        Me.toolStripButtonSearch.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonSearch.ToolTipText = "Search in Detail"
        '
        'toolStripSplitButtonPreview
        '
        Me.toolStripSplitButtonPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripSplitButtonPreview.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPreview01, Me.menuPreview02, Me.menuPreview03, Me.menuPreview04})
        Me.toolStripSplitButtonPreview.Image = CType(resources.GetObject("toolStripSplitButtonPreview.Image"), System.Drawing.Image)
        Me.toolStripSplitButtonPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripSplitButtonPreview.Name = "toolStripSplitButtonPreview"
        Me.toolStripSplitButtonPreview.Size = New System.Drawing.Size(32, 22)
        Me.toolStripSplitButtonPreview.ToolTipText = "Preview"
        '
        'menuPreview01
        '
        Me.menuPreview01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuPreview01.Name = "menuPreview01"
        Me.menuPreview01.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview01.Text = "&Personal Data List"
        '
        'menuPreview02
        '
        Me.menuPreview02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuPreview02.Name = "menuPreview02"
        Me.menuPreview02.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview02.Text = "List by Item &1"
        '
        'menuPreview03
        '
        Me.menuPreview03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuPreview03.Name = "menuPreview03"
        Me.menuPreview03.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview03.Text = "List by Item &2"
        '
        'menuPreview04
        '
        Me.menuPreview04.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuPreview04.Name = "menuPreview04"
        Me.menuPreview04.Size = New System.Drawing.Size(382, 22)
        Me.menuPreview04.Text = "List by Item &3"
        '
        'toolStripButtonCSV
        '
        Me.toolStripButtonCSV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonCSV.Image = CType(resources.GetObject("toolStripButtonCSV.Image"), System.Drawing.Image)
        Me.toolStripButtonCSV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonCSV.Name = "toolStripButtonCSV"
        Me.toolStripButtonCSV.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButtonCSV.ToolTipText = "CSV Output"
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
        Me.awDbNavigate1.Size = New System.Drawing.Size(704, 25)
        Me.awDbNavigate1.SortEnabled = False
        Me.awDbNavigate1.SortText = ""
        Me.awDbNavigate1.TabIndex = 0
        '
        'FormEditPsn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(704, 492)
        Me.Controls.Add(Me.toolStrip1)
        Me.Controls.Add(Me.awDbNavigate1)
        Me.Controls.Add(Me.splitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FormEditPsn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Personal Data"
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.Panel2.PerformLayout()
        Me.splitContainer1.ResumeLayout(False)
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents awDbNavigate1 As Telsano.Data.AwDbNavigate
    Private listNavigate As System.Windows.Forms.ListBox
    Private splitContainer1 As System.Windows.Forms.SplitContainer
    Private labelWeb As System.Windows.Forms.Label
    Private labelMail2 As System.Windows.Forms.Label
    Private labelMail1 As System.Windows.Forms.Label
    Private labelName2 As System.Windows.Forms.Label
    Private labelAddress As System.Windows.Forms.Label
    Private labelZip As System.Windows.Forms.Label
    Private WithEvents buttonGetZip As System.Windows.Forms.Button
    Private toolTip1 As System.Windows.Forms.ToolTip
    Private labelId As System.Windows.Forms.Label
    Private textZip As System.Windows.Forms.TextBox
    Private labelItem2 As System.Windows.Forms.Label
    Private WithEvents comboItem1 As System.Windows.Forms.ComboBox
    Private labelItem3 As System.Windows.Forms.Label
    Private labelOther As System.Windows.Forms.Label
    Private textName1 As System.Windows.Forms.TextBox
    Private textOther As System.Windows.Forms.TextBox
    Private labelTimestamp As System.Windows.Forms.Label
    Private textName2 As System.Windows.Forms.TextBox
    Private textId As System.Windows.Forms.TextBox
    Private labelName1 As System.Windows.Forms.Label
    Private textTimestamp As System.Windows.Forms.TextBox
    Private comboEditor As System.Windows.Forms.ComboBox
    Private labelEditor As System.Windows.Forms.Label
    Private textAddress1 As System.Windows.Forms.TextBox
    Private WithEvents comboItem2 As System.Windows.Forms.ComboBox
    Private WithEvents comboItem3 As System.Windows.Forms.ComboBox
    Private textTelephone1 As System.Windows.Forms.TextBox
    Private textTelephone2 As System.Windows.Forms.TextBox
    Private textTelephone3 As System.Windows.Forms.TextBox
    Private textMail1 As System.Windows.Forms.TextBox
    Private textMail2 As System.Windows.Forms.TextBox
    Private textWeb As System.Windows.Forms.TextBox
    Private WithEvents buttonGetAddress As System.Windows.Forms.Button
    Private WithEvents buttonMail1 As System.Windows.Forms.Button
    Private WithEvents buttonMail2 As System.Windows.Forms.Button
    Private WithEvents buttonWeb As System.Windows.Forms.Button
    Private labelTelephone1 As System.Windows.Forms.Label
    Private labelItem1 As System.Windows.Forms.Label
    Private labelTelephone2 As System.Windows.Forms.Label
    Private labelTelephone3 As System.Windows.Forms.Label
    Private textAddress2 As System.Windows.Forms.TextBox
    Private WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Private toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private toolStripButtonSearch As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSplitButtonPreview As System.Windows.Forms.ToolStripSplitButton
    Private toolStripButtonCSV As System.Windows.Forms.ToolStripButton
    Private menuPreview01 As System.Windows.Forms.ToolStripMenuItem
    Private menuPreview02 As System.Windows.Forms.ToolStripMenuItem
    Private menuPreview03 As System.Windows.Forms.ToolStripMenuItem
    Private menuPreview04 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
