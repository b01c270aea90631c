' Compresses byte arrays with GZip and back, and can pack a directory tree into one GZip stream
' plus a ZippedObject index. compressDirectory writes each file's bytes one after another and
' records folders and file lengths in that order. Decompress replays the index: it creates
' folders, then reads exactly each file's length from the single stream. Every output path goes
' through resolveEntryPath, which rejects entries that resolve outside the destination.
Imports System.IO
Imports System.IO.Compression

Public Class TortenixZip
    Public Shared Function ZipUpByteArray(SourceData() As Byte) As MemoryStream

        Dim result As New MemoryStream()

        ' leaveOpen is True so closing the GZip stream writes its trailer without closing result.
        Dim zipStream As New GZipStream(result, CompressionMode.Compress, True)

        zipStream.Write(SourceData, 0, SourceData.Length)
        zipStream.Close()

        zipStream.Dispose()
        zipStream = Nothing

        ' Position is at the end after writing, so a reader must seek to 0 first.
        Return result
    End Function


    Public Shared Function UnZipUpByteArray(fsSource As IO.Stream) As Byte()

        Dim zipStream As New System.IO.Compression.GZipStream(fsSource, System.IO.Compression.CompressionMode.Decompress, True)
        Dim szbuff1(4) As Byte
        ' The last four bytes of a GZip stream hold the uncompressed size, which sets the buffer
        ' length; the stream must be seekable.
        fsSource.Position = fsSource.Length - 4
        fsSource.Read(szbuff1, 0, 4)
        fsSource.Position = 0

        Dim msize As Integer = BitConverter.ToInt32(szbuff1, 0)
        ' The buffer has msize + 101 bytes so a 100-byte read always fits. For msize 250: reads
        ' land at offsets 0, 100, 200, then a read at 250 needs 350 of 351 bytes and returns 0.
        Dim szbuff(msize + 100) As Byte
        Dim offset As Integer = 0
        Dim totalbytesread As Integer = 0
        Do
            Dim bytesread As Integer = zipStream.Read(szbuff, offset, 100)
            If bytesread = 0 Then
                Exit Do
            End If
            offset = offset + bytesread
            totalbytesread = totalbytesread + bytesread
        Loop
        ' Trims to the bytes actually read; an empty payload gives a zero-length array.
        ReDim Preserve szbuff(totalbytesread - 1)

        zipStream.Close()
        zipStream.Dispose()
        zipStream = Nothing
        Return szbuff

    End Function


    ''' <summary>
    ''' Adds the folder entry before its files and then recurses, so every folder precedes its
    ''' contents in the index. Paths are made relative: root "C:\data" and file "C:\data\a\b.txt"
    ''' give "a\b.txt"; the root folder itself gives "".
    ''' </summary>
    Private Sub compressDirectory(gzipOut As GZipStream, helpobjects As List(Of ZippedObject), d As IO.DirectoryInfo, ByVal rootDirectory As String)

        helpobjects.Add(New ZippedObject(0, Replace(d.FullName, rootDirectory, "").TrimStart("\"c), ZippedObject.ZippedObjectType.Folder))
        Dim fi As IO.FileInfo
        Dim length As Integer
        For Each fi In d.GetFiles()
            Dim bytevalue As Integer
            length = 0
            Dim fs As System.IO.FileStream = IO.File.OpenRead(fi.FullName)
            bytevalue = fs.ReadByte
            While bytevalue <> -1
                gzipOut.WriteByte(CByte(bytevalue))
                bytevalue = fs.ReadByte
                length = length + 1
            End While
            helpobjects.Add(New ZippedObject(length, Replace(fi.FullName, rootDirectory, "").TrimStart("\"c), ZippedObject.ZippedObjectType.File))
            fs.Close()
        Next
        Dim di As IO.DirectoryInfo
        For Each di In d.GetDirectories()
            compressDirectory(gzipOut, helpobjects, di, rootDirectory)
        Next

    End Sub


    ''' <summary>
    ''' The index must list entries in the order their bytes were written. Folders are created in a
    ''' first pass so that every file's parent exists.
    ''' </summary>
    Public Sub Decompress(sourceStream As IO.Stream, index As List(Of ZippedObject), destPath As String)
        For Each zip As ZippedObject In index
            If zip.ObjectType = ZippedObject.ZippedObjectType.Folder Then
                Dim folderPath As String = resolveEntryPath(destPath, zip.FileName)
                If IO.Directory.Exists(folderPath) = False Then
                    IO.Directory.CreateDirectory(folderPath)
                End If
            End If
        Next
        ' Created without leaveOpen, so closing it also closes sourceStream.
        Dim zipStream As New GZipStream(sourceStream, CompressionMode.Decompress)
        Try
            For Each helpObject As ZippedObject In index
                If helpObject.ObjectType = ZippedObject.ZippedObjectType.File Then
                    Dim fs As System.IO.FileStream = System.IO.File.Create(resolveEntryPath(destPath, helpObject.FileName))
                    Try
                        For iterator As Integer = 0 To helpObject.Length - 1
                            ' If the data ends early, ReadByte returns -1 and CByte throws an
                            ' OverflowException.
                            fs.WriteByte(CByte(zipStream.ReadByte))
                        Next
                    Finally
                        fs.Close()
                    End Try
                End If
            Next
        Finally
            zipStream.Close()
        End Try
    End Sub

    Private Shared Function resolveEntryPath(destPath As String, entryName As String) As String
        ' The trailing separator stops a sibling such as "C:\out2" from matching "C:\out".
        Dim basePath As String = IO.Path.GetFullPath(destPath & "\")
        Dim fullPath As String = IO.Path.GetFullPath(destPath & "\" & entryName)
        ' For destPath "C:\out", entry "..\x" resolves to "C:\x" and throws; an empty entry
        ' resolves to the base itself and passes.
        If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Entry lies outside the destination folder: " & entryName)
        End If
        Return fullPath
    End Function


End Class

<Serializable()>
Public Class ZippedObject
    Public Enum ZippedObjectType
        File = 0
        Folder = 1

    End Enum
    ''' <summary>
    ''' Byte count of a file's data; folders are recorded with 0.
    ''' </summary>
    Public Length As Integer

    Public FileName As String
    Public ObjectType As ZippedObjectType
    Public Sub New(Length As Integer, FileName As String, ObjectType As ZippedObjectType)
        Me.Length = Length
        Me.FileName = FileName
        Me.ObjectType = ObjectType
    End Sub
End Class
