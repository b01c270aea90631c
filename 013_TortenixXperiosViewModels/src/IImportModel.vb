''' <summary>
''' Imported row with a RowNo and a Validated flag. Its async members validate it, cross-reference
''' it, and commit it and its dependency records; each returns a Boolean and reports errors through
''' a callback.
''' </summary>
Public Interface IImportModel

    Property RowNo As String
    Property Validated As Boolean

    Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
    Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
    Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)
    Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

End Interface
