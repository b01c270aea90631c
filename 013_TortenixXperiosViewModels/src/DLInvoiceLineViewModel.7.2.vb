' Partial view model for an invoice line that loads the line, decides whether a sibling discount
' applies, and handles posting. GetItemAsync only reloads when UpdateRequiredAsync says so; it
' loads lookups for a stand-alone item, fetches the model through the proxy, then loads linked
' tables and runs the after-get hook. The sibling check sets ApplySiblingDiscount from
' configuration flags, the line's service category and a sibling query. PostItemAsync waits for
' the item to load before entering edit mode, and saving linked tables does nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Data.Common

Public Partial Class DLInvoiceLineViewModel


#Region "Post Invoice Line"

    Public Overrides Async Function PostItemAsync(_PostTitle As String) As Task
        Me.PostTitle = _PostTitle
        ' The item must be loaded before the view switches to edit mode, so this await comes
        ' first.
        Await Me.EnsureItemLoadedAsync()
        Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode


    End Function

#End Region

#Region "Sibiling Discount"
    Private Async Function CBDiscountCheckLoadSiblingsLocalAsync(_PupilID As Integer, _ContactID As Integer, _EndDate As Date) As Task

        Dim pupilSiblingSearchOption As PupilModel.SiblingDiscountSearchOptionEnum

        ' Reset first, so every early return or failed sibling query leaves the discount off.
        Me.ApplySiblingDiscount = False

        pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.None

        ' The configuration flags are checked in order and the first match wins: across-all, then
        ' groups-and-tuition, then a choice by category.
        If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossAll Then
            pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.All
        ElseIf XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossGroupsAndTuition Then
            'NOTE: Duration Limited is only considered on groups & tuition, as Sum invoice v. Sum commitment is not possible here
            pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.GroupAndTuitionOnly
        Else
            ' Each category case also needs ApplySiblingDiscountAcrossTuition, and any category
            ' not listed stays None, so no siblings are queried.
            Select Case Me.ServiceType_ServiceTypeCategory
                Case TortenixCoreEnums.ServiceTypeCategoryEnum.groups, TortenixCoreEnums.ServiceTypeCategoryEnum.groups_EIP
                    If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossTuition Then
                        pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.GroupOnly
                    End If
                Case TortenixCoreEnums.ServiceTypeCategoryEnum.tuition_EIP
                    If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossTuition Then
                        pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.TuitionOnly
                    End If
                Case TortenixCoreEnums.ServiceTypeCategoryEnum.timetable
                    If XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountAcrossTuition Then
                        pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.TimetableOnly
                    End If
            End Select
        End If

        If pupilSiblingSearchOption = PupilModel.SiblingDiscountSearchOptionEnum.None Then
            Return
        End If

        'check for presence of sibling
        Using _PupilProxy As New PupilProxy()

            ' The search option chosen above limits which siblings the proxy returns.
            Dim siblingListReplyContext As ServerModelListReplyContext(Of ContactModel) = Await _PupilProxy.LoadSiblingsLocalAsync(_PupilID, _ContactID, _EndDate, pupilSiblingSearchOption)

            If siblingListReplyContext.Success Then

                'get the number of siblings in the cohort
                'if >1
                '   check if this is the eldest
                '   if yes - noop
                '   if no - override and set applysiblingdiscount = false
                'if <= 1 is noop

                If siblingListReplyContext.ModelList.Where(Function(c As ContactModel) c.RelationshipEnum = ContactModel.RelationshipEnumEnum.Son Or c.RelationshipEnum = ContactModel.RelationshipEnumEnum.Daughter).Count > 1 Then

                    'Ordered by age, pick first

                    If (siblingListReplyContext.ModelList(0).ContactID = _ContactID AndAlso XperiosViewModel.CurrentConfiguration.ApplySiblingDiscountToFirstSibling = False) Then
                        ' Example: three children are returned, the first is this contact and
                        ' ApplySiblingDiscountToFirstSibling is off, so no discount. If another
                        ' child is first, the discount applies.
                        Me.ApplySiblingDiscount = False
                    Else
                        Me.ApplySiblingDiscount = True
                    End If

                End If
            End If
        End Using
    End Function
#End Region

#Region "GetItemAsync"


    Public Overrides Async Function GetItemAsync(_ReferenceID As Integer, _IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        Dim _ServerReplyContext As ServerModelReplyContext(Of DLInvoiceLineModel)


        'Framework provided
        Me.IncludeDependantsMask = _IncludeDependantsMask

        If Await Me.UpdateRequiredAsync() Then


            'Prior Construct
            If Me.ParentCollection Is Nothing Then

                ' Lookups load only when the item has no parent collection.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()

            End If

            'Retrieve data
            Me.BeforeGetItem()
            ' The UseMaster setting of this view model is passed through to the proxy.
            _ServerReplyContext = Await New DLInvoiceLineProxy(Me.UseMaster, False).GetDLInvoiceLineModelAsync(_ReferenceID)


            If _ServerReplyContext.Success Then

                ' A successful reply with no model is turned into a failure carrying a not-found
                ' message.
                If _ServerReplyContext.Model Is Nothing Then
                    _ServerReplyContext.ResultInformation = ""
                    _ServerReplyContext.Success = False
                    _ServerReplyContext.ErrorContext = New Core.ErrorContext($"DLInvoiceLine with ID {_ReferenceID} not found", "", "")
                    Return _ServerReplyContext.ToServerReplyContext()
                Else
                    Me.ItemModel = _ServerReplyContext.Model

                    ' The replies from the linked-table load and from the after-get hook are not
                    ' inspected.
                    Dim LinkedTablesReplyContext As ServerReplyContext = Await Me.LoadLinkedTablesAsync

                    Dim AfterGetItemAsyncReplyContext As ServerReplyContext = Await Me.AfterGetItemAsync

                    ' Cleared last, so anything set while loading linked tables or running the
                    ' hook does not mark the item as changed.
                    Me.Modified = False

                End If
            End If

            ' A failed proxy reply reaches this line unchanged and is returned as it is.
            Return _ServerReplyContext.ToServerReplyContext

        Else
            ' When no update is required, an empty reply is returned and the current item stays as
            ' it is.
            Return New ServerReplyContext
        End If

    End Function



    ''' <summary>
    ''' There are no linked tables to save, so this always returns a new empty reply.
    ''' </summary>
    Public Overrides Async Function SaveLinkedTablesAsync() As Task(Of ServerReplyContext)
        'NOOP
        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext)

    End Function

#End Region
End Class
