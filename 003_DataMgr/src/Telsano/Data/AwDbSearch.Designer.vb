Option Explicit On
Option Strict On

Namespace Telsano.Data
    Partial Public Class AwDbSearch
        Inherits System.Windows.Forms.UserControl

        'Component overrides dispose to clean up the component list.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private WithEvents comboItem As System.Windows.Forms.ComboBox

        Private comboType As System.Windows.Forms.ComboBox
        Private textCondition As System.Windows.Forms.TextBox
        Private comboCondition As System.Windows.Forms.ComboBox

        Private components As System.ComponentModel.Container

        Private Sub InitializeComponent()
            Me.comboType = New System.Windows.Forms.ComboBox
            Me.comboItem = New System.Windows.Forms.ComboBox
            Me.textCondition = New System.Windows.Forms.TextBox
            Me.comboCondition = New System.Windows.Forms.ComboBox
            Me.SuspendLayout()
            '
            'comboType
            '
            Me.comboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.comboType.Location = New System.Drawing.Point(400, 2)
            Me.comboType.MaxDropDownItems = 20
            Me.comboType.Name = "comboType"
            Me.comboType.Size = New System.Drawing.Size(100, 20)
            Me.comboType.TabIndex = 3
            '
            'comboItem
            '
            Me.comboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.comboItem.Location = New System.Drawing.Point(0, 2)
            Me.comboItem.MaxDropDownItems = 20
            Me.comboItem.Name = "comboItem"
            Me.comboItem.Size = New System.Drawing.Size(150, 20)
            Me.comboItem.TabIndex = 0
            '
            'textCondition
            '
            Me.textCondition.Location = New System.Drawing.Point(155, 2)
            Me.textCondition.Name = "textCondition"
            Me.textCondition.Size = New System.Drawing.Size(240, 19)
            Me.textCondition.TabIndex = 1
            Me.textCondition.Text = ""
            '
            'comboCondition
            '
            Me.comboCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.comboCondition.Location = New System.Drawing.Point(155, 2)
            Me.comboCondition.MaxDropDownItems = 20
            Me.comboCondition.Name = "comboCondition"
            Me.comboCondition.Size = New System.Drawing.Size(240, 20)
            Me.comboCondition.TabIndex = 2
            Me.comboCondition.Visible = False
            '
            'AwDbSearch
            '
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.comboType, Me.comboItem, Me.textCondition, Me.comboCondition})
            Me.Name = "AwDbSearch"
            Me.Size = New System.Drawing.Size(500, 24)
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
