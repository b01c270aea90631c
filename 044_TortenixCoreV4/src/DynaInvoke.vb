' Loads an assembly file on first request and creates instances of a class found in it by the end
' of its full name. Both the loaded assembly and the matched type are cached in shared tables.
' InvokeClass is the public entry point. It asks GetClassReference for the cached type and returns
' a new instance, and any exception ends the process with exit code 1. GetClassReference first
' looks beside the executing assembly, then in fallback folders searched by FindDLL. Concurrent
' callers asking for the same class wait while the first caller fills in the entry.
Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Class DynaInvoke
    ''' <summary>
    ''' Maps an assembly file name to its loaded Assembly so each file is loaded at most once per
    ''' key.
    ''' </summary>
    Private Shared AssemblyReferences As New Hashtable()
    ''' <summary>
    ''' Keys are "AssemblyName/ClassName". A key that holds Nothing marks a lookup still in
    ''' progress, and other callers poll that key until it holds a DynaClassInfo.
    ''' </summary>
    Private Shared ClassReferences As New Hashtable()

    Public Shared Function InvokeClass(AssemblyName As String, ClassName As String) As Object
        Try
            Dim classInfo As DynaClassInfo = GetClassReference(AssemblyName, ClassName)
            ' The type comes from the cache, but every call creates a fresh instance. The instance
            ' kept in ClassObject is never the one returned.
            Return Activator.CreateInstance(classInfo.type)
        Catch ex As ReflectionTypeLoadException
            Dim message As String = "Error in Method : Tortenix.Zendevio.DataProxyBase DynaInvoke -> InvokeMethod" & vbCrLf & "Error           : " & ex.Message & vbCrLf & "ClassName       : " & ClassName & vbCrLf & vbCrLf
            For Each loaderException As Exception In ex.LoaderExceptions
                message = message & "Loader Exception -> " & loaderException.Message
                If loaderException.Message.IndexOf("does not match the assembly reference") > 0 Then message &= vbCrLf & "Nuget Packages may need updating"
            Next
            message &= vbCrLf & vbCrLf & "Program will terminate"
            Console.WriteLine(message)
            ' Any failure ends the whole process with exit code 1, so the Return below is
            ' reached only if Exit returns.
            Environment.Exit(1)
            Return Nothing
        Catch ex As Exception
            Console.WriteLine("Error in Method : Tortenix.Zendevio.DataProxyBase DynaInvoke -> InvokeMethod" & vbCrLf & "Error           : " & ex.Message & vbCrLf & "ClassName       : " & ClassName & vbCrLf & vbCrLf & "Program will terminate")
            Environment.Exit(1)
            Return Nothing
        End Try
    End Function

    Private Shared Function GetClassReference(AssemblyName As String, ClassName As String) As DynaClassInfo
        Dim isNew As Boolean = False
        ' The check and the reservation happen under one lock, so only one thread loads a given
        ' key. Threads that find the key already present skip to the wait loop below.
        SyncLock ClassReferences
            isNew = Not ClassReferences.ContainsKey(AssemblyName & "/" & ClassName)
            If isNew Then ClassReferences.Add(AssemblyName & "/" & ClassName, Nothing)
        End SyncLock
        If isNew Then
            Dim loadedAssembly As Assembly = Nothing
            ' Here AssemblyName is used as a file name exactly as given, whereas the .Winforms
            ' branch below appends ".dll" to it.
            If Not AssemblyReferences.ContainsKey(AssemblyName) Then
                Dim folder As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
                Dim dllPath As String = Path.Combine(folder, AssemblyName)
                Dim dllFile As New FileInfo(dllPath)
                If Not dllFile.Exists Then
                    If folder.IndexOf("Temporary ASP.NET Files") > 0 Then
                        Dim position As Integer = Assembly.GetExecutingAssembly().CodeBase.LastIndexOf("/bin/")
                        dllPath = Assembly.GetExecutingAssembly().CodeBase.Substring(9, position - 7)
                        position = dllPath.LastIndexOf("/Tortenix.")
                        dllPath = FindDLL(AssemblyName, New DirectoryInfo(dllPath.Substring(1, position + 1) & AssemblyName.Substring(1, AssemblyName.Length - 4)))
                        dllFile = New FileInfo(dllPath)
                        If Not dllFile.Exists Then
                            position = folder.IndexOf("\assembly")
                            dllPath = FindDLL(AssemblyName, New DirectoryInfo(folder.Substring(0, position + 13)))
                        End If
                    Else
                        ' A folder path containing ".Winforms" leads to the sibling project's bin
                        ' folder. For example, folder C:\src\App.Winforms\Main\bin with
                        ' AssemblyName Data gives C:\src\App.Winforms\Data\bin, which is searched
                        ' for Data.dll.
                        Dim winformsPosition As Integer = folder.LastIndexOf(".Winforms")
                        If winformsPosition >= 0 Then dllPath = FindDLL(AssemblyName & ".dll", New DirectoryInfo(folder.Substring(0, winformsPosition) & ".Winforms\" & AssemblyName & "\bin"))
                    End If
                    dllFile = New FileInfo(dllPath)
                    ' When every search fails, this returns Nothing, and InvokeClass then ends the
                    ' process when it reads the type.
                    If Not dllFile.Exists Then
                        Console.WriteLine("Set to Local Redirect but cannot find the assembly - " & AssemblyName & ", this maybe because you have not built this project or are not running either a Tortenix.Framework or Tortenix.Zendevio project")
                        Return Nothing
                    End If
                End If
                loadedAssembly = Assembly.LoadFrom(dllPath)
                AssemblyReferences.Add(AssemblyName, loadedAssembly)
            Else
                loadedAssembly = CType(AssemblyReferences(AssemblyName), Assembly)
            End If
            ' The first class whose full name ends with "." plus ClassName wins. "Orders" matches
            ' "A.Orders" but not "A.PendingOrders". An instance is created here as well, so the
            ' class needs a parameterless constructor.
            For Each classType As Type In loadedAssembly.GetTypes()
                If classType.IsClass AndAlso classType.FullName.EndsWith(Convert.ToString(".") & ClassName) Then
                    Dim info As New DynaClassInfo(classType, Activator.CreateInstance(classType))
                    SyncLock ClassReferences
                        ClassReferences(AssemblyName & "/" & ClassName) = info
                    End SyncLock
                    Return info
                End If
            Next
            ' InvokeClass catches this and terminates the process.
            Throw New Exception("could not instantiate class")
        End If
        ' Only callers that found the key already reserved reach this point. They poll every 100
        ' ms until the loading thread stores the info.
        Dim result As DynaClassInfo = CType(ClassReferences(AssemblyName & "/" & ClassName), DynaClassInfo)
        Do While result Is Nothing
            Thread.Sleep(100)
            result = CType(ClassReferences(AssemblyName & "/" & ClassName), DynaClassInfo)
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Matches file names case-insensitively in DirInfo first, then goes depth-first into
    ''' subdirectories whose full path contains "\bin". Returns "" when nothing matches.
    ''' </summary>
    Private Shared Function FindDLL(AssemblyName As String, DirInfo As DirectoryInfo) As String
        For Each dllFile As FileInfo In DirInfo.GetFiles()
            If AssemblyName.ToLower() = dllFile.Name.ToLower() Then Return dllFile.FullName
        Next
        For Each subDirectory As DirectoryInfo In DirInfo.GetDirectories()
            If subDirectory.FullName.Contains("\bin") Then
                Dim found As String = FindDLL(AssemblyName, subDirectory)
                If found <> "" Then Return found
            End If
        Next
        Return ""
    End Function

    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, value As T) As T
        target = value
        Return value
    End Function

    Public Class DynaClassInfo
        Public type As System.Type
        Public ClassObject As Object

        Public Sub New()
        End Sub

        Public Sub New(classType As System.Type, instance As Object)
            type = classType
            ClassObject = instance
        End Sub
    End Class
End Class
