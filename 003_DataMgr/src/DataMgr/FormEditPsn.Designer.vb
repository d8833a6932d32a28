Namespace DataMgr
Partial Class FormEditPsn
    Inherits System.Windows.Forms.Form

    Private listNavigate As System.Windows.Forms.ListBox
    Private toolTip1 As System.Windows.Forms.ToolTip
    Private textZip As System.Windows.Forms.TextBox
    Private textName1 As System.Windows.Forms.TextBox
    Private textId As System.Windows.Forms.TextBox
    Private textName2 As System.Windows.Forms.TextBox
    Private WithEvents buttonGetZip As System.Windows.Forms.Button
    Private WithEvents buttonGetAddress As System.Windows.Forms.Button
    Private WithEvents awDbNavigate1 As Telsano.Data.AwDbNavigate
    Private splitter1 As System.Windows.Forms.Splitter
    Private panel2 As System.Windows.Forms.Panel
    Private WithEvents toolBar1 As System.Windows.Forms.ToolBar
    Private WithEvents buttonMail1 As System.Windows.Forms.Button
    Private WithEvents buttonMail2 As System.Windows.Forms.Button
    Private WithEvents buttonWeb As System.Windows.Forms.Button
    Private panel1 As System.Windows.Forms.Panel
    Private panel3 As System.Windows.Forms.Panel
    Private toolBarButton1 As System.Windows.Forms.ToolBarButton
    Private toolBarButton2 As System.Windows.Forms.ToolBarButton
    Private toolBarButton3 As System.Windows.Forms.ToolBarButton
    Private imageList1 As System.Windows.Forms.ImageList
    Private WithEvents menuPreview01 As System.Windows.Forms.MenuItem
    Private WithEvents menuPreview02 As System.Windows.Forms.MenuItem
    Private WithEvents menuPreview03 As System.Windows.Forms.MenuItem
    Private panelToolBar As System.Windows.Forms.Panel
    Private textAddress1 As System.Windows.Forms.TextBox
    Private comboEditor As System.Windows.Forms.ComboBox
    Private textOther As System.Windows.Forms.TextBox
    Private textTimestamp As System.Windows.Forms.TextBox
    Private textTelephone1 As System.Windows.Forms.TextBox
    Private textTelephone2 As System.Windows.Forms.TextBox
    Private textTelephone3 As System.Windows.Forms.TextBox
    Private textMail1 As System.Windows.Forms.TextBox
    Private textMail2 As System.Windows.Forms.TextBox
    Private textWeb As System.Windows.Forms.TextBox
    Private textAddress2 As System.Windows.Forms.TextBox
    Private contextMenu1 As System.Windows.Forms.ContextMenu
    Private labelTelephone3 As System.Windows.Forms.Label
    Private labelTelephone2 As System.Windows.Forms.Label
    Private labelItem2 As System.Windows.Forms.Label
    Private labelItem3 As System.Windows.Forms.Label
    Private labelOther As System.Windows.Forms.Label
    Private labelTimestamp As System.Windows.Forms.Label
    Private labelTelephone1 As System.Windows.Forms.Label
    Private labelItem1 As System.Windows.Forms.Label
    Private labelId As System.Windows.Forms.Label
    Private labelWeb As System.Windows.Forms.Label
    Private labelMail2 As System.Windows.Forms.Label
    Private labelMail1 As System.Windows.Forms.Label
    Private labelAddress As System.Windows.Forms.Label
    Private labelZip As System.Windows.Forms.Label
    Private labelEditor As System.Windows.Forms.Label
    Private labelName1 As System.Windows.Forms.Label
    Private labelName2 As System.Windows.Forms.Label
    Private toolBarButton4 As System.Windows.Forms.ToolBarButton
    Private WithEvents comboItem1 As System.Windows.Forms.ComboBox
    Private WithEvents comboItem2 As System.Windows.Forms.ComboBox
    Private WithEvents comboItem3 As System.Windows.Forms.ComboBox
    Private WithEvents menuPreview04 As System.Windows.Forms.MenuItem

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormEditPsn))
		Me.panel2 = New System.Windows.Forms.Panel
		Me.listNavigate = New System.Windows.Forms.ListBox
		Me.comboItem1 = New System.Windows.Forms.ComboBox
		Me.labelTelephone3 = New System.Windows.Forms.Label
		Me.labelTelephone2 = New System.Windows.Forms.Label
		Me.labelItem2 = New System.Windows.Forms.Label
		Me.labelItem3 = New System.Windows.Forms.Label
		Me.labelOther = New System.Windows.Forms.Label
		Me.textOther = New System.Windows.Forms.TextBox
		Me.labelTimestamp = New System.Windows.Forms.Label
		Me.textTimestamp = New System.Windows.Forms.TextBox
		Me.labelTelephone1 = New System.Windows.Forms.Label
		Me.textZip = New System.Windows.Forms.TextBox
		Me.textName1 = New System.Windows.Forms.TextBox
		Me.textId = New System.Windows.Forms.TextBox
		Me.textName2 = New System.Windows.Forms.TextBox
		Me.labelName1 = New System.Windows.Forms.Label
		Me.labelItem1 = New System.Windows.Forms.Label
		Me.labelId = New System.Windows.Forms.Label
		Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.buttonGetZip = New System.Windows.Forms.Button
		Me.buttonGetAddress = New System.Windows.Forms.Button
		Me.buttonMail1 = New System.Windows.Forms.Button
		Me.buttonMail2 = New System.Windows.Forms.Button
		Me.buttonWeb = New System.Windows.Forms.Button
		Me.panel1 = New System.Windows.Forms.Panel
		Me.panel3 = New System.Windows.Forms.Panel
		Me.labelWeb = New System.Windows.Forms.Label
		Me.labelMail2 = New System.Windows.Forms.Label
		Me.labelMail1 = New System.Windows.Forms.Label
		Me.labelName2 = New System.Windows.Forms.Label
		Me.labelAddress = New System.Windows.Forms.Label
		Me.labelZip = New System.Windows.Forms.Label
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
		Me.textAddress2 = New System.Windows.Forms.TextBox
		Me.splitter1 = New System.Windows.Forms.Splitter
		Me.panelToolBar = New System.Windows.Forms.Panel
		Me.toolBar1 = New System.Windows.Forms.ToolBar
		Me.toolBarButton1 = New System.Windows.Forms.ToolBarButton
		Me.toolBarButton2 = New System.Windows.Forms.ToolBarButton
		Me.toolBarButton3 = New System.Windows.Forms.ToolBarButton
		Me.contextMenu1 = New System.Windows.Forms.ContextMenu
		Me.menuPreview01 = New System.Windows.Forms.MenuItem
		Me.menuPreview02 = New System.Windows.Forms.MenuItem
		Me.menuPreview03 = New System.Windows.Forms.MenuItem
		Me.menuPreview04 = New System.Windows.Forms.MenuItem
		Me.toolBarButton4 = New System.Windows.Forms.ToolBarButton
		Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.awDbNavigate1 = New Telsano.Data.AwDbNavigate
		Me.panel2.SuspendLayout()
		Me.panel1.SuspendLayout()
		Me.panel3.SuspendLayout()
		Me.panelToolBar.SuspendLayout()
		Me.SuspendLayout()
		'
		'panel2
		'
		Me.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.listNavigate})
		Me.panel2.Dock = System.Windows.Forms.DockStyle.Left
		Me.panel2.Name = "panel2"
		Me.panel2.Size = New System.Drawing.Size(203, 466)
		Me.panel2.TabIndex = 0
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
		'comboItem1
		'
		Me.comboItem1.Location = New System.Drawing.Point(109, 290)
		Me.comboItem1.MaxDropDownItems = 20
		Me.comboItem1.Name = "comboItem1"
		Me.comboItem1.Size = New System.Drawing.Size(150, 20)
		Me.comboItem1.TabIndex = 29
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
		'textOther
		'
		Me.textOther.Location = New System.Drawing.Point(109, 365)
		Me.textOther.Multiline = True
		Me.textOther.Name = "textOther"
		Me.textOther.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.textOther.Size = New System.Drawing.Size(375, 60)
		Me.textOther.TabIndex = 35
		Me.textOther.Text = ""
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
		Me.textTimestamp.Text = ""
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
		'textZip
		'
		Me.textZip.Location = New System.Drawing.Point(109, 65)
		Me.textZip.Name = "textZip"
		Me.textZip.Size = New System.Drawing.Size(150, 19)
		Me.textZip.TabIndex = 7
		Me.textZip.Text = ""
		'
		'textName1
		'
		Me.textName1.Location = New System.Drawing.Point(109, 40)
		Me.textName1.Name = "textName1"
		Me.textName1.Size = New System.Drawing.Size(150, 19)
		Me.textName1.TabIndex = 3
		Me.textName1.Tag = ""
		Me.textName1.Text = ""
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
		Me.textId.Text = ""
		'
		'textName2
		'
		Me.textName2.Location = New System.Drawing.Point(333, 40)
		Me.textName2.Name = "textName2"
		Me.textName2.Size = New System.Drawing.Size(150, 19)
		Me.textName2.TabIndex = 5
		Me.textName2.Tag = ""
		Me.textName2.Text = ""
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
		'buttonGetAddress
		'
		Me.buttonGetAddress.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonGetAddress.Location = New System.Drawing.Point(423, 90)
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
		Me.buttonMail1.Location = New System.Drawing.Point(423, 214)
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
		Me.buttonMail2.Location = New System.Drawing.Point(423, 239)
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
		Me.buttonWeb.Location = New System.Drawing.Point(423, 264)
		Me.buttonWeb.Name = "buttonWeb"
		Me.buttonWeb.Size = New System.Drawing.Size(60, 21)
		Me.buttonWeb.TabIndex = 27
		Me.buttonWeb.TabStop = False
		Me.buttonWeb.Text = "Browser"
		Me.toolTip1.SetToolTip(Me.buttonWeb, "Start Browser")
		'
		'panel1
		'
		Me.panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.panel3, Me.splitter1, Me.panel2})
		Me.panel1.Location = New System.Drawing.Point(0, 24)
		Me.panel1.Name = "panel1"
		Me.panel1.Size = New System.Drawing.Size(704, 466)
		Me.panel1.TabIndex = 2
		'
		'panel3
		'
		Me.panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.labelWeb, Me.labelMail2, Me.labelMail1, Me.labelName2, Me.labelAddress, Me.labelZip, Me.buttonGetZip, Me.labelId, Me.textZip, Me.labelItem2, Me.comboItem1, Me.labelItem3, Me.labelOther, Me.textName1, Me.textOther, Me.labelTimestamp, Me.textName2, Me.textId, Me.labelName1, Me.textTimestamp, Me.comboEditor, Me.labelEditor, Me.textAddress1, Me.comboItem2, Me.comboItem3, Me.textTelephone1, Me.textTelephone2, Me.textTelephone3, Me.textMail1, Me.textMail2, Me.textWeb, Me.buttonGetAddress, Me.buttonMail1, Me.buttonMail2, Me.buttonWeb, Me.labelTelephone1, Me.labelItem1, Me.labelTelephone2, Me.labelTelephone3, Me.textAddress2})
		Me.panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panel3.Location = New System.Drawing.Point(205, 0)
		Me.panel3.Name = "panel3"
		Me.panel3.Size = New System.Drawing.Size(499, 466)
		Me.panel3.TabIndex = 2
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
		Me.textAddress1.Text = ""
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
		Me.textTelephone1.Text = ""
		'
		'textTelephone2
		'
		Me.textTelephone2.Location = New System.Drawing.Point(109, 165)
		Me.textTelephone2.Name = "textTelephone2"
		Me.textTelephone2.Size = New System.Drawing.Size(150, 19)
		Me.textTelephone2.TabIndex = 16
		Me.textTelephone2.Text = ""
		'
		'textTelephone3
		'
		Me.textTelephone3.Location = New System.Drawing.Point(109, 190)
		Me.textTelephone3.Name = "textTelephone3"
		Me.textTelephone3.Size = New System.Drawing.Size(150, 19)
		Me.textTelephone3.TabIndex = 18
		Me.textTelephone3.Text = ""
		'
		'textMail1
		'
		Me.textMail1.Location = New System.Drawing.Point(109, 215)
		Me.textMail1.Name = "textMail1"
		Me.textMail1.Size = New System.Drawing.Size(310, 19)
		Me.textMail1.TabIndex = 20
		Me.textMail1.Text = ""
		'
		'textMail2
		'
		Me.textMail2.Location = New System.Drawing.Point(109, 240)
		Me.textMail2.Name = "textMail2"
		Me.textMail2.Size = New System.Drawing.Size(310, 19)
		Me.textMail2.TabIndex = 23
		Me.textMail2.Text = ""
		'
		'textWeb
		'
		Me.textWeb.Location = New System.Drawing.Point(109, 265)
		Me.textWeb.Name = "textWeb"
		Me.textWeb.Size = New System.Drawing.Size(310, 19)
		Me.textWeb.TabIndex = 26
		Me.textWeb.Text = ""
		'
		'textAddress2
		'
		Me.textAddress2.Location = New System.Drawing.Point(109, 115)
		Me.textAddress2.Name = "textAddress2"
		Me.textAddress2.Size = New System.Drawing.Size(310, 19)
		Me.textAddress2.TabIndex = 11
		Me.textAddress2.Text = ""
		'
		'splitter1
		'
		Me.splitter1.Enabled = False
		Me.splitter1.Location = New System.Drawing.Point(203, 0)
		Me.splitter1.MinExtra = 300
		Me.splitter1.MinSize = 150
		Me.splitter1.Name = "splitter1"
		Me.splitter1.Size = New System.Drawing.Size(2, 466)
		Me.splitter1.TabIndex = 1
		Me.splitter1.TabStop = False
		'
		'panelToolBar
		'
		Me.panelToolBar.Controls.AddRange(New System.Windows.Forms.Control() {Me.toolBar1})
		Me.panelToolBar.Location = New System.Drawing.Point(489, 1)
		Me.panelToolBar.Name = "panelToolBar"
		Me.panelToolBar.Size = New System.Drawing.Size(174, 23)
		Me.panelToolBar.TabIndex = 1
		'
		'toolBar1
		'
		Me.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton1, Me.toolBarButton2, Me.toolBarButton3, Me.toolBarButton4})
		Me.toolBar1.Divider = False
		Me.toolBar1.DropDownArrows = True
		Me.toolBar1.ImageList = Me.imageList1
		Me.toolBar1.Name = "toolBar1"
		Me.toolBar1.ShowToolTips = True
		Me.toolBar1.Size = New System.Drawing.Size(174, 23)
		Me.toolBar1.TabIndex = 0
		'
		'toolBarButton1
		'
		Me.toolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'toolBarButton2
		'
		Me.toolBarButton2.ImageIndex = 0
		Me.toolBarButton2.ToolTipText = "Search in Detail"
		'
		'toolBarButton3
		'
		Me.toolBarButton3.DropDownMenu = Me.contextMenu1
		Me.toolBarButton3.ImageIndex = 1
		Me.toolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
		Me.toolBarButton3.ToolTipText = "Preview"
		'
		'contextMenu1
		'
		Me.contextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPreview01, Me.menuPreview02, Me.menuPreview03, Me.menuPreview04})
		'
		'menuPreview01
		'
		Me.menuPreview01.Index = 0
		Me.menuPreview01.Text = "&Personal Data List"
		'
		'menuPreview02
		'
		Me.menuPreview02.Index = 1
		Me.menuPreview02.Text = "List by Item &1"
		'
		'menuPreview03
		'
		Me.menuPreview03.Index = 2
		Me.menuPreview03.Text = "List by Item &2"
		'
		'menuPreview04
		'
		Me.menuPreview04.Index = 3
		Me.menuPreview04.Text = "List by Item &3"
		'
		'toolBarButton4
		'
		Me.toolBarButton4.ImageIndex = 2
		Me.toolBarButton4.ToolTipText = "CSV Output"
		'
		'imageList1
		'
		Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
		'
		'awDbNavigate1
		'
		Me.awDbNavigate1.CurrentRowPosition = -1
		Me.awDbNavigate1.Name = "awDbNavigate1"
		Me.awDbNavigate1.NavigateListBox = Nothing
		Me.awDbNavigate1.RowCountDisplayText = "0"
		Me.awDbNavigate1.RowNumberDisplayText = "0"
		Me.awDbNavigate1.SearchColName = ""
		Me.awDbNavigate1.SearchDisplayText = ""
		Me.awDbNavigate1.Size = New System.Drawing.Size(704, 24)
		Me.awDbNavigate1.SortEnabled = False
		Me.awDbNavigate1.SortText = ""
		Me.awDbNavigate1.TabIndex = 0
		'
		'FormEditPsn
		'
		Me.AutoScale = False
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(704, 490)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.panel1, Me.panelToolBar, Me.awDbNavigate1})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.Name = "FormEditPsn"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Personal Data"
		Me.panel2.ResumeLayout(False)
		Me.panel1.ResumeLayout(False)
		Me.panel3.ResumeLayout(False)
		Me.panelToolBar.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
End Namespace
