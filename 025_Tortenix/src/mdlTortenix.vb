' Starts a host program that loads Tortenix.Manager.dll at run time and hands it the command line.
' It first counts processes with its own name that belong to the current user and stops if another
' copy is running, unless a debugger is attached. It then refreshes the manager DLL, either from
' the sibling project's build folder or from an Updates subfolder. Finally it loads the DLL by
' reflection and calls its start method.
Imports System.IO
Imports System.Management

Module mdlTortenix
	''' <summary>
	''' Folder of the running executable, set first in Main and used as the base for every manager
	''' DLL path.
	''' </summary>
	Dim AssemblyPath As String
	Dim cancelStartup As Boolean = False

	<STAThread>
	Sub Main()
		Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
		AssemblyPath = Path.GetDirectoryName(asm.Location)


		Try
			' Counts matching processes, including this one, so a count above 1 means another copy
			' is running.
			Dim i As Integer = 0
			For Each xProcess As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)
				' A process whose main module cannot be read is not the hosting process, so the
				' owner check below still applies to it.
				Try
					If xProcess.MainModule.ModuleName = "Tortenix.vshost.exe" Then Continue For
				Catch moduleEx As Exception
				End Try
				' WMI GetOwner writes the owner's user name into methodArgs(0) and the domain into
				' methodArgs(1); only the user name is compared.
				Dim Query As New ObjectQuery("Select * from Win32_Process Where ProcessID = '" & xProcess.Id & "'")
				Dim sOwner As String = ""
				Using Search As New ManagementObjectSearcher(Query)
					Using Results As ManagementObjectCollection = Search.Get()
						Dim MO As ManagementObject
						For Each MO In Results
							Dim methodArgs(1) As String
							MO.InvokeMethod("GetOwner", methodArgs)
							sOwner = methodArgs(0)
						Next MO
					End Using
				End Using
				If sOwner = Environment.UserName Then i += 1
			Next xProcess
			If i > 1 Then
				' With a debugger attached the message is shown but startup continues.
				If Debugger.IsAttached Then
					MsgBox("Another Instance of this process is already running", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Multiple Instances Forbidden (Debug Mode will allow)")
				Else
					MsgBox("Another Instance of this process is already running", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Multiple Instances Forbidden")
					Exit Sub
				End If
			End If
		Catch ex As Exception
		End Try

		' Errors in the instance check are caught and ignored above, so startup goes on after
		' them.
		Try
			If AssemblyPath.IndexOf("\bin") >= 0 Then
				' For "C:\src\Tortenix\bin", this and the next line give "C:\src", the folder
				' holding the Tortenix.Manager project.
				Dim parentDir As String = Mid(AssemblyPath, 1, AssemblyPath.LastIndexOf("\"))
				parentDir = Mid(parentDir, 1, parentDir.LastIndexOf("\"))
				Dim ManagerFileName As String = parentDir & "\Tortenix.Manager\bin\Tortenix.Manager.dll"
				File.Copy(ManagerFileName, AssemblyPath & "\Tortenix.Manager.dll", True)
			Else
				Dim manFI As New FileInfo(AssemblyPath & "\Tortenix.Manager.dll")
				Dim manUpdateFI As New FileInfo(AssemblyPath & "\Updates\Tortenix.Manager.dll")
				Dim upd As Boolean = False
				Dim manFileVI As FileVersionInfo
				Dim updateFileVI As FileVersionInfo
				If manUpdateFI.Exists Then
					If manFI.Exists Then
						manFileVI = FileVersionInfo.GetVersionInfo(manFI.FullName)
						updateFileVI = FileVersionInfo.GetVersionInfo(manUpdateFI.FullName)
						With updateFileVI
							If .FileMajorPart > manFileVI.FileMajorPart Then
								upd = True
							ElseIf .FileMajorPart = manFileVI.FileMajorPart Then
								If .FileMinorPart > manFileVI.FileMinorPart Then
									upd = True
								ElseIf .FileMinorPart = manFileVI.FileMinorPart Then
									If .FileBuildPart > manFileVI.FileBuildPart Then
										upd = True
									ElseIf .FileBuildPart = manFileVI.FileBuildPart Then
										If .FilePrivatePart > manFileVI.FilePrivatePart Then
											upd = True
										Else
											upd = AssemblyPath.IndexOf("\bin") >= 0 AndAlso manUpdateFI.LastWriteTime > manFI.LastWriteTime
										End If
									End If
								End If
							End If
						End With
					Else
						' With no installed copy, any update found is copied.
						upd = True
					End If
					If upd Then
						If File.Exists(manFI.FullName) Then
							' Resets attributes such as read-only so the overwrite can succeed.
							File.SetAttributes(manFI.FullName, FileAttributes.Normal)
						End If
						File.Copy(manUpdateFI.FullName, manFI.FullName, True)
					End If
				End If
			End If
		Catch ex As Exception
			' Copy errors are reported, but loading goes ahead with whatever DLL is already
			' present.
			If ex.InnerException Is Nothing Then
				MsgBox(ex.Message)
			Else
				MsgBox(ex.Message & " : " & ex.InnerException.Message)
			End If
		End Try

		Dim ManagerAssembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(AssemblyPath & "\Tortenix.Manager.dll")
		Dim ManagerInstance As Object = ManagerAssembly.CreateInstance("Tortenix.Manager.Manager")
		' Splits on single spaces, so a quoted argument containing spaces becomes several
		' elements.
		Dim cmdLine() As String = Split(Command, " ")
		' The call is late-bound on Object. Under a debugger no handler is added, so exceptions
		' surface there; otherwise every inner message is joined into one message box.
		If Debugger.IsAttached() Then
			ManagerInstance.TortenixManagerStart(cmdLine)
		Else
			Try
				ManagerInstance.TortenixManagerStart(cmdLine)
			Catch ex As Exception
				Dim errMsg As String = ""
				Do While ex IsNot Nothing
					errMsg += ex.Message & vbCrLf
					ex = ex.InnerException
				Loop
				MsgBox("Problem Running Tortenix Manager - " & errMsg)
			End Try
		End If

	End Sub

End Module
