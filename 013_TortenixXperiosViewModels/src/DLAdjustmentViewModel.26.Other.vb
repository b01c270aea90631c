Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLAdjustmentViewModel
    Public Overloads Async Function GetItemAsync(id As Integer, includeDependantsMask As Integer) As Task(Of ServerReplyContext)
        ' Stored before UpdateRequiredAsync so that the check and the load both use the new
        ' mask.
        Me.IncludeDependantsMask = includeDependantsMask
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        ' Lookups are loaded here only when no parent collection exists.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        Dim reply As ServerModelReplyContext(Of DLAdjustmentModel) = Await New DLAdjustmentProxy(UseMaster, False).GetDLAdjustmentModelAsync(id)
        If reply.Success Then
            ' A successful call with no model is reported as a failure; for id 42 the message
            ' reads "DLAdjustment with ID 42 not found".
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("DLAdjustment with ID {0} not found", id), "", "")
                Return reply.ToServerReplyContext()
            End If

            ' Modified is cleared only after the linked tables and the after-load hook have
            ' run, so values set while loading do not mark the item as edited.
            ItemModel = reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If

        Return reply.ToServerReplyContext()
    End Function


End Class
