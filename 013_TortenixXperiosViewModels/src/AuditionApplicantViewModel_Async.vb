' Fetches one audition applicant record through AuditionApplicantProxy and loads it into the view
' model; the base class reaches this code through GetItemAsyncHelper. Loading runs in a fixed
' order: the update check, lookups when standalone, BeforeGetItem, the fetch, linked tables,
' AfterGetItemAsync, then clearing Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModel
    Protected Overrides Async Function GetItemAsyncHelper(auditionApplicantID As Integer, auditionEvidenceID As Integer, dependantsMask As IncludeDependantsMaskEnum) As Task(Of Core.ServerReplyContext)
        ' auditionEvidenceID is not passed on; only the applicant ID and the mask reach the
        ' overload.
        Return Await GetItemAsync(auditionApplicantID, dependantsMask)
    End Function

    Public Overloads Async Function GetItemAsync(auditionApplicantID As Integer,
                                                 dependantsMask As IncludeDependantsMaskEnum) As Task(Of Core.ServerReplyContext)
        ' The mask is stored before UpdateRequiredAsync runs, and the same stored value is what
        ' the proxy call later receives.
        IncludeDependantsMask = dependantsMask
        If Not Await UpdateRequiredAsync() Then Return New Core.ServerReplyContext

        ' Lookups are loaded here only when there is no ParentCollection to supply them.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim itemResult As ServerModelReplyContext(Of AuditionApplicantModel) = Await New AuditionApplicantProxy(UseMaster, False).
                                                                                    GetAuditionApplicantModelAsync(auditionApplicantID,
                                                                                                                   IncludeDependantsMask)

        If itemResult.Success Then
            ' A successful reply with no model becomes a failure; for example, ID 42 gives the
            ' message "AuditionApplicant with ID 42 not found".
            If itemResult.Model Is Nothing Then
                itemResult.ResultInformation = ""
                itemResult.Success = False
                itemResult.ErrorContext = New Core.ErrorContext(String.Format("AuditionApplicant with ID {0} not found", auditionApplicantID), "", "")
                Return itemResult.ToServerReplyContext()
            End If

            ItemModel = itemResult.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last, so the freshly loaded record counts as unchanged after the linked
            ' tables and AfterGetItemAsync have run.
            Modified = False
        End If

        Return itemResult.ToServerReplyContext()
    End Function
End Class
