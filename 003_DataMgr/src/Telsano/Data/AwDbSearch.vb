' A search bar control that turns one user choice into a filter expression of the form column
' operator 'value'. Items registered with AddItem fill parallel arrays indexed like comboItem's
' list. Picking an item runs setupControl, which switches between a free text box and a bound
' value list, records the choice in _useCombo and fills comboType with the operators that item
' allows. getFilter and getEntryError then read the controls together with those arrays.
' SettingText saves or restores the four control selections as one string.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Namespace Telsano.Data
    Partial Public Class AwDbSearch
        Inherits System.Windows.Forms.UserControl

#Region "public Property"
        ''' <summary>
        ''' An empty comboItem text always gives False, which means no search at all.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property EntryError() As Boolean
            Get
                Return getEntryError()
            End Get
        End Property

        <Browsable(False)> Public ReadOnly Property Filter() As String
            Get
                Return getFilter()
            End Get
        End Property

        <Browsable(False)> Public Property SettingText() As String
            Get
                Return getSettingText()
            End Get
            Set(ByVal Value As String)
                setSettingText(Value)
            End Set
        End Property
#End Region

#Region "constant"
        ''' <summary>
        ''' This is the fixed capacity of every item array. The constructor's blank item takes one
        ''' slot, so at most 99 AddItem calls fit before setSettingArray indexes past the end.
        ''' </summary>
        Private Const ITEM_COUNT_MAX As Integer = 100
#End Region

#Region "private member"
        Private _itemCount As Integer = 0
        ''' <summary>
        ''' setupControl sets this for the selected item: True when that item has a combo data
        ''' source. getFilter and setSettingText read it, so it describes the current item only
        ''' after setupControl has run.
        ''' </summary>
        Private _useCombo As Boolean
        Private _itemText() As String = New String(ITEM_COUNT_MAX - 1) {}
        Private _targetCol() As String = New String(ITEM_COUNT_MAX - 1) {}
        Private _useLike() As Boolean = New Boolean(ITEM_COUNT_MAX - 1) {}
        Private _useRange() As Boolean = New Boolean(ITEM_COUNT_MAX - 1) {}
        Private _textImeMode() As System.Windows.Forms.ImeMode _
                                = New System.Windows.Forms.ImeMode(ITEM_COUNT_MAX - 1) {}
        Private _comboDataSource() As DataView _
                                = New DataView(ITEM_COUNT_MAX - 1) {}
        Private _comboDisplayMember() As String = New String(ITEM_COUNT_MAX - 1) {}
        Private _comboValueMember() As String = New String(ITEM_COUNT_MAX - 1) {}
#End Region

#Region "public method"
#Region "constructor"
        Public Sub New()
            MyBase.New()

            InitializeComponent()

            ' Slot 0 is a blank item with no column. Choosing it leaves comboItem's text empty,
            ' which yields no filter.
            AddItem("", "", False, False, System.Windows.Forms.ImeMode.Off)
        End Sub
#End Region

        Public Sub AddItem(ByVal itemText As String, _
                            ByVal targetCol As String, _
                            ByVal useLike As Boolean, _
                            ByVal useRange As Boolean, _
                            ByVal textImeMode As System.Windows.Forms.ImeMode)
            ' _itemCount is raised first because setSettingArray writes to slot _itemCount - 1.
            _itemCount += 1
            setSettingArray(itemText, targetCol, useLike, useRange, textImeMode, Nothing, "", "")
            comboItem.Items.Add(_itemText(_itemCount - 1))
        End Sub

        Public Sub AddItem(ByVal itemText As String, _
                            ByVal targetCol As String, _
                            ByVal useRange As Boolean, _
                            ByVal comboDataSource As DataView, _
                            ByVal comboDisplayMember As String, _
                            ByVal comboValueMember As String)
            _itemCount += 1
            ' Value-list items are stored with useLike False, so Include and Not Include are never
            ' offered for them. The ImeMode passed here goes unused because the text box is hidden
            ' for such items.
            setSettingArray(itemText, targetCol, False, useRange, System.Windows.Forms.ImeMode.Off, comboDataSource, comboDisplayMember, comboValueMember)
            comboItem.Items.Add(_itemText(_itemCount - 1))
        End Sub

        Public Sub Clear()
            comboItem.Text = ""

            textCondition.Text = ""
            textCondition.Visible = True

            comboCondition.Text = ""
            comboCondition.Visible = False

            comboType.Text = ""
        End Sub
#End Region

#Region "private method"
        Private Function getEntryError() As Boolean
            Const TRUE_CONST As Boolean = True

            Dim entryError As Boolean = False

            If comboItem.Text <> "" Then
                ' Text typed into comboItem that matches no entry leaves SelectedIndex at -1.
                If comboItem.SelectedIndex = -1 Then
                    entryError = True
                End If

                If comboCondition.Visible = TRUE_CONST Then
                    If comboCondition.Text = "" And comboCondition.SelectedIndex <> -1 Then
                        entryError = False
                    ElseIf comboCondition.SelectedIndex = -1 Then
                        entryError = True
                    End If
                End If

                ' The operator check runs last and can only set the flag, so an empty operator
                ' always reports an error once an item is chosen.
                If comboType.Text = "" Then
                    entryError = True
                End If
            End If

            Return entryError
        End Function

        Private Function getFilter() As String
            Const TRUE_CONST As Boolean = True

            Dim filter As String = ""
            Dim beforeValue As String = ""
            Dim comparisonOperator As String = ""
            Dim itemIndex As Integer = 0
            Dim mess As String = ""

            itemIndex = comboItem.SelectedIndex

            If comboItem.Text <> "" Then
                ' The operators and escaping follow the DataColumn expression syntax used by
                ' DataView.RowFilter. An operator text not listed here, such as the blank entry,
                ' leaves comparisonOperator empty. More and Less include the boundary value.
                Select Case comboType.Text

                    Case "Match"
                        comparisonOperator = " = "
                        beforeValue = ""
                    Case "Not Match"
                        comparisonOperator = " <> "
                        beforeValue = ""
                    Case "Include"
                        comparisonOperator = " Like "
                        beforeValue = "*"
                    Case "Not Include"
                        comparisonOperator = " Not Like "
                        beforeValue = "*"
                    Case "More"
                        comparisonOperator = " >= "
                        beforeValue = ""
                    Case "Less"
                        comparisonOperator = " <= "
                        beforeValue = ""
                End Select

                ' In value-list mode, the ValueMember value of the chosen entry is quoted as a
                ' string with its single quotes doubled. No wildcards are added, since such items
                ' never offer Include.
                If _useCombo = TRUE_CONST Then
                    If _comboValueMember(itemIndex) <> "" And _
                        _comboDisplayMember(itemIndex) <> "" Then
                        filter = _targetCol(itemIndex) & _
                                    comparisonOperator & _
                                    "'" & Convert.ToString(comboCondition.SelectedValue).Replace("'", "''") & "'"
                    Else
                        ' An item whose display or value member is empty gets a message box and an
                        ' empty filter instead of an expression.
                        mess = "A value of the property is not right."
                        MessageBox.Show(mess, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        filter = ""
                    End If
                Else
                    ' Single quotes are doubled so the text cannot end the literal: O'Neil becomes
                    ' 'O''Neil'. In a Like, brackets and the wildcards * and % are put in brackets,
                    ' so that they match as typed: a*b becomes a[*]b.
                    Dim conditionValue As String = textCondition.Text.Replace("'", "''")
                    If beforeValue <> "" Then conditionValue = System.Text.RegularExpressions.Regex.Replace(conditionValue, "[\[\]*%]", "[$0]")
                    ' For target column Name, operator Include and text O'Neil, the result is Name
                    ' Like '*O''Neil*'.
                    filter = _targetCol(itemIndex) & _
                                comparisonOperator & _
                                "'" & _
                                beforeValue & _
                                conditionValue & _
                                beforeValue & _
                                "'"

                End If
            Else
                filter = ""
            End If

            Return filter
        End Function

        ''' <summary>
        ''' Produces item index;condition text;condition index;operator index. Semicolons in the
        ''' text become spaces so the string always splits into four fields. For example, item 2,
        ''' text a;b, no list selection and operator index 1 give 2;a b;-1;1.
        ''' </summary>
        Private Function getSettingText() As String
            Dim settingText As String

            settingText = comboItem.SelectedIndex.ToString & ";"
            settingText &= textCondition.Text.Replace(";", " ") & ";"
            settingText &= comboCondition.SelectedIndex.ToString & ";"
            settingText &= comboType.SelectedIndex.ToString

            Return settingText
        End Function

        Private Sub setSettingText(ByVal settingText As String)
            Dim settingArray() As String

            ' An empty string resets the controls instead of being parsed.
            If settingText = "" Then
                Clear()
                Exit Sub
            End If

            settingArray = settingText.Split(New Char() {";"c})

            ' A missing field, a non-numeric field or an out-of-range index jumps to the empty
            ' Catch. The restore then stops silently, and the fields already set stay in place.
            Try
                ' setupControl is called explicitly so comboType and the condition controls are
                ' rebuilt even when the index did not change. It must run before fields 1 to 3 are
                ' restored, because it blanks the text and clears comboType's items.
                comboItem.SelectedIndex = Integer.Parse(settingArray(0))
                setupControl()
                If Not _useCombo Then
                    textCondition.Text = settingArray(1)
                Else
                    comboCondition.SelectedIndex = Integer.Parse(settingArray(2))
                End If
                comboType.SelectedIndex = Integer.Parse(settingArray(3))
            Catch ex As Exception
            End Try
        End Sub

        Private Sub setSettingArray(ByVal itemText As String, _
                                    ByVal targetCol As String, _
                                    ByVal useLike As Boolean, _
                                    ByVal useRange As Boolean, _
                                    ByVal textImeMode As System.Windows.Forms.ImeMode, _
                                    ByVal comboDataSource As DataView, _
                                    ByVal comboDisplayMember As String, _
                                    ByVal comboValueMember As String)
            Dim itemArray As Integer = 0

            itemArray = _itemCount - 1
            _itemText(itemArray) = itemText
            _targetCol(itemArray) = targetCol
            _useLike(itemArray) = useLike
            _useRange(itemArray) = useRange
            _textImeMode(itemArray) = textImeMode
            _comboDataSource(itemArray) = comboDataSource
            _comboDisplayMember(itemArray) = comboDisplayMember
            _comboValueMember(itemArray) = comboValueMember
        End Sub

        Private Sub setupControl()
            Const TRUE_CONST As Boolean = True

            Dim itemIndex As Integer = 0

            itemIndex = comboItem.SelectedIndex

            ' An empty item resets everything, including comboType's list. Typed text that matches
            ' no entry leaves the controls as they are.
            If comboItem.Text = "" Then
                textCondition.Text = ""
                textCondition.Visible = True
                comboCondition.Text = ""
                comboCondition.Visible = False
                comboType.Text = ""
                comboType.Items.Clear()
                Exit Sub
            ElseIf itemIndex = -1 Then
                Exit Sub
            End If

            If Not _comboDataSource(itemIndex) Is Nothing Then
                _useCombo = True
            Else
                _useCombo = False
            End If

            If _useCombo = TRUE_CONST Then
                comboCondition.Visible = True
                ' BeginUpdate and EndUpdate suspend redrawing while DataSource, DisplayMember and
                ' ValueMember are all set.
                comboCondition.BeginUpdate()

                textCondition.Visible = False
                textCondition.Text = ""
                comboCondition.DataSource = _comboDataSource(itemIndex)
                comboCondition.DisplayMember = _comboDisplayMember(itemIndex)
                comboCondition.ValueMember = _comboValueMember(itemIndex)
                comboCondition.EndUpdate()
            Else
                comboCondition.Visible = False
                comboCondition.Text = ""

                textCondition.Visible = True
                textCondition.Text = ""
                textCondition.ImeMode = _textImeMode(itemIndex)
            End If

            ' The order of these adds defines the operator indices that SettingText saves: 0 is
            ' blank, 1 is Match and 2 is Not Match. Include and Not Include follow if allowed,
            ' then More and Less, so an item with only useRange puts More at 3. These texts must
            ' match getFilter's Case labels.
            comboType.Items.Clear()
            comboType.Text = ""
            comboType.Items.Add("")
            comboType.Items.Add("Match")
            comboType.Items.Add("Not Match")

            If _useLike(itemIndex) = TRUE_CONST Then
                comboType.Items.Add("Include")
                comboType.Items.Add("Not Include")
            End If

            If _useRange(itemIndex) = TRUE_CONST Then
                comboType.Items.Add("More")
                comboType.Items.Add("Less")
            End If
        End Sub

#End Region

#Region "event handler"
        Private Sub AwDbSearch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
            ' Any resize is undone by forcing 500 by 24 pixels, so the control cannot take any
            ' other size.
            Me.Size = New Size(500, 24)
        End Sub

        Private Sub comboItem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles comboItem.SelectedIndexChanged
            setupControl()
        End Sub
#End Region
    End Class
End Namespace
