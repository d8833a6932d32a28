''' <summary>
'''   Setup › Editor and Setup › Password from FormMain's menu handlers on a new data file
'''   opened by editor 07 as Administrator.
''' </summary>
Public Class SetupTests
	Implements IDisposable

	Private ReadOnly _file As String = Path.Combine( Path.GetTempPath(), Guid.NewGuid().ToString( "N" ) & ".mdb" )
	Private ReadOnly _main As FormMain

	Public Sub New()
		Using maker As New FormMain()
			Assert.True( NewDataFile( maker, _file ) )
		End Using
		AppCommon.SrcFileName = _file
		AppCommon.EditorId = "07"
		AppCommon.EditMode = AppEditModeType.Admin
		AppCommon.CommonDataTimestamp = ""
		_main = Start()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		_main.Close()
	End Sub

	''' <summary>Runs a menu handler while a timer plays one step a tick on the topmost modal window
	''' (a message box raised by a step is the next step's; steps are posted, as Mono's timer does not
	''' tick again inside its own handler); returns the windows' texts.</summary>
	Private Function Drive( handler As String, ParamArray steps() As Action(Of Form) ) As List(Of String)
		Dim seen As New List(Of String)
		Dim queue As New Queue(Of Action(Of Form))( steps )
		Dim pending As Boolean = False
		Dim timer As New Timer() With { .Interval = 200 }
		AddHandler timer.Tick, Sub()
			Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault( Function(x) x.Modal AndAlso x.Visible )
			If f Is Nothing OrElse queue.Count = 0 OrElse pending Then Return
			seen.Add( Texts( f ) )
			Dim [step] As Action(Of Form) = queue.Dequeue()
			pending = True
			f.BeginInvoke( Sub()
				pending = False
				[step]( f )
			End Sub )
		End Sub
		timer.Start()
		Try
			GetType(FormMain).GetMethod( handler, BindingFlags.NonPublic Or BindingFlags.Instance ).Invoke( _main, { Nothing, EventArgs.Empty } )
		Finally
			timer.Stop()
			timer.Dispose()
		End Try
		Assert.Equal( 0, queue.Count )
		Return seen
	End Function

	Private Function Scalar( sql As String ) As String
		Return New Telsano.Data.AwDbData( _file ).ExecuteScalar( sql, True ).ToString()
	End Function

	Private Shared Function Find( f As Form, name As String ) As Control
		Return f.Controls.Find( name, True )( 0 )
	End Function

	''' <summary>Sets a name in the editor grid's data and presses a button.</summary>
	Private Shared Function Rename( id As String, name As String, button As String ) As Action(Of Form)
		Return Sub(f)
			Dim view As DataView = CType( CType( Find( f, "dataGrid1" ), DataGrid ).DataSource, DataView )
			Dim row As DataRowView = view.Cast(Of DataRowView)().Single( Function(r) r( "itm_id2" ).ToString() = id )
			row( "itm_name1" ) = name
			row.EndEdit()
			CType( Find( f, button ), Button ).PerformClick()
		End Sub
	End Function

	<Fact>
	Public Sub EditorNamesAreWrittenOnOkOnlyAndTheTitleShowsTheNewName()
		Assert.EndsWith( "Editor: Editor07", _main.Text )
		Dim seen As List(Of String) = Drive( "menuSetupEditor_Click", Rename( "07", "Yamada", "buttonOk" ) )
		Assert.StartsWith( "Editor|", seen.Single() )
		Assert.Equal( "Yamada", Scalar( "SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = '07'" ) )
		Assert.EndsWith( "Editor: Yamada", _main.Text )

		Drive( "menuSetupEditor_Click", Rename( "01", "Nobody", "buttonCancel" ) )
		Assert.Equal( "Editor01", Scalar( "SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = '01'" ) )
		Assert.EndsWith( "Editor: Yamada", _main.Text )
	End Sub

	''' <summary>Fills the password dialog (Administrator or General Editor) and presses OK.</summary>
	Private Shared Function Enter( admin As Boolean, current As String, new1 As String, new2 As String ) As Action(Of Form)
		Return Sub(f)
			CType( Find( f, If( admin, "radioMode2", "radioMode1" ) ), RadioButton ).Checked = True
			Find( f, "textCurrentPassword" ).Text = current
			Find( f, "textNewPassword1" ).Text = new1
			Find( f, "textNewPassword2" ).Text = new2
			CType( Find( f, "buttonOk" ), Button ).PerformClick()
		End Sub
	End Function

	Private Shared Function Reply( result As DialogResult ) As Action(Of Form)
		Return Sub(f) f.DialogResult = result
	End Function

	<Fact>
	Public Sub PasswordsAreCheckedAndSet()
		Const Wrong As String = "Confirmation|Entered value is not right. Please input again."
		Const Empty As String = "Confirmation|New password is set to empty. Do you permit it?"
		Dim seen As List(Of String) = Drive( "menuSetupPassword_Click",
			Enter( True, "bad", "a1", "a1" ), Reply( DialogResult.OK ),
			Enter( True, "", "a1", "a2" ), Reply( DialogResult.OK ),
			Enter( True, "", "", "" ), Reply( DialogResult.No ), Reply( DialogResult.OK ),
			Enter( True, "", "a1", "a1" ), Reply( DialogResult.OK ) )
		Assert.StartsWith( "Password|", seen( 0 ) )
		Dim expected() As String = { Wrong, Wrong, Empty, Wrong, "Confirmation|Password of data file was set." }
		Dim at() As Integer = { 1, 3, 5, 6, 8 }
		For i As Integer = 0 To at.Length - 1
			Assert.StartsWith( expected( i ), seen( at( i ) ) )
		Next
		Assert.Equal( "|a1", Scalar( "SELECT stm_password1 FROM stmtbl" ) & "|" & Scalar( "SELECT stm_password2 FROM stmtbl" ) )

		Drive( "menuSetupPassword_Click", Enter( False, "", "g1", "g1" ), Reply( DialogResult.OK ) )
		Drive( "menuSetupPassword_Click", Enter( True, "a1", "", "" ), Reply( DialogResult.Yes ), Reply( DialogResult.OK ) )
		Assert.Equal( "g1|", Scalar( "SELECT stm_password1 FROM stmtbl" ) & "|" & Scalar( "SELECT stm_password2 FROM stmtbl" ) )

		' The data file is gone when OK is pressed: the update fails, and the message says so.
		seen = Drive( "menuSetupPassword_Click", Sub(f)
			File.Delete( _file )
			Enter( False, "g1", "g2", "g2" )( f )
		End Sub, Reply( DialogResult.OK ) )
		Assert.StartsWith( "Confirmation|An error occurred.", seen.Last() )
	End Sub

End Class
