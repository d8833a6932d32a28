''' <summary>
'''   What the tests share: private members of a form, the texts of a window, modal windows answered
'''   from a timer, and FormMain started as the program starts it.
''' </summary>
Public Module TestSupport

	Public Function Member( form As Object, name As String ) As Object
		Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
		Dim field As FieldInfo = form.GetType().GetField( "_" & name, flags )
		If field Is Nothing Then field = form.GetType().GetField( name, flags )
		Return field.GetValue( form )
	End Function

	Public Function Texts( control As Control ) As String
		Dim result As String = control.Text
		Dim msg As FieldInfo = control.GetType().GetField( "msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance )
		If msg IsNot Nothing Then result &= "|" & CStr( msg.GetValue( control ) ).Trim()
		For Each child As Control In control.Controls
			result &= "|" & Texts( child )
		Next
		Return result
	End Function

	''' <summary>Runs the action while a timer closes every modal window it opens; returns their texts.</summary>
	Public Function Answer( action As Action, Optional look As Action(Of Form) = Nothing ) As List(Of String)
		Dim seen As New List(Of String)
		Dim timer As New Timer() With { .Interval = 300 }
		AddHandler timer.Tick, Sub()
			For Each f As Form In Application.OpenForms.Cast(Of Form)().Where( Function(x) x.Modal AndAlso x.Visible ).ToArray()
				seen.Add( Texts( f ) )
				If look IsNot Nothing Then look( f )
				f.Close()
			Next
		End Sub
		timer.Start()
		Try
			action()
		Finally
			timer.Stop()
			timer.Dispose()
		End Try
		Return seen
	End Function

	Public Function Start() As FormMain
		Dim form As New FormMain()
		form.Show()
		Application.DoEvents()
		Return form
	End Function

	''' <summary>Makes a new data file at the path through FormMain's own createNewDataFile, as File › Create does.</summary>
	Public Function NewDataFile( form As FormMain, fileName As String ) As Boolean
		Dim create As MethodInfo = GetType(FormMain).GetMethod( "createNewDataFile", BindingFlags.NonPublic Or BindingFlags.Instance )
		Return CBool( create.Invoke( form, { fileName } ) ) AndAlso New Telsano.Data.AwDao().ConvertToAllowZeroLength( fileName )
	End Function

End Module
