' Reports which .NET Framework 4.x release is installed. GetDotNetVersion reads the Release value
' under the v4 Full setup key in the 32-bit view of HKLM, and GetVersion maps that number to a
' label through fixed thresholds. A missing key or a zero value yields the "No .NET Framework 4.5
' or later" message instead.
Imports Microsoft.Win32

Public Class DotNetVersion

    Private Const Version45orLess As String = "No .NET Framework 4.5 or later"


    Private Const SubKeyRelease As String = "Release"

    Public Shared Function GetDotNetVersion() As String
#Disable Warning BC42016
        Using key As RegistryKey = RegistryKey _
            .OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32) _
            .OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\")
            ' AndAlso keeps GetValue from running on a missing key.
            If Not key Is Nothing AndAlso key.GetValue(SubKeyRelease) Then
                Return GetVersion(CInt(key.GetValue(SubKeyRelease)))
            Else
                Return Version45orLess
            End If
        End Using
#Enable Warning BC42016
    End Function

    Private Shared Function GetVersion(ByVal releaseKey As Integer) As String
        Dim result As String = String.Empty
        ' Thresholds are tested from highest to lowest, each level narrowing the range. For
        ' example, 394802 is not below 394802, so it gives "4.6.2". A value of 378000 falls below
        ' 378389 and returns the message.
        If releaseKey < 460798 Then
            If releaseKey < 394802 Then
                If releaseKey < 394254 Then
                    If releaseKey < 393295 Then
                        If releaseKey < 379893 Then
                            If releaseKey < 378675 Then
                                If releaseKey < 378389 Then
                                    ' This path returns the message without the format wrapper.
                                    Return Version45orLess
                                Else
                                    result = "4.5"
                                End If
                            Else
                                result = "4.5.1"
                            End If
                        Else
                            result = "4.5.2"
                        End If
                    Else
                        result = "4.6"
                    End If
                Else
                    result = "4.6.1"
                End If
            Else
                result = "4.6.2"
            End If
        Else
            result = "4.7 or later"
        End If
        ' For example, 394254 produces ".NET Framework 4.6.1 installed".
        Return String.Format(".NET Framework {0} installed", result)
    End Function

End Class
