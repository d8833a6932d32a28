''' <summary>
'''   The File menu's data-file jobs through FormMain's menu items, each modal window answered in
'''   turn from a timer: a path for a file dialog, a button's text for a message box, or a login.
'''   With no entry assembly Mono names the calling assembly's product: FormMain's is "Data Manager".
''' </summary>
Public Class FileJobsTests
	Implements IDisposable

	''' <summary>
	''' A fresh random folder under the temp path for this instance's data files; Dispose deletes it
	''' with everything in it.
	''' </summary>
	Private ReadOnly _dir As String = Path.Combine( Path.GetTempPath(), Path.GetRandomFileName() )
	Private ReadOnly _form As FormMain

	''' <summary>
	''' SrcFileName is shared across test classes and is cleared before Start, so the form comes up
	''' with no data file open, as at the program's start.
	''' </summary>
	Public Sub New()
		Directory.CreateDirectory( _dir )
		AppCommon.SrcFileName = ""
		_form = Start()
	End Sub

	''' <summary>
	''' The form is closed before the folder is deleted. Creating a data file with the replication
	''' answer Yes leaves a file named temp in Application.StartupPath, and that file is removed
	''' here so it does not carry into other tests. File.Delete does nothing when the file is
	''' absent.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		_form.Close()
		AppCommon.SrcFileName = ""
		File.Delete( Path.Combine( Application.StartupPath, "temp" ) )
		Directory.Delete( _dir, True )
	End Sub

	''' <summary>Clicks the menu item; each modal window takes the next answer (none left: it is closed).</summary>
	Private Function Click( menu As String, ParamArray answers() As Object ) As List(Of String)
		' The answers are taken in order, one per modal window. A window found after the queue is
		' empty gets no answer here, and Answer's tick then simply closes it.
		Dim queue As New Queue(Of Object)( answers )
		Return Answer( Sub() CType( Member( _form, menu ), MenuItem ).PerformClick(), Sub(f)
			If queue.Count = 0 Then Return
			Dim given As Object = queue.Dequeue()
			' A file dialog is recognised by a ComboBox of exactly that type with the DropDown
			' style. The exact-type test leaves out ComboBox subclasses.
			Dim box As ComboBox = f.Controls.OfType(Of ComboBox)().FirstOrDefault( Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown )
			' A delegate answer, such as the result of Login, receives the window itself and does
			' all the work on it.
			If TypeOf given Is [Delegate] Then
				CType( given, [Delegate] ).DynamicInvoke( f )
			ElseIf box IsNot Nothing Then
				' The path goes into the file-name box. Open or Save is then pressed while Reply
				' answers any replace prompt.
				box.Text = CStr( given )
				' A save dialog asks before it replaces a file: OK.
				Reply( Sub() Press( f, "Open", "Save" ), "OK" )
			Else
				' Any other answer is a button's caption, such as Yes, No, Cancel or OK, pressed
				' on a message box.
				Press( f, CStr( given ) )
			End If
		End Sub )
	End Function

	''' <summary>
	''' Presses the first button whose text is one of the captions. First throws when none matches,
	''' so a wrong caption fails the test.
	''' </summary>
	Private Shared Sub Press( f As Form, ParamArray captions() As String )
		f.Controls.OfType(Of Button)().First( Function(b) captions.Contains( b.Text ) ).PerformClick()
	End Sub

	''' <summary>Runs the action while a timer presses the button of that text in each message box; returns their texts.</summary>
	Private Shared Function Reply( action As Action, text As String ) As List(Of String)
		' The texts are kept in the order the boxes appear. Each box's text is recorded before its
		' button is pressed.
		Dim seen As New List(Of String)
		Dim timer As New Timer() With { .Interval = 300 }
		AddHandler timer.Tick, Sub()
			' A separate timer is used because Reply runs inside the outer timer's handler. The
			' ToArray snapshot is needed because pressing a button closes a form and changes
			' OpenForms. Only forms whose type is named MessageBoxForm are answered, so the window
			' that raised them stays open.
			For Each m As Form In Application.OpenForms.Cast(Of Form)().Where( Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm" ).ToArray()
				seen.Add( Texts( m ) )
				Press( m, text )
			Next
		End Sub
		timer.Start()
		Try
			action()
		Finally
			' The timer is disposed even if the action throws, so no later message box is answered
			' by it.
			timer.Dispose()
		End Try
		Return seen
	End Function

	''' <summary>Answers FormDlgLogin: each try sets mode, editor and password and presses OK; messages go to seen.</summary>
	Private Function Login( seen As List(Of String), admin As Boolean, ParamArray tries() As Object ) As Action(Of Form)
		Return Sub(f)
			' The tries come in pairs of editor index and password. For example, 0, "gen", 2,
			' "adm", 2, "gen" makes three tries. A refused try leaves the dialog open for the next
			' pair, and an accepted one closes it.
			For i As Integer = 0 To tries.Length - 1 Step 2
				CType( f.Controls.Find( If( admin, "radioMode2", "radioMode1" ), True )( 0 ), RadioButton ).Checked = True
				' Index n selects editor n, so index 3 logs in as Editor03. Index 0 is the blank
				' editor, and -1 selects nothing.
				CType( f.Controls.Find( "comboEditor", True )( 0 ), ComboBox ).SelectedIndex = CInt( tries( i ) )
				CType( f.Controls.Find( "textPassword", True )( 0 ), TextBox ).Text = CStr( tries( i + 1 ) )
				seen.AddRange( Reply( Sub() CType( f.Controls.Find( "buttonOk", True )( 0 ), Button ).PerformClick(), "OK" ) )
			Next
		End Sub
	End Function

	Private Function NewFile( name As String ) As String
		Dim fileName As String = Path.Combine( _dir, name )
		Assert.True( NewDataFile( _form, fileName ) )
		Return fileName
	End Function

	''' <summary>
	''' Each row becomes its values joined by commas. An empty or null column adds nothing between
	''' its commas, so the stmtbl row reads "Data Manager,3.30,," when both passwords are empty.
	''' </summary>
	Private Shared Function Rows( fileName As String, sql As String ) As String()
		Dim dt As New DataTable()
		Assert.True( New Telsano.Data.AwDbData( fileName ).Fill( dt, sql, True ) )
		Return dt.Rows.Cast(Of DataRow)().Select( Function(r) String.Join( ",", r.ItemArray ) ).ToArray()
	End Function

	Private Shared Sub Execute( fileName As String, sql As String )
		Assert.True( New Telsano.Data.AwDbData( fileName ).Execute( sql, True ) )
	End Sub

	''' <summary>
	''' Returns each named menu item's Enabled state in the order given, so one array literal can
	''' check several items at once.
	''' </summary>
	Private Function Enabled( ParamArray names() As String ) As Boolean()
		Return names.Select( Function(n) CType( Member( _form, n ), MenuItem ).Enabled ).ToArray()
	End Function

	<Fact>
	Public Sub CreateNewDataFileMakesTheTablesAndRefusesTheOpenFile()
		Dim fileName As String = Path.Combine( _dir, "new.mdb" )
		' The answers are the path for the save dialog, then No to the replication question. The
		' three texts are the save dialog, that question and the created notice.
		Dim seen As List(Of String) = Click( "menuFileCreate", fileName, "No" )
		Assert.Equal( 3, seen.Count )
		Assert.StartsWith( "Confirmation|Do you convert it to a data file for replication?", seen( 1 ) )
		Assert.StartsWith( "Confirmation|Data File was created. Please execute it from the menu if you open the file.", seen( 2 ) )

		Assert.Equal( { "Data Manager,3.30,," }, Rows( fileName, "SELECT stm_name, stm_dataver, stm_password1, stm_password2 FROM stmtbl" ) )
		Dim editors As String() = Rows( fileName, "SELECT itm_id2, itm_name1 FROM itmtbl WHERE itm_id1 = '101' ORDER BY itm_id2" )
		' The 100 editor rows are id 0 with an empty name plus 01 to 99, each named Editor with
		' its id.
		Assert.Equal( 100, editors.Length )
		Assert.Equal( { "0,", "01,Editor01", "99,Editor99" }, { editors( 0 ), editors( 1 ), editors( 99 ) } )
		Assert.Equal( { "200,01,Item1", "200,02,Item2", "200,03,Item3", "201,0,", "202,0,", "203,0," },
			Rows( fileName, "SELECT itm_id1, itm_id2, itm_name1 FROM itmtbl WHERE itm_id1 > '101' ORDER BY itm_id1, itm_id2" ) )
		Assert.Empty( Rows( fileName, "SELECT * FROM psntbl" ) )
		Dim db As DAO.Database = New DAO.DBEngine().OpenDatabase( fileName )
		Try
			Dim texts As List(Of DAO.Field) = { "stmtbl", "itmtbl", "psntbl" }.SelectMany( Function(t) db.TableDefs( t ).Fields.Where( Function(fld) fld.Type = DAO.DataTypeEnum.dbText OrElse fld.Type = DAO.DataTypeEnum.dbMemo ) ).ToList()
			' There are 4 text or memo fields in stmtbl, 6 in itmtbl and 18 in psntbl. Each of
			' them must accept a zero-length string.
			Assert.Equal( 4 + 6 + 18, texts.Count )
			Assert.True( texts.All( Function(fld) fld.AllowZeroLength ) )
		Finally
			db.Close()
		End Try

		' Opening the file as editor 01 in General mode with a blank password makes it the open
		' file, which Create must then refuse.
		Click( "menuFileOpen", fileName, Login( New List(Of String), False, 1, "" ) )
		seen = Click( "menuFileCreate", fileName )
		Assert.StartsWith( "Confirmation|File selection is not right.", seen.Last() )
		' The open file was not rewritten, because its 100 editor rows are still there.
		Assert.Equal( 100, Rows( fileName, "SELECT * FROM itmtbl WHERE itm_id1 = '101'" ).Length )
	End Sub

	<Fact>
	Public Sub OpenLoginSetsTitleMenusAndIniAndCloseLogsOut()
		Dim fileName As String = NewFile( "open.mdb" )
		Dim passwordEnabled As Boolean = True
		' A new file has empty passwords, so the password box is expected to be disabled before
		' the Administrator login.
		Dim seen As List(Of String) = Click( "menuFileOpen", fileName, Sub(f)
			passwordEnabled = f.Controls.Find( "textPassword", True )( 0 ).Enabled
			Login( New List(Of String), True, 3, "" )( f )
		End Sub )
		Assert.StartsWith( "Data File Name", seen( 0 ) )
		' The leading pipe makes Contains match Login as the whole first text, the title of the
		' login window.
		Assert.Contains( "|Login|", "|" & seen( 1 ) )
		Assert.False( passwordEnabled )
		Assert.Equal( "Data Manager - " & fileName & "  Editor: Editor03", _form.Text )
		Assert.Equal( "03", New Telsano.Setting.AwIni().GetValue( "Data Manager", "EditorID", "" ) )
		Assert.Equal( AppEditModeType.Admin, AppCommon.EditMode )
		Assert.Equal( { True, True, True, True, True, True }, Enabled( "menuFileClose", "menuEditPsn", "menuEditItm1", "menuEditItm3", "menuSetupEditor", "menuSetupPassword" ) )
		Dim toolBar As ToolBar = CType( Member( _form, "toolBar1" ), ToolBar )
		Assert.True( toolBar.Buttons( 1 ).Visible )

		' A second login shows the editor chosen last (index 3) already selected.
		Dim remembered As Integer = -1
		Click( "menuFileOpen", fileName, Sub(f)
			remembered = CType( f.Controls.Find( "comboEditor", True )( 0 ), ComboBox ).SelectedIndex
			Login( New List(Of String), False, 5, "" )( f )
		End Sub )
		Assert.Equal( 3, remembered )
		Assert.Equal( "Data Manager - " & fileName & "  Editor: Editor05", _form.Text )
		' In General mode the first two items stay enabled, while item editing 1 and 3 and both
		' setup items are disabled.
		Assert.Equal( { True, True, False, False, False, False }, Enabled( "menuFileClose", "menuEditPsn", "menuEditItm1", "menuEditItm3", "menuSetupEditor", "menuSetupPassword" ) )

		' No answers are needed, since closing the file raises no window.
		Click( "menuFileClose" )
		Assert.Equal( "Data Manager", _form.Text )
		Assert.Equal( "", AppCommon.SrcFileName )
		Assert.Equal( { False, False, False, False }, Enabled( "menuFileClose", "menuEditPsn", "menuEditItm1", "menuSetupEditor" ) )
		Assert.False( toolBar.Buttons( 1 ).Visible )
	End Sub

	<Fact>
	Public Sub LoginRefusesABlankEditorAndAWrongPasswordPerMode()
		Dim fileName As String = NewFile( "login.mdb" )
		Execute( fileName, "UPDATE stmtbl SET stm_password1 = 'gen', stm_password2 = 'adm'" )
		Dim messages As New List(Of String)
		' The blank editor is refused first. Editor 2 with the Administrator password is then
		' refused in General mode. Editor 2 with the General password is accepted.
		Click( "menuFileOpen", fileName, Login( messages, False, 0, "gen", 2, "adm", 2, "gen" ) )
		Assert.Equal( 2, messages.Count )
		Assert.StartsWith( "Confirmation|Editor is not right.", messages( 0 ) )
		Assert.StartsWith( "Confirmation|Password is not right. Please input again.", messages( 1 ) )
		Assert.Equal( "Data Manager - " & fileName & "  Editor: Editor02", _form.Text )
		Assert.Equal( AppEditModeType.General, AppCommon.EditMode )

		messages.Clear()
		' In Administrator mode it is the other way round: gen is refused and adm is accepted.
		Click( "menuFileOpen", fileName, Login( messages, True, 4, "gen", 4, "adm" ) )
		Assert.StartsWith( "Confirmation|Password is not right. Please input again.", Assert.Single( messages ) )
		Assert.Equal( "Data Manager - " & fileName & "  Editor: Editor04", _form.Text )
		Assert.Equal( AppEditModeType.Admin, AppCommon.EditMode )

		' With no editor in the list nothing is selected: refused too, and Cancel keeps the last login.
		Execute( fileName, "DELETE FROM itmtbl WHERE itm_id1 = '101'" )
		messages.Clear()
		' After the refused try the dialog is cancelled, so the login from editor 04 must stay.
		Click( "menuFileOpen", fileName, Sub(f)
			Login( messages, False, -1, "gen" )( f )
			Press( f, "Cancel" )
		End Sub )
		Assert.StartsWith( "Confirmation|Editor is not right.", Assert.Single( messages ) )
		Assert.Equal( "Data Manager - " & fileName & "  Editor: Editor04", _form.Text )
	End Sub

	<Fact>
	Public Sub OpenRefusesAFileOfAnotherProductVersionOrFormat()
		Dim otherVersion As String = NewFile( "version.mdb" )
		' A file differs from a new one in one thing: its data version here, its product name
		' next, and its whole content in the plain-text file after that.
		Execute( otherVersion, "UPDATE stmtbl SET stm_dataver = '3.20'" )
		Dim otherProduct As String = NewFile( "product.mdb" )
		Execute( otherProduct, "UPDATE stmtbl SET stm_name = 'Other'" )
		Dim notData As String = Path.Combine( _dir, "text.mdb" )
		File.WriteAllText( notData, "not a data file" )
		For Each fileName As String In { otherVersion, otherProduct, notData }
			Dim seen As List(Of String) = Click( "menuFileOpen", fileName )
			' The two texts are the open dialog and the refusal. The title shows that no file was
			' opened.
			Assert.Equal( 2, seen.Count )
			Assert.StartsWith( "Confirmation|Format of the data file is not right.", seen( 1 ) )
			Assert.Equal( "Data Manager", _form.Text )
		Next
	End Sub

	<Fact>
	Public Sub CompactKeepsTheRows()
		Dim fileName As String = NewFile( "compact.mdb" )
		' itm_id2 is text, so ids above '10' are 11 to 99 and 89 rows are removed. The rows left
		' are id 0, ids 01 to 10 and the 6 item rows, which makes 11 + 6.
		Execute( fileName, "DELETE FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 > '10'" )
		Dim before As Long = New FileInfo( fileName ).Length
		Assert.StartsWith( "Confirmation|Data file was compacted.", Click( "menuFileCompact", fileName ).Last() )
		Assert.True( New FileInfo( fileName ).Length < before )
		Assert.Equal( 11 + 6, Rows( fileName, "SELECT * FROM itmtbl" ).Length )
	End Sub

	<Fact>
	Public Sub SynchronizeExchangesTheChangesOfTwoReplicas()
		Dim replica As String = Path.Combine( _dir, "replica.mdb" )
		Dim master As String = Path.Combine( _dir, "master.mdb" )
		' Answering Yes to the replication question also leaves a file named temp in
		' Application.StartupPath. That file is moved into place as the second replica, the
		' master.
		Assert.StartsWith( "Confirmation|Data File was created.", Click( "menuFileCreate", replica, "Yes" ).Last() )
		File.Move( Path.Combine( Application.StartupPath, "temp" ), master )
		' A new file has 100 editor rows and 6 item rows, 106 in all.
		Assert.Equal( 106, Rows( replica, "SELECT * FROM itmtbl" ).Length )
		' Each replica changes a different editor's name, so after synchronizing both files must
		' hold both names.
		Execute( master, "UPDATE itmtbl SET itm_name1 = 'Ann' WHERE itm_id1 = '101' AND itm_id2 = '01'" )
		Execute( replica, "UPDATE itmtbl SET itm_name1 = 'Bob' WHERE itm_id1 = '101' AND itm_id2 = '02'" )

		Assert.StartsWith( "Confirmation|Data file selection is not right.", Click( "menuFileSynchronize", master, master ).Last() )
		' The first path goes to one dialog and the second to the next. Cancel refuses the
		' permission question, and the master keeps Editor02.
		Dim seen As List(Of String) = Click( "menuFileSynchronize", master, replica, "Cancel" )
		Assert.Equal( 3, seen.Count )
		Assert.Contains( "Do you permit it?", seen( 2 ) )
		Assert.Equal( { "Editor02" }, Rows( master, "SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = '02'" ) )

		seen = Click( "menuFileSynchronize", master, replica, "OK" )
		Assert.StartsWith( "Confirmation|Synchronous processing of the data file was completed.", seen.Last() )
		For Each fileName As String In { master, replica }
			Assert.Equal( { "Ann", "Bob" }, Rows( fileName, "SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 IN ('01', '02') ORDER BY itm_id2" ) )
		Next
	End Sub

	<Fact>
	Public Sub CreateReplicaMakesAFileThatOpensWithTheSourceRows()
		Dim source As String = NewFile( "source.mdb" )
		Dim replica As String = Path.Combine( _dir, "copy.mdb" )
		Execute( source, "INSERT INTO psntbl (psn_id1, psn_id2, psn_name1) VALUES ('01', '00001', 'Ann')" )
		' The same file picked as both source and replica is refused, and no copy is written.
		Assert.StartsWith( "Confirmation|Data file selection is not right.", Click( "menuFileCreateReplica", source, source ).Last() )
		Assert.False( File.Exists( replica ) )
		Dim empty As String = Path.Combine( _dir, "empty.mdb" )
		File.WriteAllText( empty, "" )
		' An empty source fails with an error. The empty file is left at length 0 and not
		' rewritten.
		Assert.StartsWith( "Confirmation|An error occurred.", Click( "menuFileCreateReplica", empty, replica ).Last() )
		Assert.Equal( 0L, New FileInfo( empty ).Length )

		Assert.StartsWith( "Confirmation|Replica was created.", Click( "menuFileCreateReplica", source, replica ).Last() )
		' The replica opens and logs in like a normal data file, and it holds the person row added
		' to the source.
		Click( "menuFileOpen", replica, Login( New List(Of String), False, 1, "" ) )
		Assert.Equal( "Data Manager - " & replica & "  Editor: Editor01", _form.Text )
		Assert.Equal( { "01,00001,Ann" }, Rows( replica, "SELECT psn_id1, psn_id2, psn_name1 FROM psntbl" ) )
		Assert.Equal( 106, Rows( replica, "SELECT * FROM itmtbl" ).Length )
	End Sub

End Class
