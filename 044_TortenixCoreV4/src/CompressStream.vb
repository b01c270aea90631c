' Deflate-compresses a stream into a byte array and inflates such an array back, staging the data
' through a temporary file in each direction. Compress reads the input from its current position
' to its end. Decompress writes the bytes to a temporary file and inflates them through
' CopyDeflateStream. The bytes are raw Deflate data with no gzip or zlib header, so only a Deflate
' reader can inflate them.
Imports System.IO
Imports System.IO.Compression

Public Class CompressStream

    Public Function Compress(ByVal inFile As Stream) As Byte()
        Dim result() As Byte

        Dim tempFile As String = System.IO.Path.GetTempFileName
        Using fsCompressed As IO.FileStream = System.IO.File.Create(tempFile)
            ' The DeflateStream is disposed at the end of this inner Using, which writes its final
            ' block, before the file is reopened below to read the complete output.
            Using ds As DeflateStream = New DeflateStream(fsCompressed, CompressionMode.Compress)
                inFile.CopyTo(ds)
                inFile.Flush()
                ds.Flush()
                fsCompressed.Flush()
            End Using
        End Using
        Using fs As IO.FileStream = System.IO.File.OpenRead(tempFile)
            Using ms As New IO.MemoryStream()
                fs.CopyTo(ms)
                fs.Flush()
                result = ms.ToArray
            End Using
        End Using
        ' The file is deleted only after both Using blocks have closed their handles on it.
        System.IO.File.Delete(tempFile)
        Return result

    End Function

    Public Function Decompress(ByVal CompressedByte As Byte()) As Byte()

        ' An empty array gives Nothing rather than an empty array, so callers must check for
        ' Nothing.
        If CompressedByte.Length = 0 Then

            Return Nothing
        End If

        Dim tempFile As String = System.IO.Path.GetTempFileName()
        Using fs As New System.IO.FileStream(tempFile, IO.FileMode.Create)
            fs.Write(CompressedByte, 0, CompressedByte.Length)
            fs.Flush()
        End Using

        Using outFile As New System.IO.MemoryStream()
            ' DeleteOnClose removes the temporary file when this stream is disposed, so this
            ' method needs no explicit Delete.
            Using fsCompressed As New System.IO.FileStream(tempFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None, 4096, System.IO.FileOptions.DeleteOnClose)
                Using ds As New DeflateStream(fsCompressed, CompressionMode.Decompress)
                    Dim result() As Byte
                    Using ms As New IO.MemoryStream()
                        CopyDeflateStream(ds, ms)
                        result = ms.ToArray()
                        ' Returning from inside the nested Using blocks still disposes every
                        ' stream, which also deletes the temporary file.
                        Return result
                    End Using
                End Using
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Copies one byte at a time until ReadByte returns -1 at the end of the stream; outStream is
    ''' never reassigned, so ByRef has no effect here.
    ''' </summary>
    Public Sub CopyDeflateStream(ByVal inStream As Stream, ByRef outStream As Stream)

        Dim readByte As Integer = inStream.ReadByte()
        Do While readByte <> -1
            outStream.WriteByte(CByte(readByte))
            readByte = inStream.ReadByte()
        Loop

        outStream.Flush()

    End Sub

End Class
