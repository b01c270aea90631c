''' <summary>
''' Contract for a document with a settable name and a read-only type, given by the nested enum as
''' Label (0) or Report (1).
''' </summary>
Public Interface ITortenixDocument
    ReadOnly Property TortenixDocumentType As ITortenixDocument.TortenixDocumentTypeEnum
    Property DocumentName As String

    Enum TortenixDocumentTypeEnum As Integer
        Label = 0
        Report = 1
    End Enum
End Interface
