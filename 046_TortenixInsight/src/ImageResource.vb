' Reads a whole file into a byte array once, at construction, and pairs it with a name that can be
' changed later; the bytes can only be read afterwards.
Option Explicit On
Option Strict On

Public Class ImageResource

  Private m_ImageBinary() As Byte
  Private m_ImageName As String

  Protected Friend Property ImageName() As String
    Get
      Return m_ImageName
    End Get
    Set(ByVal value As String)
      m_ImageName = value
    End Set
  End Property

  Protected Friend ReadOnly Property ImageBinary() As Byte()
    Get
      Return m_ImageBinary
    End Get
  End Property

  Protected Friend Sub New(ByVal ImageName As String, ByVal ImageFile As String)

    Dim fs As System.IO.FileStream = System.IO.File.Open(ImageFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
    Dim FileLen As Long = fs.Length

    ' The upper bound is the length minus one, so a 0-byte file gives an empty array.
    ReDim m_ImageBinary(CInt(FileLen - 1))
    fs.Read(m_ImageBinary, 0, CInt(FileLen))
    fs.Close()

    m_ImageName = ImageName

  End Sub

End Class
