''' <summary>
''' Loads a file's whole contents into a byte array once, at construction, and pairs them with a
''' name that can be changed later. The constructor opens the file for reading, sizes the array to
''' the file length, reads up to that many bytes in one Read call and closes the stream; the bytes
''' are then exposed read-only.
''' </summary>
Public Class ImageResource
    Private m_ImageBinary() As Byte
    Private m_ImageName As String
    Protected Friend Property ImageName() As String
        Get
            Return m_ImageName
        End Get
        Set(value As String)
            m_ImageName = value
        End Set
    End Property
    Protected Friend ReadOnly Property ImageBinary() As Byte()
        Get
            Return m_ImageBinary
        End Get
    End Property
    Protected Friend Sub New(ImageName As String, ImageFile As String)
        Dim oBR As IO.FileStream = IO.File.Open(ImageFile, IO.FileMode.Open, IO.FileAccess.Read)
        Dim lngSize As Long = oBR.Length
        ReDim m_ImageBinary(lngSize - 1)
        oBR.Read(m_ImageBinary, 0, lngSize)
        oBR.Close()
        m_ImageName = ImageName
    End Sub
End Class
