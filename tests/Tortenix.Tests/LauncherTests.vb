Imports Xunit
Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' V4 launcher (025 mdlTortenix, Tortenix.exe): before it loads Tortenix.Manager.dll from its own
''' folder it takes the copy waiting in its Updates folder, then calls
''' Tortenix.Manager.Manager.TortenixManagerStart with the command line split on spaces. The test
''' runs Tortenix.exe in a folder of its own with a small Tortenix.Manager.dll in Updates that writes
''' down the parameters it is given.
''' </summary>
Public Class LauncherTests

    <Fact>
    Public Sub Launcher_TakesTheManagerFromUpdatesAndPassesTheCommandLine()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-launcher-" & Guid.NewGuid.ToString("N"))
        Dim Updates As String = Path.Combine(Folder, "Updates")
        Directory.CreateDirectory(Updates)
        Try
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tortenix.exe"), Path.Combine(Folder, "Tortenix.exe"))
            Dim ParamsFile As String = Path.Combine(Folder, "params.txt")
            WriteManager(Updates, ParamsFile)

            Dim IsMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
            Dim Info As New ProcessStartInfo
            If IsMono Then
                Info.FileName = "mono"
                Info.Arguments = """" & Path.Combine(Folder, "Tortenix.exe") & """ test local"
                ' The launcher joins its paths with "\"; Mono maps them to "/" with this setting.
                Info.EnvironmentVariables("MONO_IOMAP") = "all"
            Else
                Info.FileName = Path.Combine(Folder, "Tortenix.exe")
                Info.Arguments = "test local"
            End If
            Info.UseShellExecute = False
            Info.WorkingDirectory = Folder
            Using Launcher As Process = Process.Start(Info)
                If Not Launcher.WaitForExit(60000) Then
                    Launcher.Kill()
                    Assert.True(False, "Tortenix.exe did not finish")
                End If
            End Using

            Assert.True(File.Exists(Path.Combine(Folder, "Tortenix.Manager.dll")))
            Assert.Equal("test|local", File.ReadAllText(ParamsFile))
        Finally
            Try
                Directory.Delete(Folder, True)
            Catch ex As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Saves Tortenix.Manager.dll in Folder: class Tortenix.Manager.Manager whose
    ''' TortenixManagerStart writes its parameters, joined with "|", to ParamsFile.
    ''' </summary>
    Private Sub WriteManager(Folder As String, ParamsFile As String)
        Dim Asm As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("Tortenix.Manager"), AssemblyBuilderAccess.Save, Folder)
        Dim Modl As ModuleBuilder = Asm.DefineDynamicModule("Tortenix.Manager", "Tortenix.Manager.dll")
        Dim Cls As TypeBuilder = Modl.DefineType("Tortenix.Manager.Manager", TypeAttributes.Public Or TypeAttributes.Class)
        Cls.DefineDefaultConstructor(MethodAttributes.Public)
        Dim Start As MethodBuilder = Cls.DefineMethod("TortenixManagerStart", MethodAttributes.Public, GetType(Void), {GetType(String())})
        Dim IL As ILGenerator = Start.GetILGenerator
        IL.Emit(OpCodes.Ldstr, ParamsFile)
        IL.Emit(OpCodes.Ldstr, "|")
        IL.Emit(OpCodes.Ldarg_1)
        IL.Emit(OpCodes.Call, GetType(String).GetMethod("Join", {GetType(String), GetType(String())}))
        IL.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        IL.Emit(OpCodes.Ret)
        Cls.CreateType()
        Asm.Save("Tortenix.Manager.dll")
    End Sub

End Class
