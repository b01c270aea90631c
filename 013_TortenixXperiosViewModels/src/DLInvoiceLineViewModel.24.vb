' Manages one invoice line's commands, lookups, sibling discount and reloading from the server.
' Commands go to the base class first, and this class handles only what the base leaves
' unprocessed. The charge lookup list for an activity rate is fetched once and then kept. The
' sibling discount flag is worked out from configuration, the service type category and a sibling
' query. Reloading replaces ItemModel, then loads linked tables and runs the after-load hook, in
' that order.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel


#Region "Actions"

    Public Overrides Async Function ExecuteCommandAsync(pCommand As Object) As Task(Of CommandReplyContext)
        ' Base commands take priority, so a name the base already handles never reaches the cases
        ' below.
        Dim vReply As CommandReplyContext = Await MyBase.ExecuteCommandAsync(pCommand)
        If vReply.CommandProcessed Then Return vReply

        Select Case CStr(pCommand)
            Case "Post"
                ' Posting runs only after save validation succeeds; a failed check is returned as
                ' the reply and PostAction is skipped.
                Dim vResult As ServerReplyContext = Await Me.OKToSaveAsync
                If Not vResult.Success Then Return vResult.ToCommandReplyContext(True)
                Call PostAction(Me)
                vReply = New CommandReplyContext(True)
            Case "RemoveDiscountCodeID"
                DiscountCodeID = New Guid?
                DiscountCodeAmt = 0
                ' The visibility property is derived from DiscountCodeID, so bound views are told
                ' to re-read it after the code is cleared.
                RaisePropertyChanged("DiscountCodeID_Visible")
                vReply = New CommandReplyContext(True)
            Case Else
                ' An unknown command returns a reply with False, so the caller can tell it was not
                ' handled here.
                vReply = New CommandReplyContext(False)
        End Select
        Return vReply
    End Function
#End Region


    Public Async Function LoadActivityRateChargeLKListAsync(pActivityRateID As Object) As Task
        ' Any existing list, even an empty one, stops a reload.
        If LKActivityRateChargeModelList IsNot Nothing Then Return

        ' The list exists before the server call, so after a failed call later calls return early
        ' and show an empty list.
        LKActivityRateChargeModelList = New List(Of LKActivityRateChargeModel)

        Using vProxy As New ActivityRateChargeProxy
            Dim vServerListReply As ServerLKModelListReplyContext(Of LKActivityRateChargeModel) = Await vProxy.ActivityRateChargeLookupByActivityRateAsync(CType(pActivityRateID, Guid))
            If Not vServerListReply.Success Then DisplayErrorMessage("Get Charges", vServerListReply.ErrorContext, Nothing) : Return

            For Each vModel In vServerListReply.ModelList
                LKActivityRateChargeModelList.Add(vModel)
            Next
        End Using

    End Function

    Public Async Function PrepareForPostAsync(pPostTitle As String) As Task
        PostTitle = pPostTitle

        ' The item must be loaded before the view switches to Add mode.
        Call Await EnsureItemLoadedAsync()

        ViewMode = ViewModeEnum.Add
    End Function

    Private Async Sub On_SiblingDiscountItemModelChanged(pDueDate As Date, pContactID As Integer, pDLSourceModelID As Guid?)
        ' Reset first so every early return leaves the discount off.
        ApplySiblingDiscount = False
        Dim vSearchOption As PupilModel.SiblingDiscountSearchOptionEnum = PupilModel.SiblingDiscountSearchOptionEnum.None
        ' Precedence: across-all wins, then groups-and-tuition, and only then the per-category
        ' choice, which needs ApplySiblingDiscountAcrossTuition.
        If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossAll Then
            vSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.All
        ElseIf XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossGroupsAndTuition Then
            vSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.GroupsAndTuition

        Else
            Select Case ServiceType_ServiceTypeCategory
                Case ServiceTypeCategoryEnum.Activity, ServiceTypeCategoryEnum.ScienceClub
                    If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossTuition Then vSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.Tuition
                Case ServiceTypeCategoryEnum.LabInduction
                    ' Example: a LabInduction line with the tuition flag set searches Groups, not
                    ' Tuition.
                    If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossTuition Then vSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.Groups
                Case ServiceTypeCategoryEnum.Tuition
                    If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossTuition Then vSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.TuitionOnly
            End Select
        End If
        ' With no search option there is no sibling query.
        If vSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.None Then Return

        Using vProxy As New PupilProxy
            Dim vSiblingsQuery As ServerModelListReplyContext(Of ContactModel) = Await vProxy.LoadSiblingsLocalAsync(pDueDate, pContactID, pDLSourceModelID, vSearchOption)
            ' A sibling with a lower ContactID is required; for contact 50 with siblings 42 and
            ' 50, the 42 qualifies.
            If vSiblingsQuery.Success AndAlso vSiblingsQuery.ModelList.Where(Function(s) s.ContactID < pContactID).Count > 0 Then
                ' When the first returned contact is this one and the first-sibling option is off,
                ' the flag stays False.
                If vSiblingsQuery.ModelList(0).ContactID = pContactID AndAlso Not XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountToFirstSibling Then
                    ApplySiblingDiscount = False
                Else
                    ApplySiblingDiscount = True
                End If
            End If

        End Using

    End Sub



    Public Overrides Async Function GetItemAsync(pItemID As Guid) As Task(Of ServerReplyContext)
        ' The line's TransLineID is passed along with the requested item ID.
        Return Await GetItemAsync(TransLineID, pItemID)
    End Function


#Region "ViewModels"


    Public Overrides Async Function BulkDeleteAsync(pItemIDList As List(Of Guid?)) As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    Public Overrides Async Function UpdateAsync(pItemID As Guid, pIncludeDependantsMask As Byte?) As Task(Of ServerReplyContext)
        IncludeDependantsMask = pIncludeDependantsMask
        ' When no update is needed, an empty reply is returned and nothing is reloaded.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        ' Lookups are loaded here only when there is no ParentCollection.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Call BeforeGetItem()
        Dim vQuery = Await New DLInvoiceLineProxy(UseMaster, False).GetDLInvoiceLineAsync(pItemID)

        Dim vServerModelReply As ServerModelReplyContext(Of DLInvoiceLineModel) = vQuery

        If vServerModelReply.Success Then
            ' A successful reply without a model becomes a not-found failure.
            If vServerModelReply.Model Is Nothing Then
                vServerModelReply.ResultInformation = ""
                vServerModelReply.Success = False
                vServerModelReply.ErrorContext = New ErrorContext(String.Format("DLInvoiceLine with ID {0} not found", pItemID), "", "")
                Return vServerModelReply.ToServerReplyContext()
            End If

            ItemModel = vServerModelReply.Model
            Call Await LoadLinkedTablesAsync()

            Call Await AfterGetItemAsync()

            ' Cleared last, so changes made during linked-table loading and AfterGetItemAsync do
            ' not count as edits.
            Modified = False
        End If
        ' On a server failure the reply passes through and ItemModel keeps its earlier value.
        Return vServerModelReply.ToServerReplyContext()

    End Function

#End Region

End Class
