' Loads the lookup lists that a resource view model offers for selection. It asks a server proxy
' for each lookup type, built with UseMaster and False, and wraps each returned model in its LK
' view model. LoadLookupsAsync fills five lists in a fixed order once per instance, guarded by
' LookupsLoaded, and then always hands off to LoadLookupsCompletedAsync. LoadListLookupsAsync
' fetches one on-demand list chosen by the enum and skips it if it is already set. Each filled
' list is followed by property-change notifications so bound views refresh.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

#Region "Async LoadLookups Methods"
    ''' <summary>
    ''' Returns True on every path, even when a lookup fails. A failed reply leaves that list empty
    ''' rather than Nothing, so callers cannot tell a failure from a lookup with no rows.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'NOTE: As ResourceItem's always refer directly to BusinessObjectType only use the "LookupAsync" of the Dervied Class "Proxies"

        Dim ActivityRateReply As ServerLKModelListReplyContext(Of LKActivityRateModel)
        Dim ActivityRateList As List(Of LKActivityRateViewModel)
        Dim ResourceGroupReply As ServerLKModelListReplyContext(Of LKResourceGroupModel)
        Dim ResourceGroupList As List(Of LKResourceGroupViewModel)
        Dim ResourceLocationReply As ServerLKModelListReplyContext(Of LKResourceLocationModel)
        Dim ResourceLocationList As List(Of LKResourceLocationViewModel)
        Dim ResourceTypeReply As ServerLKModelListReplyContext(Of LKResourceTypeModel)
        Dim ResourceTypeList As List(Of LKResourceTypeViewModel)
        Dim TeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel)
        Dim TeacherList As List(Of LKTeacherViewModel)

        ' On later calls the server requests are skipped, but LoadLookupsCompletedAsync still
        ' runs, so it runs on every call.
        If Me.LookupsLoaded Then GoTo LoadBlock

        ' The flag is set before the first await. A second call made while this one is still
        ' waiting jumps straight to LoadBlock and may find lists not yet filled. A failed lookup
        ' is never retried on this instance.
        Me.LookupsLoaded = True

        ' An empty string is passed as the lookup argument. ConfigureAwait(False) lets the rest of
        ' the method, including the RaisePropertyChanged calls, continue away from the calling
        ' context.
        ActivityRateReply = Await New ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
        ActivityRateList = New List(Of LKActivityRateViewModel)
        If ActivityRateReply.Success Then
            For Each ActivityRateItem As LKActivityRateModel In ActivityRateReply.ModelList
                ActivityRateList.Add(New LKActivityRateViewModel With {.LKActivityRateModel = ActivityRateItem})
            Next
            Me.ActivityRateLK = ActivityRateList
        Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        ' Notifications go out for the Available list and the matching display-name property, not
        ' for ActivityRateLK itself. Each of the five lookups below follows the same pattern.
        Me.RaisePropertyChanged("AvailableActivityRateLK")
        Me.RaisePropertyChanged("ActivityRate_DisplayName")

        ResourceGroupReply = Await New ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)
        ResourceGroupList = New List(Of LKResourceGroupViewModel)
        If ResourceGroupReply.Success Then
            For Each ResourceGroupItem As LKResourceGroupModel In ResourceGroupReply.ModelList
                ResourceGroupList.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = ResourceGroupItem})
            Next
            Me.ResourceGroupLK = ResourceGroupList
        Else
            Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
        End If
        Me.RaisePropertyChanged("AvailableResourceGroupLK")
        Me.RaisePropertyChanged("ResourceGroup_DisplayName")

        ResourceLocationReply = Await New ResourceLocationProxy(Me.UseMaster, False).ResourceLocationLookupAsync("").ConfigureAwait(False)
        ResourceLocationList = New List(Of LKResourceLocationViewModel)
        If ResourceLocationReply.Success Then
            For Each ResourceLocationItem As LKResourceLocationModel In ResourceLocationReply.ModelList
                ResourceLocationList.Add(New LKResourceLocationViewModel With {.LKResourceLocationModel = ResourceLocationItem})
            Next
            Me.ResourceLocationLK = ResourceLocationList
        Else
            Me.ResourceLocationLK = New List(Of LKResourceLocationViewModel)
        End If
        Me.RaisePropertyChanged("AvailableResourceLocationLK")
        Me.RaisePropertyChanged("ResourceLocation_DisplayName")

        ResourceTypeReply = Await New ResourceTypeProxy(Me.UseMaster, False).ResourceTypeLookupAsync("").ConfigureAwait(False)
        ResourceTypeList = New List(Of LKResourceTypeViewModel)
        If ResourceTypeReply.Success Then
            For Each ResourceTypeItem As LKResourceTypeModel In ResourceTypeReply.ModelList
                ResourceTypeList.Add(New LKResourceTypeViewModel With {.LKResourceTypeModel = ResourceTypeItem})
            Next
            Me.ResourceTypeLK = ResourceTypeList
        Else
            Me.ResourceTypeLK = New List(Of LKResourceTypeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableResourceTypeLK")
        Me.RaisePropertyChanged("ResourceType_DisplayName")

        TeacherReply = Await New TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)
        TeacherList = New List(Of LKTeacherViewModel)
        If TeacherReply.Success Then
            For Each TeacherItem As LKTeacherModel In TeacherReply.ModelList
                TeacherList.Add(New LKTeacherViewModel With {.LKTeacherModel = TeacherItem})
            Next
            Me.TeacherLK = TeacherList
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
        End If
        Me.RaisePropertyChanged("AvailableTeacherLK")
        Me.RaisePropertyChanged("TeacherID_DisplayName")

LoadBlock:
        Await Me.LoadLookupsCompletedAsync()

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Loads at most one list per call, chosen by ListLookup, and any other enum value does
    ''' nothing. Unlike LoadLookupsAsync, a failed reply is reported through DisplayErrorMessage
    ''' rather than silently replaced by an empty list.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ByVal ListLookup As VMResourceListLookupEnum) As Task

        Dim ServerReply As ServerLKModelListReplyContext(Of LKResourceCategoryModel)
        Dim ServerReplyItem As LKResourceCategoryModel

        Dim ServerReplyRepairer As ServerLKModelListReplyContext(Of LKRepairerModel)
        Dim ServerReplyItemRepairer As LKRepairerModel

        Select Case ListLookup
            Case VMResourceListLookupEnum.ResourceCategory
                ' Nothing means "not loaded yet". Any existing list, even an empty one, prevents a
                ' reload. A failed load leaves the property Nothing, so the next call tries again.
                If Me.ResourceCategoryLK IsNot Nothing Then Exit Function
                ' There is no ConfigureAwait here, so the code after the await resumes on the
                ' captured context. That is the context where the error message is shown and the
                ' change is raised.
                ServerReply = Await New ResourceCategoryProxy(Me.UseMaster, False).ResourceCategoryLookupAsync("")

                If Not ServerReply.Success Then
                    DisplayErrorMessage("Error Loading ResourceCategory Lookup", ServerReply.ErrorContext.ToString, True)
                Else
                    ' The list is assigned before it is filled, but the change notification is
                    ' raised only after every item has been added.
                    Me.ResourceCategoryLK = New List(Of LKResourceCategoryViewModel)
                    For Each ServerReplyItem In ServerReply.ModelList
                        Me.ResourceCategoryLK.Add(New LKResourceCategoryViewModel With {.LKResourceCategoryModel = ServerReplyItem})
                    Next
                    Me.RaisePropertyChanged("ResourceCategoryLK")
                End If
            Case VMResourceListLookupEnum.Repairer
                ' The Repairer list follows the same rule as the category list: it loads only
                ' while RepairerLK is Nothing, and a failure leaves it Nothing so a later call can
                ' retry.
                If Me.RepairerLK IsNot Nothing Then Exit Function
                ServerReplyRepairer = Await New RepairerProxy(Me.UseMaster, False).RepairerLookupAsync("")
                If Not ServerReplyRepairer.Success Then
                    DisplayErrorMessage("Error Loading Repairer Lookup", ServerReplyRepairer.ErrorContext.ToString, True)
                Else
                    Me.RepairerLK = New List(Of LKRepairerViewModel)
                    For Each ServerReplyItemRepairer In ServerReplyRepairer.ModelList
                        Me.RepairerLK.Add(New LKRepairerViewModel With {.LKRepairerModel = ServerReplyItemRepairer})
                    Next
                    Me.RaisePropertyChanged("RepairerLK")
                End If

        End Select

    End Function


#Region "LoadedState Not Yet Set"
    Public Async Function EnsureSchoolID_SchoolLKLoadedAsync() As Task
        Dim ServerReply As ServerLKModelReplyContext(Of LKSchoolModel)
    End Function

#End Region
End Class
