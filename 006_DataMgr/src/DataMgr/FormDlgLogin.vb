' Login dialog that picks an editor from a caller-supplied DataView and an edit mode, general or
' admin, then checks the typed password against that mode's password. The caller may set EditMode
' and EditorId before showing the form. Load binds the combo box, checks the matching radio button
' and restores the selection from EditorId. When the form closes with OK, FormClosing checks the
' editor choice and the password and cancels the close on failure. Otherwise it writes the mode
' and the editor id back to the properties for the caller to read.
Namespace DataMgr
Public Class FormDlgLogin

    ''' <summary>
    ''' An empty password disables the password box for that mode, and FormClosing then compares the
    ''' typed text against the empty string.
    ''' </summary>
    Private _generalPassword As String = ""
    Private _adminPassword As String = ""
    ' 依存関係の変数 =====>
    ' Editor List
    Private _dataSource_EditorList As System.Data.DataView
    ''' <summary>
    ''' Applied to comboEditor in Load, so these must name columns of the supplied DataView.
    ''' </summary>
    Private _displayMember_EditorList As String
    Private _valueMember_EditorList As String
    ' <===== 依存関係の変数
    Private _editMode As AppEditModeType = AppEditModeType.General
    Private _editorName As String = ""
    ''' <summary>
    ''' Read in Load as a list index, but written back on OK as the selected value member converted
    ''' to text.
    ''' </summary>
    Private _editorId As String = ""

    ' コンストラクタ
    Public Sub New(ByVal generalPassword As String, ByVal adminPassword As String, _
                   ByVal editorListDataSource As System.Data.DataView, _
                   ByVal editorListDisplayMember As String, _
                   ByVal editorListValueMember As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me._generalPassword = generalPassword
        Me._adminPassword = adminPassword

        ' DataSource
        Me._dataSource_EditorList = editorListDataSource
        Me._displayMember_EditorList = editorListDisplayMember
        Me._valueMember_EditorList = editorListValueMember

    End Sub

    Public Property EditMode() As AppEditModeType
        Get
            Return Me._editMode
        End Get
        Set(ByVal value As AppEditModeType)
            Me._editMode = value
        End Set
    End Property

    Public Property EditorName() As String
        Get
            Return Me._editorName
        End Get
        Set(ByVal value As String)
            Me._editorName = value
        End Set
    End Property

    Public Property EditorId() As String
        Get
            Return Me._editorId
        End Get
        Set(ByVal value As String)
            Me._editorId = value
        End Set
    End Property


    ' フォームのロード
    Private Sub FormDlgLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Editor List
        Me.comboEditor.DataSource = Me._dataSource_EditorList
        Me.comboEditor.DisplayMember = Me._displayMember_EditorList
        Me.comboEditor.ValueMember = Me._valueMember_EditorList

        ' 編集モード
        If Me._editMode = AppEditModeType.General Then
            Me.radioMode1.Checked = True
        Else
            Me.radioMode2.Checked = True
        End If

        ' Editor
        Try
            If Me._editorId <> "" Then
                ' For example, "3" selects the fourth row. A non-numeric id, or an index outside
                ' the list, throws, and the empty Catch leaves the default selection.
                Me.comboEditor.SelectedIndex = Integer.Parse(Me._editorId)
            End If
        Catch
        End Try

        ' パスワードの入力モード
        Dim pwEnable As Boolean = True
        ' Repeats the rule from radioMode1_CheckedChanged, because that event fires only when the
        ' checked state actually changes.
        If Me.radioMode1.Checked Then
            If Me._generalPassword = "" Then
                pwEnable = False
            End If
        Else
            If Me._adminPassword = "" Then
                pwEnable = False
            End If
        End If
        Me.textPassword.Enabled = pwEnable


    End Sub

    ' フォームのクロース中
    Private Sub FormDlgLogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Only an OK close is validated; any other close leaves the properties unchanged.
        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' OK時のみ

            ' パスワードのチェック
            Dim password As String
            Dim mode As AppEditModeType
            If Me.radioMode1.Checked Then
                mode = AppEditModeType.General
                password = Me._generalPassword
            Else
                mode = AppEditModeType.Admin
                password = Me._adminPassword
            End If

            ' エディタの選択チェック
            If Me.comboEditor.SelectedIndex <= 0 Then
                ' 選択されていないとき（何もないとき含む）
                Dim message As String = "Editor is not right.    "
                ' Reached when index 0 is selected, which counts as no editor chosen, or when nothing
                ' is selected.
                MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                ' Index 0 does not count as a valid editor, so the user must pick a later row.
                Me.comboEditor.Focus()
                ' Cancelling the close keeps the dialog open so the user can correct the input.
                e.Cancel = True
                Return

            End If
            ' Exact, case-sensitive match against the password of the currently checked mode.
            If Me.textPassword.Text <> password Then
                Dim message As String = "Password is not right. Please input again.    "
                MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.textPassword.Text = ""
                Me.textPassword.Focus()
                e.Cancel = True
                Return
            End If

            ' The properties are updated only after both checks pass.
            Me._editMode = mode
            ' エディタID
            Me._editorId = Me.comboEditor.SelectedValue.ToString()

        End If
    End Sub

    ' モード変更のラジオボタン　チェックチェンジ
    Private Sub radioMode1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioMode1.CheckedChanged
        ' パスワードの入力モード
        Dim pwEnable As Boolean = True
        ' Only radioMode1's event is handled; the Else branch applies the admin password rule when
        ' radioMode1 becomes unchecked.
        If Me.radioMode1.Checked Then
            If Me._generalPassword = "" Then
                pwEnable = False
            End If
        Else
            If Me._adminPassword = "" Then
                pwEnable = False
            End If
        End If
        Me.textPassword.Enabled = pwEnable
    End Sub
End Class
End Namespace
