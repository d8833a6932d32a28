' Lets the user change either the general or the administrator password, and radioMode1 selects
' which one. The constructor copies both current passwords into the new-password fields, so a
' caller reading the two properties afterwards gets the old value for the mode that was not
' chosen, or for both when the dialog was cancelled. On closing with OK, the current password must
' match the one for the chosen mode and the two new entries must be equal. An empty new password
' also needs a Yes. If any check fails, the close is cancelled and the fields are cleared.
Namespace DataMgr
Public Class FormDlgSetupPW

    Private _generalPassword As String
    Private _adminPassword As String
    Private _generalNewPassword As String    ' General Editor PW
    Private _adminNewPassword As String      ' Administrator PW

    Public Sub New(ByVal generalPassword As String, ByVal adminPassword As String)
        MyBase.New()
        'Required by the Windows Form Designer
        InitializeComponent()

        _generalPassword = generalPassword
        _adminPassword = adminPassword
        ' Seeding with the old values means each property stays valid even when no change is
        ' accepted.
        _generalNewPassword = generalPassword
        _adminNewPassword = adminPassword
    End Sub

    Public ReadOnly Property GeneralNewPassword() As String
        Get
            Return _generalNewPassword
        End Get
    End Property

    Public ReadOnly Property AdminNewPassword() As String
        Get
            Return _adminNewPassword
        End Get
    End Property


    Private Sub FormDlgSetupPW_Closing _
        (ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles MyBase.Closing

        Dim msg As String
        Dim newPW1 As String, newPW2 As String
        Dim pw As String
        Dim pwVerify As Boolean = False
        Dim resp As DialogResult

        ' Closing with any result other than OK skips all checks, so both properties keep their
        ' constructor values.
        If Me.DialogResult = DialogResult.OK Then

            newPW1 = Me.textNewPassword1.Text
            newPW2 = Me.textNewPassword2.Text
            pwVerify = False

            ' The general password when radioMode1 is checked, else the administrator's.
            If Me.radioMode1.Checked Then
                pw = _generalPassword
            Else
                pw = _adminPassword
            End If

            ' For example, with radioMode1 unchecked, the current text "abc" must equal
            ' _adminPassword. If both new boxes hold "xyz", only AdminNewPassword becomes "xyz".
            If Me.textCurrentPassword.Text = pw Then
                If newPW1 = newPW2 Then
                    If newPW1 <> "" Then
                        pwVerify = True
                    Else
                        msg = "New password is set to empty. Do you permit it?    "
                        resp = MessageBox.Show(msg, _
                                "Confirmation", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button2)
                        If resp = DialogResult.Yes Then
                            pwVerify = True
                        Else
                            pwVerify = False
                        End If
                    End If
                Else
                    pwVerify = False
                End If
            Else
                pwVerify = False
            End If

            If pwVerify Then
                If Me.radioMode1.Checked Then
                    _generalNewPassword = newPW1
                Else
                    _adminNewPassword = newPW1
                End If
            Else
                msg = "Entered value is not right. Please input again.    "
                MessageBox.Show(msg, _
                        "Confirmation", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
                Me.textCurrentPassword.Text = ""
                Me.textNewPassword1.Text = ""
                Me.textNewPassword2.Text = ""
                Me.textCurrentPassword.Focus()
                ' Cancelling the close keeps the dialog open so the user can try again with
                ' cleared boxes.
                e.Cancel = True
            End If

        End If

    End Sub


End Class
End Namespace
