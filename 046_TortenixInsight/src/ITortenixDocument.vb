''' <summary>
''' Interface used for all the document in an frmReportDesigner.  This lets you save multiple types of documents with the same function.  Currently labels and reports supported.
''' </summary>
Public Interface ITortenixDocument
    ''' <summary>
    ''' Used to identify what the document is.  Usually needed when reloading a report.
    ''' </summary>
    ''' <remarks>This is a read only constant, this is how you identify the type of a document item, make sure that each Document has a UNIQUE TortenixDocumentType, not used by any other documents in this project.</remarks>
    ReadOnly Property TortenixDocumentType() As TortenixDocumentTypeEnum

    ''' <summary>
    ''' The name of the document, displayed in the TabHeader (Excluding * if unsaved, tool tip currently contains the file name)
    ''' </summary>
    Property DocumentName() As String

    ''' <summary>
    ''' The type of document, must be unique for each TortenixDocument type.  Labels and Reports supported now.  
    ''' </summary>
    ''' <remarks>Label, Report are the first enumerated numbers so if they are used in existing documents, they should keep the same value.</remarks>
    Enum TortenixDocumentTypeEnum
        ''' <summary>
        ''' Values are explicit so adding or reordering members never renumbers kinds already
        ''' written to saved files; a new kind takes the next unused number.
        ''' </summary>
        Label = 0
        ''' <summary>
        ''' Changing this number would make documents saved as reports reload as another kind, or
        ''' fail to reload.
        ''' </summary>
        Report = 1
    End Enum
End Interface
