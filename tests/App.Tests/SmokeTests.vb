Public Class SmokeTests
	<Fact>
	Public Sub Smoke()
		Assert.Equal("DataMgr.FormMain", GetType(DataMgr.FormMain).FullName)
	End Sub
End Class
