Namespace Telsano.PrintPreview
    ''' <summary>
    ''' An enumeration that specifies that measurement units to use.
    ''' </summary>
    Public Enum AwScale
        ''' <summary>
        ''' Millimeter is 0, so an unset AwScale means millimetres.
        ''' </summary>
        Millimeter
        Inch
        Pixel
    End Enum

    ''' <summary>
    ''' Specifies the kind of paper.
    ''' </summary>
    Public Enum AwPaperKind
        A3
        A4
        A5
        A6
        B3
        B4
        B5
        B6
        Letter
        Legal
        Postcard
        Custom
    End Enum

    ''' <summary>
    ''' Represents the method that will handle the CurrentPageChanged event of a AwPrintPreview control.
    ''' </summary>
    Public Delegate Sub AwCurrentPageChangedEventHandler(ByVal sender As Object, ByVal e As AwGraphicsEventArgs)
End Namespace
