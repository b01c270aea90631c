''' <summary>
''' Gives a document a read-only kind, either label or report, and a settable name.
''' </summary>
Public Interface ITortenixDocument
    Enum TortenixDocumentTypeEnum
        Label
        Report
    End Enum
    ReadOnly Property TortenixDocumentType As TortenixDocumentTypeEnum
    Property DocumentName As String
End Interface
