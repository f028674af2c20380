' Stand-in for an edition's point-of-sale program (PrincipalH.exe, PrincipalH_F.exe, ...), a separate
' host program that can't be had here; one build, copied under each name, stands for its 32-bit and
' 64-bit builds. Started, it appends the path it was started by to started.txt in its working
' directory, which it shares with the launcher, and ends.
Module Principal

	Sub Main()
		IO.File.AppendAllText("started.txt", Environment.GetCommandLineArgs()(0) & Environment.NewLine)
	End Sub
End Module
