' Each test prepares a folder with the built launcher, a database and the stand-in copied under an
' edition's names (its 32-bit and 64-bit builds told apart by a marker at the end), starts the
' launcher there as its own process, since End ends it, and then reads the folder.
Public Class LauncherTests

	Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../../"))
	Private Shared ReadOnly Stub As Byte() = File.ReadAllBytes(Path.Combine(Root, "stubs/bin/Debug/net48/Principal.exe"))

	Private Shared Function NewFolder(ParamArray empty As String()) As String
		Dim folder = Directory.CreateTempSubdirectory().FullName
		File.Copy(Path.Combine(Root, "src/bin/Debug/net48/CambiarEjecutable.exe"), Path.Combine(folder, "CambiarEjecutable.exe"))
		For Each name In empty
			File.WriteAllText(Path.Combine(folder, name), "")
		Next
		Return folder
	End Function

	' Puts the stand-in in the folder under the name, with the build marker "32" or "64" appended.
	Private Shared Sub Put(folder As String, name As String, build As String)
		File.WriteAllBytes(Path.Combine(folder, name), Stub.Concat(Text.Encoding.ASCII.GetBytes(build)).ToArray())
	End Sub

	' The build marker of the file, or Nothing when it is missing.
	Private Shared Function Build(folder As String, name As String) As String
		Dim full = Path.Combine(folder, name)
		If Not File.Exists(full) Then Return Nothing
		Dim bytes = File.ReadAllBytes(full)
		Return Text.Encoding.ASCII.GetString(bytes, bytes.Length - 2, 2)
	End Function

	' Runs the launcher in the folder and returns the lines of started.txt.
	Private Shared Function Run(folder As String) As String()
		Dim start As New ProcessStartInfo("xvfb-run", "-a mono CambiarEjecutable.exe") With {.WorkingDirectory = folder}
		start.Environment("MONO_IOMAP") = "all"
		Using launcher = Process.Start(start)
			Assert.True(launcher.WaitForExit(60000), "the launcher did not end")
		End Using
		' Shell does not wait for the program, so it may write after the launcher has ended, and
		' started.txt exists before its line is written.
		Dim started = Path.Combine(folder, "started.txt")
		Dim waited = Stopwatch.StartNew()
		Do Until File.Exists(started) AndAlso File.ReadAllText(started).EndsWith(vbLf) OrElse waited.ElapsedMilliseconds > 5000
			Threading.Thread.Sleep(100)
		Loop
		Return If(File.Exists(started), File.ReadAllLines(started), {})
	End Function

	<Theory>
	<InlineData("PellarixHosteleria", "PrincipalH", "_")>
	<InlineData("PellarixFastFood", "PrincipalH_F", "")>
	<InlineData("PellarixCopas", "PrincipalH_C", "")>
	<InlineData("SHosteleria", "PrincipalHS", "_")>
	<InlineData("SFastFood", "PrincipalFS", "_")>
	<InlineData("SCopas", "PrincipalCS", "_")>
	<InlineData("tpvHosteleria", "PrincipalH123", "_")>
	<InlineData("TPVFastFood", "PrincipalF123", "_")>
	<InlineData("TPVCopas", "PrincipalC123", "_")>
	Public Sub FirstRunKeeps32BitBuildAndStarts64BitBuild(database As String, program As String, separator As String)
		Dim folder = NewFolder(database & ".accdb")
		Put(folder, program & ".exe", "32")
		Put(folder, program & separator & "64.exe", "64")

		Assert.Equal({folder & "\" & program & ".exe"}, Run(folder))
		Assert.Equal("64", Build(folder, program & ".exe"))
		Assert.Equal("32", Build(folder, program & separator & "32.exe"))
		Assert.Equal("64", Build(folder, program & separator & "64.exe"))
	End Sub

	<Fact>
	Public Sub LaterRunWithoutInicioStartsProgramUnchanged()
		Dim folder = NewFolder("PellarixHosteleria.accdb")
		Put(folder, "PrincipalH.exe", "64")
		Put(folder, "PrincipalH_32.exe", "32")
		Put(folder, "PrincipalH_64.exe", "64")

		Assert.Equal({folder & "\PrincipalH.exe"}, Run(folder))
		Assert.Equal("64", Build(folder, "PrincipalH.exe"))
		Assert.Equal("32", Build(folder, "PrincipalH_32.exe"))
	End Sub

	<Fact>
	Public Sub LaterRunWithInicioReturnsTo32BitBuild()
		Dim folder = NewFolder("PellarixHosteleria.accdb", "Inicio.txt")
		Put(folder, "PrincipalH.exe", "64")
		Put(folder, "PrincipalH_32.exe", "32")
		Put(folder, "PrincipalH_64.exe", "64")

		Assert.Equal({folder & "\PrincipalH.exe"}, Run(folder))
		Assert.Equal("32", Build(folder, "PrincipalH.exe"))
		Assert.Null(Build(folder, "PrincipalH_32.exe"))
		Assert.Equal("64", Build(folder, "PrincipalH_64.exe"))
		Assert.False(File.Exists(Path.Combine(folder, "Inicio.txt")))
	End Sub

	<Fact>
	Public Sub WithoutDatabaseNothingIsChangedOrStarted()
		Dim folder = NewFolder()
		Put(folder, "PrincipalH.exe", "32")
		Put(folder, "PrincipalH_64.exe", "64")

		Assert.Empty(Run(folder))
		Assert.Equal("32", Build(folder, "PrincipalH.exe"))
		Assert.Null(Build(folder, "PrincipalH_32.exe"))
	End Sub

	<Fact>
	Public Sub WithTwoDatabasesOnlyTheFirstInOrderIsHandled()
		Dim folder = NewFolder("SFastFood.accdb", "PellarixCopas.accdb")
		Put(folder, "PrincipalFS.exe", "32")
		Put(folder, "PrincipalFS_64.exe", "64")
		Put(folder, "PrincipalH_C.exe", "32")
		Put(folder, "PrincipalH_C64.exe", "64")

		Assert.Equal({folder & "\PrincipalH_C.exe"}, Run(folder))
		Assert.Equal("64", Build(folder, "PrincipalH_C.exe"))
		Assert.Equal("32", Build(folder, "PrincipalFS.exe"))
		Assert.Null(Build(folder, "PrincipalFS_32.exe"))
	End Sub
End Class
