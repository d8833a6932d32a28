Namespace DataMgr
Partial Class FormDlgSetupPW
    Inherits System.Windows.Forms.Form

    Private buttonCancel As System.Windows.Forms.Button
    Private radioMode1 As System.Windows.Forms.RadioButton
    Private radioMode2 As System.Windows.Forms.RadioButton
    Private textCurrentPassword As System.Windows.Forms.TextBox
    Private textNewPassword1 As System.Windows.Forms.TextBox
    Private textNewPassword2 As System.Windows.Forms.TextBox
    Private label2 As System.Windows.Forms.Label
    Private label3 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Private labelLine2 As System.Windows.Forms.Label
    Private label1 As System.Windows.Forms.Label
    Private labelLine1 As System.Windows.Forms.Label
    Private buttonOk As System.Windows.Forms.Button

    Private components As System.ComponentModel.Container = Nothing

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.buttonOk = New System.Windows.Forms.Button()
        Me.textCurrentPassword = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.textNewPassword1 = New System.Windows.Forms.TextBox()
        Me.textNewPassword2 = New System.Windows.Forms.TextBox()
        Me.labelLine2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.radioMode1 = New System.Windows.Forms.RadioButton()
        Me.radioMode2 = New System.Windows.Forms.RadioButton()
        Me.labelLine1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        'buttonCancel
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(245, 170)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(90, 23)
        Me.buttonCancel.TabIndex = 12
        Me.buttonCancel.Text = "Cancel"
        'buttonOk
        Me.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOk.Location = New System.Drawing.Point(145, 170)
        Me.buttonOk.Name = "buttonOk"
        Me.buttonOk.Size = New System.Drawing.Size(90, 23)
        Me.buttonOk.TabIndex = 11
        Me.buttonOk.Text = "OK"
        'textCurrentPassword
        Me.textCurrentPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.textCurrentPassword.Location = New System.Drawing.Point(135, 60)
        Me.textCurrentPassword.MaxLength = 20
        Me.textCurrentPassword.Name = "textCurrentPassword"
        Me.textCurrentPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textCurrentPassword.Size = New System.Drawing.Size(200, 19)
        Me.textCurrentPassword.TabIndex = 5
        Me.textCurrentPassword.Text = ""
        'label2
        Me.label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label2.Location = New System.Drawing.Point(20, 60)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(110, 19)
        Me.label2.TabIndex = 4
        Me.label2.Text = "Current Password"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'label3
        Me.label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label3.Location = New System.Drawing.Point(20, 90)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(110, 19)
        Me.label3.TabIndex = 6
        Me.label3.Text = "New Password"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'label4
        Me.label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label4.Location = New System.Drawing.Point(20, 120)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(110, 19)
        Me.label4.TabIndex = 8
        Me.label4.Text = "( Confirmation )"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'textNewPassword1
        Me.textNewPassword1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.textNewPassword1.Location = New System.Drawing.Point(135, 90)
        Me.textNewPassword1.MaxLength = 20
        Me.textNewPassword1.Name = "textNewPassword1"
        Me.textNewPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textNewPassword1.Size = New System.Drawing.Size(200, 19)
        Me.textNewPassword1.TabIndex = 7
        Me.textNewPassword1.Text = ""
        'textNewPassword2
        Me.textNewPassword2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.textNewPassword2.Location = New System.Drawing.Point(135, 120)
        Me.textNewPassword2.MaxLength = 20
        Me.textNewPassword2.Name = "textNewPassword2"
        Me.textNewPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textNewPassword2.Size = New System.Drawing.Size(200, 19)
        Me.textNewPassword2.TabIndex = 9
        Me.textNewPassword2.Text = ""
        'labelLine2
        Me.labelLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelLine2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelLine2.Location = New System.Drawing.Point(15, 155)
        Me.labelLine2.Name = "labelLine2"
        Me.labelLine2.Size = New System.Drawing.Size(325, 2)
        Me.labelLine2.TabIndex = 10
        Me.labelLine2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'label1
        Me.label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label1.Location = New System.Drawing.Point(20, 15)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(100, 19)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Password Type"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'radioMode1
        Me.radioMode1.Checked = True
        Me.radioMode1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radioMode1.Location = New System.Drawing.Point(125, 15)
        Me.radioMode1.Name = "radioMode1"
        Me.radioMode1.Size = New System.Drawing.Size(100, 19)
        Me.radioMode1.TabIndex = 1
        Me.radioMode1.TabStop = True
        Me.radioMode1.Text = "General Editor"
        'radioMode2
        Me.radioMode2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radioMode2.Location = New System.Drawing.Point(240, 15)
        Me.radioMode2.Name = "radioMode2"
        Me.radioMode2.Size = New System.Drawing.Size(100, 19)
        Me.radioMode2.TabIndex = 2
        Me.radioMode2.Text = "Administrator"
        'labelLine1
        Me.labelLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labelLine1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelLine1.Location = New System.Drawing.Point(15, 45)
        Me.labelLine1.Name = "labelLine1"
        Me.labelLine1.Size = New System.Drawing.Size(315, 2)
        Me.labelLine1.TabIndex = 3
        Me.labelLine1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'FormDlgSetupPW
        Me.AcceptButton = Me.buttonOk
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(354, 208)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.radioMode1, Me.radioMode2, Me.textNewPassword2, Me.textNewPassword1, Me.label4, Me.label3, Me.buttonCancel, Me.buttonOk, Me.textCurrentPassword, Me.label2, Me.labelLine2, Me.label1, Me.labelLine1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDlgSetupPW"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Password"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
