' Carries a navigation request to event handlers. The AwNavigateType is given at construction and
' cannot change afterwards. The object also holds settings a handler may read or replace: two
' pairs of name and value arrays, one for the current row and one for a new row, all Nothing until
' set. It also holds a DeleteConfirmation flag that starts True and a Cancel flag that starts
' False.
Option Explicit On 
Option Strict On

Namespace Telsano.Data
    Public Class AwNavigateRequestedEventArgs
        Inherits EventArgs

        Private _navigateType As AwNavigateType
        Private _currentRowModifyColsName As String() = Nothing
        Private _currentRowModifyColsValue() As Object = Nothing
        Private _newRowModifyColsName As String() = Nothing
        Private _newRowModifyColsValue() As Object = Nothing
        Private _deleteConfirmation As Boolean = True
        Private _cancel As Boolean = False

        ''' <summary>
        ''' NavigateType has no setter, so this is the only place the type is assigned.
        ''' </summary>
        Public Sub New(ByVal navigateType As AwNavigateType)
            _navigateType = navigateType
        End Sub

        Public ReadOnly Property NavigateType() As AwNavigateType
            Get
                Return _navigateType
            End Get
        End Property

        ''' <summary>
        ''' The array setters store the reference as given, not a copy, so later changes to the
        ''' caller's array show through the getter.
        ''' </summary>
        Public Property CurrentRowModifyColsName() As String()
            Get
                Return _currentRowModifyColsName
            End Get
            Set(ByVal Value As String())
                _currentRowModifyColsName = Value
            End Set
        End Property

        Public Property CurrentRowModifyColsValue() As Object()
            Get
                Return _currentRowModifyColsValue
            End Get
            Set(ByVal Value As Object())
                _currentRowModifyColsValue = Value
            End Set
        End Property

        Public Property NewRowModifyColsName() As String()
            Get
                Return _newRowModifyColsName
            End Get
            Set(ByVal Value As String())
                _newRowModifyColsName = Value
            End Set
        End Property

        Public Property NewRowModifyColsValue() As Object()
            Get
                Return _newRowModifyColsValue
            End Get
            Set(ByVal Value As Object())
                _newRowModifyColsValue = Value
            End Set
        End Property

        Public Property DeleteConfirmation() As Boolean
            Get
                Return _deleteConfirmation
            End Get
            Set(ByVal Value As Boolean)
                _deleteConfirmation = Value
            End Set
        End Property

        ''' <summary>
        ''' Cancel stays False unless a handler sets it.
        ''' </summary>
        Public Property Cancel() As Boolean
            Get
                Return _cancel
            End Get
            Set(ByVal Value As Boolean)
                _cancel = Value
            End Set
        End Property
    End Class
End Namespace
