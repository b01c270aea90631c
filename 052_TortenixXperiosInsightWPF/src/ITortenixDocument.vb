Public Interface ITortenixDocument
    ReadOnly Property TortenixDocumentType As TortenixDocumentTypeEnum
    ''' <summary>
    ''' Nested in the interface, so callers write
    ''' ITortenixDocument.TortenixDocumentTypeEnum.Label.
    ''' </summary>
    Enum TortenixDocumentTypeEnum
        Label
        Report
    End Enum
    Property DocumentName As String
End Interface
