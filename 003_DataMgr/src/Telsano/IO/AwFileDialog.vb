' Shared helpers that show a standard open or save file dialog and return the user's choice. Each
' method has an overload without an owner that passes Nothing, and an owner window is used only
' when one is given. Empty arguments keep the dialog's defaults, except that an empty filter
' becomes a single all-files entry. A cancelled dialog gives an empty string from the single-file
' methods and Nothing from GetOpenFileNames.
Namespace Telsano.IO
    Public Class AwFileDialog
        Public Shared Function GetOpenFileName(ByVal title As String, ByVal initialDirectory As String, ByVal filter As String) As String

            Return GetOpenFileName(Nothing, title, initialDirectory, filter)
        End Function

        Public Shared Function GetOpenFileName(ByVal owner As IWin32Window, ByVal title As String, ByVal initialDirectory As String, ByVal filter As String) As String

            Dim op As New OpenFileDialog
            Dim dr As DialogResult
            Dim ret As String = ""

            ' dlg title
            If title <> "" Then
                ' In Visual Basic, a Nothing string compares equal to an empty one, so a Nothing
                ' argument also leaves the dialog default in place.
                op.Title = title
            End If

            If initialDirectory <> "" Then
                op.InitialDirectory = initialDirectory
            End If

            ' filter
            If filter <> "" Then
                ' The filter text uses description|pattern pairs, as in the fallback below. A
                ' malformed string makes the Filter setter throw ArgumentException.
                op.Filter = filter
            Else
                op.Filter = "All files (*.*)|*.*"
            End If

            If Not owner Is Nothing Then

                dr = op.ShowDialog(owner)
            Else

                dr = op.ShowDialog()
            End If

            ' Any result other than OK, such as Cancel, leaves ret empty.
            If dr = DialogResult.OK Then
                ret = op.FileName
            End If

            Return ret
        End Function

        Public Shared Function GetOpenFileNames(ByVal title As String, ByVal initialDirectory As String, ByVal filter As String) As String()
            Return GetOpenFileNames(Nothing, title, initialDirectory, filter)
        End Function

        Public Shared Function GetOpenFileNames(ByVal owner As IWin32Window, ByVal title As String, ByVal initialDirectory As String, ByVal filter As String) As String()
            Dim op As New OpenFileDialog
            Dim dr As DialogResult
            Dim ret As String() = Nothing

            ' dlg title
            If title <> "" Then
                op.Title = title
            End If

            If initialDirectory <> "" Then
                op.InitialDirectory = initialDirectory
            End If

            ' filter
            If filter <> "" Then
                op.Filter = filter
            Else
                op.Filter = "All files (*.*)|*.*"
            End If

            ' This lets the user pick several files, which are returned from FileNames.
            op.Multiselect = True

            ' Unlike the single-file methods, this one catches failures while showing the dialog.
            ' It reports them in a message box and returns Nothing, as if the dialog had been
            ' cancelled.
            Try
                If Not owner Is Nothing Then
                    dr = op.ShowDialog(owner)
                Else
                    dr = op.ShowDialog()
                End If

                If dr = DialogResult.OK Then
                    ret = op.FileNames
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & "    ", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            Return ret
        End Function

        Public Shared Function GetSaveFileName(ByVal title As String, ByVal initialDirectory As String, ByVal fileName As String, ByVal filter As String) As String

            Return GetSaveFileName(Nothing, title, initialDirectory, fileName, filter)
        End Function

        Public Shared Function GetSaveFileName(ByVal owner As IWin32Window, ByVal title As String, ByVal initialDirectory As String, ByVal fileName As String, ByVal filter As String) As String

            Dim op As New SaveFileDialog
            Dim dr As DialogResult
            Dim ret As String = ""


            ' dlg title
            If title <> "" Then
                op.Title = title
            End If

            If initialDirectory <> "" Then
                op.InitialDirectory = initialDirectory
            End If

            ' first file name
            If fileName <> "" Then
                ' This pre-fills the file name box; an empty value leaves the box blank.
                op.FileName = fileName
            End If

            ' filter
            If filter <> "" Then
                op.Filter = filter
            Else
                op.Filter = "All files (*.*)|*.*"
            End If

            If Not owner Is Nothing Then

                dr = op.ShowDialog(owner)
            Else

                dr = op.ShowDialog()
            End If

            If dr = DialogResult.OK Then
                ret = op.FileName
            End If

            Return ret
        End Function


        ''' <summary>
        ''' The private constructor keeps the class from being instantiated, so only its Shared
        ''' methods are used.
        ''' </summary>
        Private Sub New()
        End Sub
    End Class
End Namespace
