''' <summary>
''' Interface for frmReportDesigner used to retrieve the datasource object for encoding relationships between tables.
''' Currently used for Debugging and Testing resources in the DeveloperConsole HtmlTable command.  
''' </summary>
Public Interface IReportDesigner
    ''' <summary>
    ''' Typed as Object, so callers must cast it to the concrete source type before use.
    ''' </summary>
    ReadOnly Property Datasource As Object
End Interface
