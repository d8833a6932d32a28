Namespace DataMgr
    Partial Public Class FormDlgLogin
        Inherits System.Windows.Forms.Form

        Private WithEvents radioMode1 As System.Windows.Forms.RadioButton
        Private buttonCancel As System.Windows.Forms.Button
        Private buttonOk As System.Windows.Forms.Button
        Private label2 As System.Windows.Forms.Label
        Private textPassword As System.Windows.Forms.TextBox
        Private comboEditor As System.Windows.Forms.ComboBox
        Private radioMode2 As System.Windows.Forms.RadioButton
        Private label3 As System.Windows.Forms.Label
        Private label1 As System.Windows.Forms.Label
        Private labelLine1 As System.Windows.Forms.Label
        Private components As System.ComponentModel.Container = Nothing

        'Dispose
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If (Not (components) Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private Sub InitializeComponent()
            Me.buttonCancel = New System.Windows.Forms.Button()
            Me.buttonOk = New System.Windows.Forms.Button()
            Me.textPassword = New System.Windows.Forms.TextBox()
            Me.label3 = New System.Windows.Forms.Label()
            Me.comboEditor = New System.Windows.Forms.ComboBox()
            Me.radioMode1 = New System.Windows.Forms.RadioButton()
            Me.radioMode2 = New System.Windows.Forms.RadioButton()
            Me.label2 = New System.Windows.Forms.Label()
            Me.label1 = New System.Windows.Forms.Label()
            Me.labelLine1 = New System.Windows.Forms.Label()
            Me.SuspendLayout()
            '
            'buttonCancel
            '
            Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.buttonCancel.Location = New System.Drawing.Point(220, 125)
            Me.buttonCancel.Name = "buttonCancel"
            Me.buttonCancel.Size = New System.Drawing.Size(85, 23)
            Me.buttonCancel.TabIndex = 9
            Me.buttonCancel.Text = "Cancel"
            '
            'buttonOk
            '
            Me.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.buttonOk.Location = New System.Drawing.Point(125, 125)
            Me.buttonOk.Name = "buttonOk"
            Me.buttonOk.Size = New System.Drawing.Size(85, 23)
            Me.buttonOk.TabIndex = 8
            Me.buttonOk.Text = "OK"
            '
            'textPassword
            '
            Me.textPassword.ImeMode = System.Windows.Forms.ImeMode.Off
            Me.textPassword.Location = New System.Drawing.Point(105, 75)
            Me.textPassword.MaxLength = 20
            Me.textPassword.Name = "textPassword"
            Me.textPassword.PasswordChar = Microsoft.VisualBasic.ChrW(42)
            Me.textPassword.Size = New System.Drawing.Size(200, 19)
            Me.textPassword.TabIndex = 6
            Me.textPassword.Text = ""
            '
            'label3
            '
            Me.label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.label3.Location = New System.Drawing.Point(20, 75)
            Me.label3.Name = "label3"
            Me.label3.Size = New System.Drawing.Size(70, 19)
            Me.label3.TabIndex = 5
            Me.label3.Text = "Password"
            Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'comboEditor
            '
            Me.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.comboEditor.Location = New System.Drawing.Point(105, 44)
            Me.comboEditor.MaxDropDownItems = 10
            Me.comboEditor.Name = "comboEditor"
            Me.comboEditor.Size = New System.Drawing.Size(200, 20)
            Me.comboEditor.TabIndex = 4
            '
            'radioMode1
            '
            Me.radioMode1.Checked = True
            Me.radioMode1.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.radioMode1.Location = New System.Drawing.Point(105, 15)
            Me.radioMode1.Name = "radioMode1"
            Me.radioMode1.Size = New System.Drawing.Size(100, 19)
            Me.radioMode1.TabIndex = 1
            Me.radioMode1.TabStop = True
            Me.radioMode1.Text = "General Editor"
            '
            'radioMode2
            '
            Me.radioMode2.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.radioMode2.Location = New System.Drawing.Point(215, 15)
            Me.radioMode2.Name = "radioMode2"
            Me.radioMode2.Size = New System.Drawing.Size(100, 19)
            Me.radioMode2.TabIndex = 2
            Me.radioMode2.Text = "Administrator"
            '
            'label2
            '
            Me.label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.label2.Location = New System.Drawing.Point(20, 45)
            Me.label2.Name = "label2"
            Me.label2.Size = New System.Drawing.Size(70, 19)
            Me.label2.TabIndex = 3
            Me.label2.Text = "Editor"
            Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'label1
            '
            Me.label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.label1.Location = New System.Drawing.Point(20, 15)
            Me.label1.Name = "label1"
            Me.label1.Size = New System.Drawing.Size(70, 19)
            Me.label1.TabIndex = 0
            Me.label1.Text = "Edit Mode"
            Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'labelLine1
            '
            Me.labelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.labelLine1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.labelLine1.Location = New System.Drawing.Point(15, 110)
            Me.labelLine1.Name = "labelLine1"
            Me.labelLine1.Size = New System.Drawing.Size(295, 2)
            Me.labelLine1.TabIndex = 7
            Me.labelLine1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'FormDlgLogin
            '
            Me.AcceptButton = Me.buttonOk
            Me.AutoScale = False
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
            Me.CancelButton = Me.buttonCancel
            Me.ClientSize = New System.Drawing.Size(324, 163)
            Me.ControlBox = False
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.radioMode1, Me.comboEditor, Me.buttonCancel, Me.buttonOk, Me.textPassword, Me.label3, Me.radioMode2, Me.label2, Me.label1, Me.labelLine1})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "FormDlgLogin"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Login"
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
