Namespace DataMgr
''' <summary>
''' Changes one password at a time, for the type picked by the radio buttons. The caller reads both
''' results from the properties after the dialog closes.
''' </summary>
Public Class FormDlgSetupPW

    Dim _generalPassword As String      ' Password for General Editor
    Dim _adminPassword As String        ' Password for Administrator
    Dim _generalNewPassword As String   ' New password for General Editor
    Dim _adminNewPassword As String     ' New password for Administrator

    Public Sub New(ByVal generalPassword As String, _
        ByVal adminPassword As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _generalPassword = generalPassword
        _adminPassword = adminPassword
        ' New values start as the current ones, so after Cancel, or for the type not picked, the
        ' caller gets the old password back.
        _generalNewPassword = generalPassword
        _adminNewPassword = adminPassword

    End Sub '--- End of New ---------------------------------------------------

    Public ReadOnly Property GeneralNewPassword() As String
        Get
            Return _generalNewPassword
        End Get
    End Property '--- End of GeneralNewPassword --------------------------------

    Public ReadOnly Property AdminNewPassword() As String
        Get
            Return _adminNewPassword
        End Get
    End Property '--- End of AdminNewPassword ---------------------------------

    Private Sub FormDlgSetupPW_FormClosing(ByVal sender As Object, _
                                           ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                           Handles Me.FormClosing
        ' Checks run only on OK; Cancel and Esc close without touching the new values.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim currentValue, msg As String
            Dim enteredNewPass1, enteredNewPass2 As String
            Dim permit As Boolean = False

            ' Get password data.
            enteredNewPass1 = textNewPassword1.Text
            enteredNewPass2 = textNewPassword2.Text
            If radioMode1.Checked Then
                ' Set General Editor's password data.
                currentValue = _generalPassword
            Else
                ' Set Administrator's password data.
                currentValue = _adminPassword
            End If

            ' Compare the current password to the entered one.
            If textCurrentPassword.Text = currentValue Then
                ' Compare new password entered in the text boxes.
                If enteredNewPass1 = enteredNewPass2 Then
                    ' In case the new password is blank. 
                    If enteredNewPass1 <> "" Then
                        permit = True
                    Else
                        msg = "New password is set to empty. Do you permit it?    "
                        Dim mr As DialogResult
                        ' No is the default button, so pressing Enter does not accept an empty
                        ' password.
                        mr = MessageBox.Show(msg, "Confirmation", _
                                             MessageBoxButtons.YesNo, _
                                             MessageBoxIcon.Information, _
                                             MessageBoxDefaultButton.Button2)
                        If mr = Windows.Forms.DialogResult.Yes Then
                            permit = True
                        Else
                            permit = False
                        End If
                    End If
                Else
                    permit = False
                End If
            Else
                permit = False
            End If

            ' Only the picked type is overwritten; the other keeps its value from the constructor.
            If permit Then
                ' Keep the new password.
                If radioMode1.Checked Then
                    _generalNewPassword = enteredNewPass1
                Else
                    _adminNewPassword = enteredNewPass1
                End If
            Else
                msg = "Entered value is not right. Please input again.    "
                MessageBox.Show(msg, "Confirmation", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                textCurrentPassword.Text = ""
                textNewPassword1.Text = ""
                textNewPassword2.Text = ""
                textCurrentPassword.Focus()
                ' Keeps the dialog open after a failed check; all three boxes are cleared so the
                ' user must retype the current password too.
                e.Cancel = True
            End If
        End If
    End Sub '--- End of FormDlgSetupPW_FormClosing ----------------------------

End Class
End Namespace
