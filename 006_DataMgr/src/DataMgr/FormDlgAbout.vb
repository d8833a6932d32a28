Imports System.Runtime.InteropServices
Imports System.Reflection

Namespace DataMgr
Public Class FormDlgAbout
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region "Win32 API Private Constants"
    ''' <summary>
    ''' Sizes szDisplayName so the managed layout matches the native structure that SHGetFileInfo
    ''' writes into.
    ''' </summary>
    Private Const MAX_PATH As Int32 = 260

    ''' <summary>
    ''' SHGFI_ICON asks for an icon handle in hIcon. SHGFI_LARGEICON is zero, so passing SHGFI_ICON
    ''' alone already yields the large icon.
    ''' </summary>
    Private Const SHGFI_ICON As Int32 = &H100
    Private Const SHGFI_LARGEICON As Int32 = &H0
#End Region

#Region "Win32 API Private Types"
    ''' <summary>
    ''' Field order and the fixed string sizes must match the native layout, because Marshal.SizeOf
    ''' of this structure is passed as the buffer size.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr  ' : icon 
        Public iIcon As Int32   ' : icoIndex
        Public dwAttributes As Int32  ' : SFGAO_ flags 
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
#End Region

#Region "Win32 API Private Function Declares"
    Private Declare Function apiSHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" _
           (ByVal pszPath As String, ByVal dwFileAttributes As Int32, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Int32, ByVal uFlags As Int32) As IntPtr
    Private Declare Function apiDestroyIcon Lib "user32.dll" Alias "DestroyIcon" (ByVal hIcon As IntPtr) As Boolean
#End Region

    ' フォームのロード
    Private Sub FormDlgAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' アイコンの表示
        Me.pictureAppIcon.Image = getAppIconImage()

        ' アセンブリ情報
        Dim assembly_0 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyProduct_0 As AssemblyProductAttribute
        ' These attributes must be present on the assembly, because their properties are read
        ' below with no Nothing check.
        assemblyProduct_0 = CType(System.Attribute.GetCustomAttribute(assembly_0, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
        Dim assemblyCompany_0 As AssemblyCompanyAttribute
        assemblyCompany_0 = CType(System.Attribute.GetCustomAttribute(assembly_0, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
        Dim assemblyCopyright_0 As AssemblyCopyrightAttribute
        assemblyCopyright_0 = CType(System.Attribute.GetCustomAttribute(assembly_0, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)

        ' 製品名
        Me.labelProduct.Text = assemblyProduct_0.Product
        ' エディション
        Me.labelEdition.Text = AppValue.EditionName
        ' バージョン
        Dim version_0 As System.Version = assembly_0.GetName().Version
        Me.labelVersion.Text = version_0.Major.ToString() & "." & version_0.Minor.ToString() & " ( " & version_0.ToString() & " )"
        ' 会社
        Me.labelCompany.Text = assemblyCompany_0.Company
        ' 著作権
        Me.labelCopyright.Text = assemblyCopyright_0.Copyright
        ' 追加情報
        Me.labelInfo1.Text = "You can buy the source code of this software."
        Me.labelInfo2.Text = "Please see web site for further details."

    End Sub

    Private Sub linkWebsite_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkWebsite.LinkClicked
        ' ウェブサイトを開く
        Try
            Dim url As String = "http://www.example-vendor.example/en/"
            ' The shell hands the URL to the default handler. The empty Catch keeps a failed
            ' launch from raising an error out of the dialog.
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception

        End Try
    End Sub

    Private Function getAppIconImage() As System.Drawing.Image
        ' アセンブリ情報
        Dim assembly_0 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim image_0 As System.Drawing.Image
        Dim info As SHFILEINFO = New SHFILEINFO()
        ' Uses the path of the loaded assembly file. A nonzero result means info.hIcon now holds
        ' an icon handle that this code must destroy.
        Dim result As IntPtr = apiSHGetFileInfo(assembly_0.Location, 0, info, Marshal.SizeOf(info), SHGFI_ICON)

        If result <> IntPtr.Zero Then
            ' Icon.FromHandle does not take ownership, so the pixels are copied with ToBitmap
            ' before the handle is destroyed below. Reversing the order would leave the bitmap
            ' built from a freed handle.
            Using icon_0 As System.Drawing.Icon = System.Drawing.Icon.FromHandle(info.hIcon)
                image_0 = icon_0.ToBitmap()
            End Using
            apiDestroyIcon(info.hIcon)
        Else
            ' Fallback used when SHGetFileInfo returns zero.
            image_0 = System.Drawing.SystemIcons.Application.ToBitmap()
        End If

        Return image_0

    End Function

End Class
End Namespace
