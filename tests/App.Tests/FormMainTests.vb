''' <summary>
'''   The jobs of the main window from the program's start, driven through FormMain's menus and toolbar.
'''   Under the test runner Application.StartupPath is the runner's folder (no Readme_En.txt there).
''' </summary>
Public Class FormMainTests

	''' <summary>As at the program's start, no data file is open (other test classes leave one).</summary>
	Public Sub New()
		' SrcFileName is shared state that the form reads when it starts, so it is reset before
		' each test.
		AppCommon.SrcFileName = ""
	End Sub

	<Fact>
	Public Sub StartShowsTitleAndMenusForNoOpenFile()
		Dim form As FormMain = Start()
		Try
			Assert.Equal( "Data Manager", form.Text )
			Assert.NotNull( form.Icon )
			' With no file open, every item that needs a data file is disabled. Only Open is
			' expected to be enabled.
			For Each name As String In { "menuFileClose", "menuEditPsn", "menuEditItm1", "menuPreview01", "menuPreview04", "menuSetupEditor", "menuSetupPassword", "menuHelpUpdateCheck" }
				Assert.False( CType( Member( form, name ), MenuItem ).Enabled, name )
			Next
			Assert.True( CType( Member( form, "menuFileOpen" ), MenuItem ).Enabled )
			Dim toolBar As ToolBar = CType( Member( form, "toolBar1" ), ToolBar )
			' Of the three toolbar buttons, the middle one is hidden until a data file is opened.
			Assert.Equal( { True, False, True }, toolBar.Buttons.Cast(Of ToolBarButton)().Select( Function(b) b.Visible ).ToArray() )
			Assert.True( toolBar.Buttons.Cast(Of ToolBarButton)().All( Function(b) b.ImageIndex < toolBar.ImageList.Images.Count ) )
		Finally
			form.Close()
		End Try
	End Sub

	<Fact>
	Public Sub ExitSavesPositionAndSizeAndRemovesTemp()
		Dim temp As String = Path.Combine( Application.StartupPath, "temp" )
		Dim form As FormMain = Start()
		form.Location = New Point( 37, 41 )
		form.Size = New Size( 700, 500 )
		' An empty temp file is written first, so its removal on exit can be checked.
		File.WriteAllText( temp, "" )
		CType( Member( form, "menuFileExit" ), MenuItem ).PerformClick()
		Assert.True( form.IsDisposed )
		Assert.False( File.Exists( temp ) )

		' A new form takes the location and size saved when the last one exited.
		form = Start()
		Try
			Assert.Equal( New Point( 37, 41 ), form.Location )
			Assert.Equal( New Size( 700, 500 ), form.Size )
		Finally
			form.Close()
		End Try
	End Sub

	<Fact>
	Public Sub ReadmeMissingIsReported()
		Assert.False( File.Exists( Path.Combine( Application.StartupPath, "Readme_En.txt" ) ) )
		Dim form As FormMain = Start()
		Try
			' Answer closes the message box without pressing anything, and it returns that box's
			' texts.
			Dim seen As List(Of String) = Answer( Sub() CType( Member( form, "menuHelpReadme" ), MenuItem ).PerformClick() )
			Assert.StartsWith( "Confirmation|Readme file is not found.", Assert.Single( seen ) )
		Finally
			form.Close()
		End Try
	End Sub

	<Fact>
	Public Sub ToolBarOpenAndHelpReachTheMenuHandlers()
		Dim form As FormMain = Start()
		Try
			Dim toolBar As ToolBar = CType( Member( form, "toolBar1" ), ToolBar )
			' ToolBar raises ButtonClick from its protected OnButtonClick, and reflection is used
			' to reach it. Button 0 must lead to the open dialog, and button 2 to the Readme
			' message.
			Dim click As MethodInfo = GetType(ToolBar).GetMethod( "OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance )
			Dim seen As List(Of String) = Answer( Sub() click.Invoke( toolBar, { New ToolBarButtonClickEventArgs( toolBar.Buttons( 0 ) ) } ) )
			Assert.StartsWith( "Data File Name", Assert.Single( seen ) )
			seen = Answer( Sub() click.Invoke( toolBar, { New ToolBarButtonClickEventArgs( toolBar.Buttons( 2 ) ) } ) )
			Assert.Contains( "|Readme file is not found.", Assert.Single( seen ) )
		Finally
			form.Close()
		End Try
	End Sub

	<Fact>
	Public Sub AboutShowsProductEditionVersionCompanyAndCopyright()
		Dim form As FormMain = Start()
		Try
			Dim icon As Image = Nothing
			' The look action reads the About window's picture before Answer closes it.
			Dim seen As List(Of String) = Answer( Sub() CType( Member( form, "menuHelpAbout" ), MenuItem ).PerformClick(),
				Sub(f) icon = CType( f.Controls.Find( "pictureAppIcon", True )( 0 ), PictureBox ).Image )
			Dim about As String = Assert.Single( seen )
			' The pipes around each text make it match one whole control text in the About window.
			For Each text As String In { "|Data Manager|", "|Standard Edition|", "|3.30 ( 3.30.0.0 )|", "|Example Vendor|", "|Copyright (C) Example Vendor|" }
				Assert.Contains( text, about )
			Next
			Assert.NotNull( icon )
		Finally
			form.Close()
		End Try
	End Sub

End Class
