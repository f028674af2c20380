''' <summary>
''' On the first tick of Timer1, checks which of nine .accdb databases sits in the application
''' folder, testing them in a fixed order so that only the first match is handled. For that setup it
''' swaps the main executable between its current build and a _32 backup, then launches the main
''' executable minimized. Whether the _32 file exists tells it which build is installed: absent
''' means the _64 build has not been copied in yet. After the If chain the process ends, even when
''' no database matched, so each start performs at most one swap and one launch.
''' </summary>
Public Class Form1

	''' <summary>
	''' Empty; all work happens in Timer1_Tick, so the form only needs to exist until the timer
	''' first fires.
	''' </summary>
	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
	End Sub

	Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
		' Each branch below follows the same pattern and differs only in the database tested and
		' the executable names; if several databases are present, only the first one in this order
		' is acted on.
		If IO.File.Exists(Application.StartupPath & "\PellarixHosteleria.accdb") Then
			' A _32 file already present means the _64 build was copied over PrincipalH.exe on an
			' earlier start and the previous build was kept aside.
			If IO.File.Exists(Application.StartupPath & "\PrincipalH_32.exe") Then
				' Without Inicio.txt nothing is moved and the currently installed build is
				' launched as it is.
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					' The marker is removed so that the restore happens once for each marker
					' placed in the folder.
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					' File.Copy without an overwrite flag throws when the target exists, so the
					' main executable must be deleted before the backup is copied over it.
					IO.File.Delete(Application.StartupPath & "\PrincipalH.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalH_32.exe", Application.StartupPath & "\PrincipalH.exe")
					' After this restore the _32 file is gone, so the next start takes the Else
					' branch again and reinstalls the _64 build.
					IO.File.Delete(Application.StartupPath & "\PrincipalH_32.exe")
				End If

			Else
				' First swap: the current main executable is kept as PrincipalH_32.exe before it
				' is replaced.
				IO.File.Copy(Application.StartupPath & "\PrincipalH.exe", Application.StartupPath & "\PrincipalH_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalH.exe")

				' Example: a folder holding PrincipalH.exe and PrincipalH_64.exe ends up with
				' PrincipalH_32.exe (the old main), PrincipalH.exe (a copy of _64) and
				' PrincipalH_64.exe, which stays for later swaps.
				IO.File.Copy(Application.StartupPath & "\PrincipalH_64.exe", Application.StartupPath & "\PrincipalH.exe")
			End If
			' The doubled quotes wrap the path in quotes so a startup folder containing spaces
			' still launches; Shell returns without waiting for the program to exit.
			Call Shell("""" & Application.StartupPath & "\PrincipalH.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\PellarixFastFood.accdb") Then
			' Same restore-or-install logic as the first branch, for the PrincipalH_F files.
			If IO.File.Exists(Application.StartupPath & "\PrincipalH_F32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalH_F.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalH_F32.exe", Application.StartupPath & "\PrincipalH_F.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalH_F32.exe")
				End If

			Else
				' The old PrincipalH_F.exe is kept as PrincipalH_F32.exe, with no underscore
				' before 32, unlike the first branch.
				IO.File.Copy(Application.StartupPath & "\PrincipalH_F.exe", Application.StartupPath & "\PrincipalH_F32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalH_F.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalH_F64.exe", Application.StartupPath & "\PrincipalH_F.exe")
			End If
			' Launched whichever build the steps above left in place.
			Call Shell("""" & Application.StartupPath & "\PrincipalH_F.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\PellarixCopas.accdb") Then
			' Same logic for the PrincipalH_C files, again using C32 and C64 without an
			' underscore.
			If IO.File.Exists(Application.StartupPath & "\PrincipalH_C32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalH_C.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalH_C32.exe", Application.StartupPath & "\PrincipalH_C.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalH_C32.exe")
				End If

			Else
				' Delete follows Copy because the copy target PrincipalH_C.exe must not exist when
				' the _C64 build is copied in.
				IO.File.Copy(Application.StartupPath & "\PrincipalH_C.exe", Application.StartupPath & "\PrincipalH_C32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalH_C.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalH_C64.exe", Application.StartupPath & "\PrincipalH_C.exe")
			End If
			Call Shell("""" & Application.StartupPath & "\PrincipalH_C.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\SHosteleria.accdb") Then
			' From here the names change pattern: PrincipalHS_32 and PrincipalHS_64 take an
			' underscore again.
			If IO.File.Exists(Application.StartupPath & "\PrincipalHS_32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalHS.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalHS_32.exe", Application.StartupPath & "\PrincipalHS.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalHS_32.exe")
				End If

			Else
				' Backup of the current PrincipalHS.exe, taken only when no _32 copy exists yet.
				IO.File.Copy(Application.StartupPath & "\PrincipalHS.exe", Application.StartupPath & "\PrincipalHS_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalHS.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalHS_64.exe", Application.StartupPath & "\PrincipalHS.exe")
			End If
			Call Shell("""" & Application.StartupPath & "\PrincipalHS.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\SFastFood.accdb") Then
			' SFastFood setups use the PrincipalFS executable family.
			If IO.File.Exists(Application.StartupPath & "\PrincipalFS_32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalFS.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalFS_32.exe", Application.StartupPath & "\PrincipalFS.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalFS_32.exe")
				End If

			Else
				' Same first-swap sequence: back up, delete, then copy in the _64 build.
				IO.File.Copy(Application.StartupPath & "\PrincipalFS.exe", Application.StartupPath & "\PrincipalFS_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalFS.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalFS_64.exe", Application.StartupPath & "\PrincipalFS.exe")
			End If
			Call Shell("""" & Application.StartupPath & "\PrincipalFS.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\SCopas.accdb") Then
			' SCopas setups use the PrincipalCS executable family.
			If IO.File.Exists(Application.StartupPath & "\PrincipalCS_32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalCS.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalCS_32.exe", Application.StartupPath & "\PrincipalCS.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalCS_32.exe")
				End If

			Else
				IO.File.Copy(Application.StartupPath & "\PrincipalCS.exe", Application.StartupPath & "\PrincipalCS_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalCS.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalCS_64.exe", Application.StartupPath & "\PrincipalCS.exe")
			End If
			' Only reached when SCopas.accdb is the first database found in the chain.
			Call Shell("""" & Application.StartupPath & "\PrincipalCS.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\tpvHosteleria.accdb") Then
			' tpvHosteleria setups use the PrincipalH123 family; File.Exists on Windows ignores
			' case, so the lowercase tpv in this name still matches.
			If IO.File.Exists(Application.StartupPath & "\PrincipalH123_32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalH123.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalH123_32.exe", Application.StartupPath & "\PrincipalH123.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalH123_32.exe")
				End If

			Else
				' Same first-swap sequence for PrincipalH123.
				IO.File.Copy(Application.StartupPath & "\PrincipalH123.exe", Application.StartupPath & "\PrincipalH123_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalH123.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalH123_64.exe", Application.StartupPath & "\PrincipalH123.exe")
			End If
			Call Shell("""" & Application.StartupPath & "\PrincipalH123.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\TPVFastFood.accdb") Then
			' TPVFastFood setups use the PrincipalF123 family.
			If IO.File.Exists(Application.StartupPath & "\PrincipalF123_32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalF123.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalF123_32.exe", Application.StartupPath & "\PrincipalF123.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalF123_32.exe")
				End If

			Else
				' Same first-swap sequence for PrincipalF123.
				IO.File.Copy(Application.StartupPath & "\PrincipalF123.exe", Application.StartupPath & "\PrincipalF123_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalF123.exe")

				IO.File.Copy(Application.StartupPath & "\PrincipalF123_64.exe", Application.StartupPath & "\PrincipalF123.exe")
			End If
			Call Shell("""" & Application.StartupPath & "\PrincipalF123.exe""", AppWinStyle.MinimizedFocus)

		ElseIf IO.File.Exists(Application.StartupPath & "\TPVCopas.accdb") Then
			' TPVCopas, the last database checked; when none of the nine is present, nothing is
			' swapped or launched before the process ends.
			If IO.File.Exists(Application.StartupPath & "\PrincipalC123_32.exe") Then
				If IO.File.Exists(Application.StartupPath & "\Inicio.txt") Then
					IO.File.Delete(Application.StartupPath & "\Inicio.txt")
					IO.File.Delete(Application.StartupPath & "\PrincipalC123.exe")
					IO.File.Copy(Application.StartupPath & "\PrincipalC123_32.exe", Application.StartupPath & "\PrincipalC123.exe")
					IO.File.Delete(Application.StartupPath & "\PrincipalC123_32.exe")
				End If

			Else
				IO.File.Copy(Application.StartupPath & "\PrincipalC123.exe", Application.StartupPath & "\PrincipalC123_32.exe")
				IO.File.Delete(Application.StartupPath & "\PrincipalC123.exe")

				' The _64 file is copied rather than moved, so it remains available for the next
				' install cycle.
				IO.File.Copy(Application.StartupPath & "\PrincipalC123_64.exe", Application.StartupPath & "\PrincipalC123.exe")
			End If
			' Last launch point; the End statement that follows closes this program right after
			' starting the executable.
			Call Shell("""" & Application.StartupPath & "\PrincipalC123.exe""", AppWinStyle.MinimizedFocus)
		End If

		End


	End Sub
End Class
