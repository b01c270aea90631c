' Stand-in for the NuGet package WindowsShortcutFactory (not served here), which writes Windows
' shortcut (.lnk) files through the shell's COM IShellLink. Only the members this updater calls
' (Path, Description, WorkingDirectory, Save) are given; Save writes the Shell Link binary format
' (MS-SHLLINK) itself: a header, a LinkInfo with the local target path, then the description and
' working folder as string data.
Imports System.IO
Imports System.Text

Namespace Global.WindowsShortcutFactory

    Public Class WindowsShortcut

        Private Shared ReadOnly LinkClsid As New Guid("00021401-0000-0000-C000-000000000046")

        Private Const HasLinkInfo As Integer = &H2
        Private Const HasName As Integer = &H4
        Private Const HasWorkingDir As Integer = &H10
        Private Const IsUnicode As Integer = &H80
        Private Const ShowNormal As Integer = 1
        Private Const DriveFixed As Integer = 3

        Public Property Path As String
        Public Property Description As String
        Public Property WorkingDirectory As String

        Public Sub Save(ShortcutPath As String)
            If String.IsNullOrEmpty(Path) Then Throw New InvalidOperationException("The shortcut has no target path.")

            Dim Flags As Integer = HasLinkInfo Or IsUnicode
            If Not String.IsNullOrEmpty(Description) Then Flags = Flags Or HasName
            If Not String.IsNullOrEmpty(WorkingDirectory) Then Flags = Flags Or HasWorkingDir

            Using fs As New FileStream(ShortcutPath, FileMode.Create, FileAccess.Write)
                Using w As New BinaryWriter(fs, Encoding.Unicode)
                    ' ShellLinkHeader (76 bytes)
                    w.Write(&H4C)
                    w.Write(LinkClsid.ToByteArray())
                    w.Write(Flags)
                    w.Write(0)              ' FileAttributes
                    w.Write(0L)             ' CreationTime
                    w.Write(0L)             ' AccessTime
                    w.Write(0L)             ' WriteTime
                    w.Write(0)              ' FileSize
                    w.Write(0)              ' IconIndex
                    w.Write(ShowNormal)
                    w.Write(CShort(0))      ' HotKey
                    w.Write(CShort(0))      ' Reserved1
                    w.Write(0)              ' Reserved2
                    w.Write(0)              ' Reserved3

                    ' LinkInfo: a VolumeID with an empty label, the local base path and an empty suffix
                    Dim BasePath As Byte() = Encoding.Default.GetBytes(Path & ChrW(0))
                    Const HeaderSize As Integer = &H1C
                    Const VolumeIdSize As Integer = 17
                    Dim LocalBasePathOffset As Integer = HeaderSize + VolumeIdSize
                    Dim SuffixOffset As Integer = LocalBasePathOffset + BasePath.Length
                    w.Write(SuffixOffset + 1) ' LinkInfoSize
                    w.Write(HeaderSize)
                    w.Write(1)              ' VolumeIDAndLocalBasePath
                    w.Write(HeaderSize)     ' VolumeIDOffset
                    w.Write(LocalBasePathOffset)
                    w.Write(0)              ' CommonNetworkRelativeLinkOffset
                    w.Write(SuffixOffset)
                    w.Write(VolumeIdSize)
                    w.Write(DriveFixed)
                    w.Write(0)              ' DriveSerialNumber
                    w.Write(&H10)           ' VolumeLabelOffset
                    w.Write(CByte(0))       ' empty volume label
                    w.Write(BasePath)
                    w.Write(CByte(0))       ' empty CommonPathSuffix

                    ' StringData, in the order the format sets
                    If (Flags And HasName) <> 0 Then WriteString(w, Description)
                    If (Flags And HasWorkingDir) <> 0 Then WriteString(w, WorkingDirectory)

                    w.Write(0)              ' TerminalBlock
                End Using
            End Using
        End Sub

        Private Shared Sub WriteString(w As BinaryWriter, Value As String)
            w.Write(CShort(Value.Length))
            w.Write(Encoding.Unicode.GetBytes(Value))
        End Sub

    End Class

End Namespace
