' Adds item-level behaviour to an activity plan view model: passing edits up to its parents,
' deciding which fields are shown, filtering a lookup list, and loading and saving one plan
' through a data proxy. Loading uses the current ID, which the GUID overload sets before
' delegating. Lookups are loaded here only when there is no parent collection, since the
' collection otherwise supplies the common data. Saving runs validation, pre-update code, the
' proxy update, post-update code and a lookup refresh in turn, and stops at the first failed
' reply. Both a successful load and a successful save clear Modified.
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.Models


Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Only a change to Modified = True is passed on; clearing the flag leaves the parent view
    ''' model and record card as they are.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        If Not Modified Then
            Exit Sub
        End If
        ' While the parent collection is in create mode, edits to this item do not mark the
        ' parents as modified.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityPlanMode <> ActivityPlanViewModelCollection.ActivityPlanModeEnum.CreateMode Then
            ParentCollection.ParentViewModel.Modified = True
            ParentCollection.ParentRecordCardViewModel.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Returns a visibility for each known property name; names not matched by any case fall
    ''' through to Hidden at the end.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "VenueID"
                If ParentCollection.ScheduleType = ActivityPlanViewModelCollection.ScheduleTypeEnum.Venue Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            Case "PupilID"
                ' PupilID is hidden only for pupil tuition service types, and GroupID below only
                ' for group membership ones.
                If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.PupilTuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            Case "GroupID"
                If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.GroupMembership Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            ' For plan type "L" these collection fields are enabled only while the form is in
            ' create mode, so an existing plan shows them hidden; every other plan type falls
            ' through to Enabled.
            Case "ServiceType", "ActivityPlanType", "Debtor", "StartDate", "LinkedToTerms"
                'Collection data.
                Select Case ActivityPlanType
                    Case "L"
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.FormCreate Then
                            Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                        Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        End If
                End Select
                Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
            Case "ActivityRate"
                ' ActivityRate, OrderNo and Discount share the same rule: hidden for indirect
                ' tuition, enabled for every other category.
                If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.IndirectTuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            Case "OrderNo"
                If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.IndirectTuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            Case "Discount"
                If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.IndirectTuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
        End Select

        Return TortenixCoreEnums.CheckVisibilityEnum.Hidden

    End Function


    ''' <summary>
    ''' A filtered list is returned only for the service type lookup on a plan of type "L"; every
    ''' other list type or plan type gets Nothing.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) AndAlso ServiceTypeLK IsNot Nothing Then
            Select Case ActivityPlanType
                Case "L"
                    ' The type check above makes ListType the service type view model, so this
                    ' cast holds. Service types with no category (0) are left out.
                    Return CType(ServiceTypeLK.Where(Function(x) x.ServiceTypeCategory <> 0), IEnumerable(Of ListType))
            End Select
        End If
        Return Nothing
    End Function


    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no refresh is needed, a new reply object is returned and the server is not called.
        If Not UpdateRequired Then
            Return New ServerReplyContext()
        End If
        'Get the Dependant loookup data. Teh Parent Collection loads the common data, This must always be the case.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If
        Call BeforeGetItem()

        Dim ProxyObject As New DataProxy.ActivityPlanProxy()

        Dim ServerReply As ServerModelReplyContext(Of Tortenix.Models.ActivityPlanModel) = Await ProxyObject.GetActivityPlanAsync(ID, Me.IncludeDependantsMask, False)

        If ServerReply.Success Then
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found error.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext($"ActivityPlan with ID {ID} not found", "", "")
                Return ServerReply.ToServerReplyContext()
            Else

                ItemModel = ServerReply.Model
                ' Linked tables are loaded and the after-load hook runs before the all-properties
                ' change notice, so bound views read fully prepared data. Modified is reset last
                ' so that the freshly loaded values count as unchanged.
                LoadLinkedTables()
                AfterGetItem()
                RaisePropertyChanged("")
                Modified = False
            End If
        End If
        ' A failed server reply is returned as received, and the current item model is left
        ' untouched.
        Return ServerReply.ToServerReplyContext


    End Function


    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each step runs only if every earlier one succeeded, and the first failed reply is the
        ' one returned.
        Dim ServerReply As ServerReplyContext = OKToSave()
        If ServerReply.Success Then

            ServerReply = Await BeforeUpdateUserCode()
        End If

        If ServerReply.Success Then
            Dim ProxyObject As New DataProxy.ActivityPlanProxy()
            ServerReply = Await ProxyObject.UpdateActivityPlanAsync(ItemModel, False)
            If ServerReply.Success Then
                ServerReply = Await AfterUpdateUserCode()
            End If
            If ServerReply.Success Then
                Modified = False
                ' Lookup data is refreshed with the same proxy instance, and only after Modified
                ' has been cleared.
                Await UpdateLKData(ProxyObject)
            End If
        End If

        Return ServerReply

    End Function

End Class
