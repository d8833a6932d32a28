' Splash form whose constructor only builds its designer-created controls.
Namespace DataMgr
Public Class FormSplash
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

End Class
End Namespace
