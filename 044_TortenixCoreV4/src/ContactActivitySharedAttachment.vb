''' <summary>
''' Holds an attachment that carries a shared ID with its bytes, name and type, filled in by one of
''' three constructors. The path constructor stores raw file bytes, and the byte-array constructor
''' stores the bytes as given. The stream constructor stores Deflate output from CompressStream
''' together with the shared ID. There is no compression flag here, so whether Attachment needs
''' CompressStream.Decompress depends only on which constructor built the object.
''' </summary>
Public Class ContactActivitySharedAttachment

#Region "Public Properties"

    Private m_AttachmentType As ContactActivityAttachmentTypeEnum

    Public Property AttachmentType() As ContactActivityAttachmentTypeEnum
        Get
            Return m_AttachmentType
        End Get
        Set(ByVal Value As ContactActivityAttachmentTypeEnum)
            m_AttachmentType = Value
        End Set
    End Property

    Private m_Attachment As Byte()

    Public Property Attachment() As Byte()
        Get
            Return m_Attachment
        End Get
        Set(ByVal Value As Byte())
            m_Attachment = Value
        End Set
    End Property

    Private m_AttachmentName As String

    Public Property AttachmentName() As String
        Get
            Return m_AttachmentName
        End Get
        Set(ByVal Value As String)
            m_AttachmentName = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the stream constructor sets this; the other two constructors leave it as Guid.Empty.
    ''' </summary>
    Private m_SharedAttachmentID As Guid

    Public Property SharedAttachmentID() As Guid
        Get
            Return m_SharedAttachmentID
        End Get
        Set(ByVal Value As Guid)
            m_SharedAttachmentID = Value
        End Set
    End Property

#End Region

#Region "Constructors"

    Sub New(ByVal FileName As String)
        Try
            Using impFile As IO.FileStream = IO.File.Open(FileName, System.IO.FileMode.Open, IO.FileAccess.Read)
                Dim fileLength As Long
                fileLength = impFile.Length
                ' The upper bound fileLength - 1 gives exactly fileLength elements, and an empty
                ' file gives an empty array.
                Dim fileBytes(fileLength - 1) As Byte
                impFile.Read(fileBytes, 0, fileLength)
                impFile.Close()
                AttachmentName = System.IO.Path.GetFileName(FileName)
                AttachmentType = ContactActivityAttachmentTypeEnum.File
                Attachment = fileBytes
            End Using

        Catch ex As Exception

            Throw
        End Try
    End Sub

    Sub New(ByVal DataStream As IO.Stream, ByVal AttachmentName As String, ByVal SharedAttachmentID As Guid)
        Try
            Dim cs As New CompressStream
            Me.AttachmentName = AttachmentName
            AttachmentType = ContactActivityAttachmentTypeEnum.File
            Me.SharedAttachmentID = SharedAttachmentID
            ' The bytes stored here are compressed, but nothing on the object records that fact.
            Me.Attachment = cs.Compress(DataStream)
            ' The position is reset so the caller can read the stream again, which requires a
            ' seekable stream.
            DataStream.Position = 0

        Catch ex As Exception

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Neither the type nor the shared ID is set, so they keep their defaults.
    ''' </summary>
    Sub New(ByVal ByteArray As Byte(), ByVal AttachmentName As String)
        Try
            Attachment = ByteArray
            Me.AttachmentName = AttachmentName
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
