' Shows a login dialog where the user picks an editor from a bound list, chooses general or
' administrator mode and types the password for that mode. The caller passes both passwords and
' the list's data view with its display and value member names to the constructor, and may preset
' EditMode and EditorId before the form loads. On load the preset values choose the radio button
' and the list position, and the password box is enabled only when the chosen mode has a non-empty
' password. When the dialog closes with OK, the selection and password are checked, and a failure
' cancels the close. On success EditMode and EditorId are overwritten for the caller to read.
Imports System.ComponentModel

Namespace DataMgr
    Partial Public Class FormDlgLogin
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Expected passwords for each mode. An empty string disables the password box for that
        ''' mode, and the check on close then compares the box's text with the empty string.
        ''' </summary>
        Private _generalPassword As String = ""
        Private _adminPassword As String = ""

        Private _dataSource_EditorList As DataView
        Private _displayMember_EditorList As String
        Private _valueMember_EditorList As String

        ''' <summary>
        ''' Defaults to General. Load reads it to pick the radio button, and Closing replaces it
        ''' only after a successful OK.
        ''' </summary>
        Private _editMode As AppEditModeType = AppEditModeType.General
        Private _editorName As String = ""
        Private _editorId As String = ""

        'Contructer
        Public Sub New(ByVal generalPassword As String, ByVal adminPassword As String, ByVal editorListDataSource As DataView, ByVal editorListDisplayMember As String, ByVal editorListValueMember As String)
            MyBase.New()
            InitializeComponent()
            _generalPassword = generalPassword
            _adminPassword = adminPassword
            _dataSource_EditorList = editorListDataSource
            _displayMember_EditorList = editorListDisplayMember
            _valueMember_EditorList = editorListValueMember
        End Sub

        'Define property
        'Edit Mode (editor or administrator)
        Public Property EditMode() As AppEditModeType
            Get
                Return _editMode
            End Get
            Set(ByVal Value As AppEditModeType)
                _editMode = Value
            End Set
        End Property
        'Editor Name
        Public Property EditorName() As String
            Get
                Return _editorName
            End Get
            Set(ByVal Value As String)
                _editorName = Value
            End Set
        End Property
        'Editor Id
        Public Property EditorId() As String
            Get
                Return _editorId
            End Get
            Set(ByVal Value As String)
                _editorId = Value
            End Set
        End Property

        'Load
        Private Sub FormDlgLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim enableControl As Boolean = True
            'Editor List
            comboEditor.DataSource = _dataSource_EditorList
            comboEditor.DisplayMember = _displayMember_EditorList
            comboEditor.ValueMember = _valueMember_EditorList

            If (_editMode = AppEditModeType.General) Then
                radioMode1.Checked = True
            Else
                radioMode2.Checked = True
            End If

            Try
                ' The stored id is used as a list position. A non-numeric or out-of-range value
                ' throws, and the empty Catch ignores it, leaving the list's default selection.
                If _editorId <> "" Then
                    comboEditor.SelectedIndex = Integer.Parse(_editorId)
                End If
            Catch ex As Exception
            End Try

            If radioMode1.Checked = True Then
                If _generalPassword = "" Then
                    enableControl = False
                End If
            Else
                If _adminPassword = "" Then
                    enableControl = False
                End If
            End If
            textPassword.Enabled = enableControl

        End Sub

        'ModeChange
        Private Sub radioMode1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioMode1.CheckedChanged
            ' CheckedChanged fires both when radioMode1 becomes checked and when it is cleared, so
            ' this one handler also updates the password box when the other mode is chosen.
            Dim enableControl As Boolean = True
            If radioMode1.Checked = True Then
                If _generalPassword = "" Then
                    enableControl = False
                End If
            Else
                If _adminPassword = "" Then
                    enableControl = False
                End If
            End If
            textPassword.Enabled = enableControl

        End Sub

        'Close
        Private Sub FormDlgLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
            Dim password As String
            Dim mode As AppEditModeType
            ' Only an OK close is validated. Closing any other way keeps the earlier EditMode and
            ' EditorId.
            If (DialogResult = DialogResult.OK) Then
                If (radioMode1.Checked = True) Then
                    mode = AppEditModeType.General
                    password = _generalPassword
                Else
                    mode = AppEditModeType.Admin
                    password = _adminPassword
                End If

                ' Position 0 is refused, so the first row of the editor list can never be
                ' accepted; nor can an empty list, where nothing is selected.
                If (Me.comboEditor.SelectedIndex <= 0) Then
                    Dim errorMsg As String = "Editor is not right.    "
                    MessageBox.Show(errorMsg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    comboEditor.Focus()
                    ' Setting Cancel keeps the dialog open so the user can correct the choice.
                    e.Cancel = True
                    Return
                End If

                If (textPassword.Text <> password) Then
                    Dim errorMsg As String = "Password is not right. Please input again.    "
                    MessageBox.Show(errorMsg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    textPassword.Text = ""
                    textPassword.Focus()
                    e.Cancel = True
                    Return
                End If
                'Check OK -> set value
                _editMode = mode
                ' The stored id comes from the value member of the selected row, not from its
                ' position in the list.
                _editorId = comboEditor.SelectedValue.ToString()
            End If

        End Sub

    End Class

End Namespace
