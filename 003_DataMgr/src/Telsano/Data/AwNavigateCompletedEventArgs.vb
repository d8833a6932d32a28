Option Explicit On 
Option Strict On

Namespace Telsano.Data
    ''' <summary>
    ''' Read-only outcome of a navigation. All three values are fixed at construction and cannot be
    ''' changed by handlers.
    ''' </summary>
    Public Class AwNavigateCompletedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Carries the kind of navigation, its result and the data state as an EventArgs payload;
        ''' the constructor copies the three enum values into private fields and each property
        ''' returns its field, so handlers see exactly what the raiser supplied.
        ''' </summary>
        Private _navigateType As AwNavigateType
        Private _navigateResult As AwNavigateResult
        Private _dataState As AwDataState

        ''' <summary>
        ''' No checks are made, so any enum value, even one outside the defined members, is stored
        ''' as given.
        ''' </summary>
        Public Sub New(ByVal navigateType As AwNavigateType, _
                ByVal navigateResult As AwNavigateResult, _
                ByVal dataState As AwDataState)
            _navigateType = navigateType
            _navigateResult = navigateResult
            _dataState = dataState
        End Sub

        Public ReadOnly Property NavigateType() As AwNavigateType
            Get
                Return _navigateType
            End Get
        End Property

        Public ReadOnly Property NavigateResult() As AwNavigateResult
            Get
                Return _navigateResult
            End Get
        End Property

        ''' <summary>
        ''' Returns the state captured when the args were built, not a live reading.
        ''' </summary>
        Public ReadOnly Property DataState() As AwDataState
            Get
                Return _dataState
            End Get
        End Property
    End Class
End Namespace
