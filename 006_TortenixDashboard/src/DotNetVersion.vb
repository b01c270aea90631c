' Reads the .NET Framework setup keys from the local machine registry to fill CurrentVersion and
' isCompatable. GetVersion first checks the 32-bit view for a Release value under v4\Full. If it
' is there, CheckFor45DotVersion maps that number to a version name and decides compatibility, and
' only 4.5.2 or later counts as compatible. If it is absent, the older version keys are walked and
' their text is gathered into a local builder, while both properties keep their defaults.
Imports Microsoft.Win32

''' <summary>
''' Verify we have the correct .net version available, and at least 1 variant of a specific branch of .net
''' </summary>
''' <remarks>Reads directly from the registry</remarks>
Public Class DotNetVersion
    ''' <summary>
    ''' Empty until a Release value is found and mapped by CheckFor45DotVersion.
    ''' </summary>
    Property CurrentVersion As String = ""
    ''' <summary>
    ''' Stays False unless the Release number is at least 379893.
    ''' </summary>
    Property isCompatable As Boolean = False

    Public Sub GetVersion()
        Dim result As New System.Text.StringBuilder
        Dim Full As Boolean = False

        ' Full ends up True when the key or its Release value is missing, which selects the walk
        ' of older version keys below; it does not mark a full install.
        Using ndpKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\")
            If ndpKey IsNot Nothing AndAlso ndpKey.GetValue("Release") IsNot Nothing Then
                Full = False
            Else
                Full = True
            End If
        End Using

        If Full = True Then
            Using ndpKey As RegistryKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, "").OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")

                ' Only subkeys whose names start with "v" are read as version entries; other names
                ' are skipped.
                For Each versionKeyName As String In ndpKey.GetSubKeyNames()
                    If (versionKeyName.StartsWith("v")) Then

                        Using versionKey As RegistryKey = ndpKey.OpenSubKey(versionKeyName)
                        Dim name As String = DirectCast(versionKey.GetValue("Version", ""), String)
                        Dim sp As String = versionKey.GetValue("SP", "").ToString()
                        Dim install As String = versionKey.GetValue("Install", "").ToString()
                        ' With no Install value the name is added as is; otherwise a line is added
                        ' only when Install is "1" and an SP value exists.
                        If install = "" Then
                            result.AppendLine(System.Convert.ToString(versionKeyName + System.Convert.ToString(" ")) + name)
                        Else
                            If (sp <> "" AndAlso install = "1") Then
                                result.AppendLine(System.Convert.ToString(System.Convert.ToString(versionKeyName + System.Convert.ToString(" ")) + name + " SP") + sp)
                            End If
                        End If
                        ' A Version value at this level ends the work for this key; if it is
                        ' empty, the child keys are read instead.
                        If name <> "" Then
                            Continue For
                        End If
                        For Each subKeyName As String In versionKey.GetSubKeyNames()
                            Using subKey As RegistryKey = versionKey.OpenSubKey(subKeyName)
                            ' The name is replaced by the child's Version, but sp only changes
                            ' when that Version is non-empty, so an earlier SP value can carry
                            ' over.
                            name = DirectCast(subKey.GetValue("Version", ""), String)
                            If name <> "" Then
                                sp = subKey.GetValue("SP", "").ToString()
                            End If
                            install = subKey.GetValue("Install", "").ToString()
                            If install = "" Then 'No install info; it must be in a child subkey 
                                result.AppendLine(System.Convert.ToString(versionKeyName + System.Convert.ToString(" ")) + name)
                            Else
                                If (sp <> "" AndAlso install = "1") Then
                                    result.AppendLine(System.Convert.ToString(System.Convert.ToString(System.Convert.ToString("  ") + subKeyName + " ") + name + " SP") + sp)
                                ElseIf (install = "1") Then
                                    result.AppendLine(System.Convert.ToString(System.Convert.ToString("  ") + subKeyName + " ") + name)
                                End If
                            End If
                            End Using
                        Next subKeyName
                        End Using
                    End If
                Next versionKeyName
            End Using
        Else
            ' Opens the same key as the first check again; the Release value, read as Object, is
            ' converted to Integer on the call.
            Using ndpKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\")
                If ndpKey IsNot Nothing AndAlso ndpKey.GetValue("Release") IsNot Nothing Then
                    isCompatable = CheckFor45DotVersion(ndpKey.GetValue("Release"))
                Else
                    Exit Sub
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Tests thresholds from the highest down, and the first match wins. For example, 379893 gives
    ''' "4.5.2" and True, 378758 gives "4.5.1" and False, and anything below 378389 gives the "no
    ''' 4.5" text and False.
    ''' </summary>
    Private Function CheckFor45DotVersion(releaseKey As Integer) As Boolean
        If (releaseKey >= 394271) Then
            CurrentVersion = ".NET Framework 4.6.1"
            Return True
        End If
        If (releaseKey >= 394254) Then
            CurrentVersion = ".NET Framework 4.6.1"
            Return True
        End If
        If (releaseKey >= 393297) Then
            CurrentVersion = ".NET Framework 4.6"
            ' "4.6"
            Return True
        End If
        If (releaseKey >= 393295) Then
            CurrentVersion = ".NET Framework 4.6"
            '  "4.6"
            Return True
        End If
        If (releaseKey >= 379893) Then
            CurrentVersion = ".NET Framework 4.5.2"
            ' "4.5.2 or later"
            Return True
        End If
        If (releaseKey >= 378758) Then
            CurrentVersion = ".NET Framework 4.5.1"
            ' "4.5.1 installed with Windows 8.1 or Windows Server 2012 R2 (Server Core installation)"
            Return False
        End If
        If (releaseKey >= 378675) Then
            CurrentVersion = ".NET Framework 4.5.1"
            '  "4.5.1 installed on Windows 8.1 or Windows Server 2012 R2"
            Return False
        End If
        If (releaseKey >= 378389) Then
            CurrentVersion = ".NET Framework 4.5"
            Return False  '"4.5"
        End If
        CurrentVersion = "No 4.5 or later version detected"
        Return False
    End Function
End Class
