''' <summary>
'''   Behind the Standard edition's check: FormMain's Help › Check Latest Release handler (its menu
'''   stays disabled) against the release-info stand-in server, which the handler's HttpWebRequest
'''   reaches through http_proxy (set for this process before its first request; Mono reads it then).
''' </summary>
Public Class ReleaseCheckTests

	Private Const UpdateFile As String = "00000000-0000-0000-0000-000000000000.txt"

	''' <summary>Runs the handler; returns the texts of the message boxes, answering a Yes/No one with No.</summary>
	Private Shared Function Check( form As FormMain ) As List(Of String)
		Dim handler As MethodInfo = GetType(FormMain).GetMethod( "menuHelpUpdateCheck_Click", BindingFlags.NonPublic Or BindingFlags.Instance )
		Return Answer( Sub() handler.Invoke( form, { form, EventArgs.Empty } ), Sub(f) f.DialogResult = DialogResult.No )
	End Function

	<Fact>
	Public Sub CheckLatestReleaseComparesVersionsAndReportsAServerDown()
		Dim folder As String = Path.Combine( Path.GetTempPath(), Guid.NewGuid().ToString( "N" ) )
		Directory.CreateDirectory( folder )
		Dim probe As New Net.Sockets.TcpListener( Net.IPAddress.Loopback, 0 )
		probe.Start()
		Dim port As Integer = CType( probe.LocalEndpoint, Net.IPEndPoint ).Port
		probe.Stop()
		Dim server As New ProcessStartInfo( "mono", String.Format( """{0}"" ""{1}"" {2}",
			Path.Combine( AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/releaseserver/bin/Debug/ReleaseServer.exe" ), folder, port ) )
		server.UseShellExecute = False
		server.RedirectStandardOutput = True
		Dim serving As Process = Process.Start( server )
		Assert.StartsWith( "serving", serving.StandardOutput.ReadLine() )
		Environment.SetEnvironmentVariable( "http_proxy", "http://127.0.0.1:" & port )

		Dim form As FormMain = Start()
		Try
			Assert.False( CType( Member( form, "menuHelpUpdateCheck" ), MenuItem ).Enabled )
			' App.exe is 3.30.0.0; versions compare part by part as numbers, one that doesn't parse can't be confirmed.
			For Each release As String() In {
					New String() { "3.30.0.0", "This software is the latest." }, New String() { "3.29.99", "This software is the latest." },
					New String() { "3.30", "This software is the latest." }, New String() { "3.30.0.1", "The latest release was found." },
					New String() { "3.100", "The latest release was found." },
					New String() { "4", "Can not confirm the latest release." } }
				File.WriteAllText( Path.Combine( folder, UpdateFile ), "[Data]" & vbCrLf & "Version=" & release( 0 ) & vbCrLf )
				Assert.StartsWith( "Confirmation|" & release( 1 ), Assert.Single( Check( form ) ) )
			Next

			File.WriteAllText( Path.Combine( folder, UpdateFile ), String.Join( vbCrLf, "[Data]", "Date=2026/02/01",
				"Version=3.31.0.0", "URL=http://www.vendor.example/en/download/", "Message=Faster search." ) )
			Dim found As String = Assert.Single( Check( form ) )
			For Each text As String In { "Confirmation|The latest release was found.", "Updated Date: 2026/02/01", "Latest Version: 3.31.0.0", "Faster search.", "Do you download?", "|Yes|No" }
				Assert.Contains( text, found )
			Next
			Assert.False( File.Exists( Path.Combine( Application.StartupPath, UpdateFile ) ) )

			serving.Kill()
			serving.WaitForExit()
			Assert.StartsWith( "Confirmation|Can not confirm the latest release.", Assert.Single( Check( form ) ) )
		Finally
			form.Close()
			If Not serving.HasExited Then serving.Kill()
			Directory.Delete( folder, True )
		End Try
	End Sub

End Class
