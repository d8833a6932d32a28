Namespace DataMgr
    ''' <summary>
    ''' App edit mode type.
    ''' </summary>
    Public Enum AppEditModeType
        ''' <summary>
        ''' General mode.
        ''' </summary>
        General
        ''' <summary>
        ''' Admin mode.
        ''' </summary>
        Admin
    End Enum
End Namespace
