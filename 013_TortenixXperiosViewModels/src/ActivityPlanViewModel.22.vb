' Supplies the activity plan view model's UI metadata: which fields show or hide, tooltips, label
' text and lookup filtering. Most decisions depend on the category of the selected service type
' (ServiceType_ServiceTypeCategory), and some also depend on the parent collection's schedule
' owner type or the kind of root view model. The lookup filter sends service type lists to the
' parent collection and narrows activity, group and event lists to this plan's service type. Two
' helpers load the underlying ActivityPlan item on demand, and one computes a week-of-year number.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Text.RegularExpressions


Partial Public Class ActivityPlanViewModel

#Region "Overrides"

    ''' <summary>
    ''' Each case returns Show, Hide or Notspecified for one property name. Notspecified is kept
    ''' separate from Show, so a case that returns it makes no decision of its own, and any unlisted
    ''' property also gets Notspecified.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName

            Case "ServiceType"
                ' Only an Event owner hides the service type. Debtor, Group and every other owner
                ' type get Notspecified.
                If ParentCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Event Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If

            Case "VenueID"
                ' The owner-type check runs before the category check, so a Debtor or Group owner
                ' hides the venue whatever the service type is. The allowance category hides it
                ' for the remaining owners.
                If ParentCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Debtor OrElse ParentCollection.ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Group Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Allowance Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

            Case "GroupID"
                ' The group picker stays open only for Group-category plans whose root is not a
                ' GroupViewModel. For example, a Group-category plan edited from a GroupViewModel
                ' root gets Hide.
                Return If((ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Group AndAlso Not TypeOf RootViewModel Is GroupViewModel),
                           TortenixCoreEnums.CheckVisibilityEnum.Notspecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "EventID"
                ' This mirrors the GroupID rule. An Event-category plan is hidden when its root is
                ' an EventViewModel and left open under any other root.
                Return If(ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event AndAlso
                          Not TypeOf RootViewModel Is EventViewModel, TortenixCoreEnums.CheckVisibilityEnum.Notspecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "Debtor"
                ' Debtor, ActivityRate, OrderNo and Discount share one rule: they are shown only
                ' for the Tuitionfee and Scheduledpurchase categories and hidden for every other
                ' category.
                Return If(ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuitionfee OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Scheduledpurchase,
                          TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "ActivityRate"
                Return If(ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuitionfee OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Scheduledpurchase,
                          TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "VATCode"
                ' VAT code adds a second condition to the same billing-category rule. The
                ' configuration's UseVAT flag must be on, so a Tuitionfee plan with UseVAT off
                ' gets Hide.
                Return If((ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuitionfee OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Scheduledpurchase) AndAlso XperiosViewModel.CurrentConfiguration.UseVAT,
                          TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "OrderNo"
                Return If(ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuitionfee OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Scheduledpurchase,
                          TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Discount"
                Return If(ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuitionfee OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Scheduledpurchase,
                          TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "LinkedToTerms"
                ' The checks are tried in order. An invoice frequency of "T" hides the field
                ' first. Next, the Event, Assessment and Exam categories hide it. It is shown only
                ' when the parent's term list exists and holds a term with TermNo 1. A null list,
                ' an empty list or a list without term 1 falls through to Hide.
                If ServiceType_InvoiceFrequency = "T" Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Assessment OrElse ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Exam Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf ParentCollection.LKAcademicYearTermViewModelList IsNot Nothing AndAlso ParentCollection.LKAcademicYearTermViewModelList.Any(Function(x) x.TermNo = 1) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide
            Case "Virtual"
                ' Allowance is the only category that hides Virtual. Every other category returns
                ' an explicit Show rather than Notspecified.
                Return If(ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Allowance, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

        End Select
    End Function


    ''' <summary>
    ''' Gives fixed tooltip text for five property names. Any other name gets the base class
    ''' tooltip.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(ByVal PropertyName As String) As String
        Select Case PropertyName
            Case "ActivityPlanDsc"
                Return "Enter a name for this activity"
            Case "Activity"
                Return "Optionally select a pre-defined Activity category. " & _
                       " electing one of these will allow you to group and report on your different types of Activities"
            Case "ProgressActivities"
                Return "Select this tick box if you would like pupils from this year to be automatically progressed to next year"
            Case "LinkedToTerms"
                Return "Select this tick box if you would like the diary entries for this activity to match your defined terms"
            Case "Status"
                Return "Select the current status of this activity"
            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)
        End Select
    End Function


    ' Override this to allow change of Labels
    Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Returning True tells the caller that FormattedValue now holds the replacement label. Any
        ' property other than ActivityPlanDsc leaves both the return value and FormattedValue to
        ' the base implementation.
        Select Case PropertyName
            Case "ActivityPlanDsc"
                FormattedValue = "Activity Name"
                Return True
            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
        End Select
    End Function


    ' Return a filtered version of the LKList
    Public Overrides Function FilterLookup(Of T As {ILKBaseViewModel})(ByVal LKName As String, ByVal LKList As System.Collections.Generic.List(Of T)) As System.Collections.Generic.List(Of T)
        ' Each case returns a new filtered list, or Nothing. Lists for unhandled lookup names are
        ' passed through the base filter.
        Select Case LKName
            Case "ServiceType"
                ' Service type filtering is decided by the parent collection, not by the plan
                ' itself.
                Return ParentCollection.FilterLookup(LKName, LKList)
            Case "Activity"

                ' The category tests run in order and the first match chooses the activity
                ' category. Archived activities are excluded in every branch. Each element is cast
                ' to ILKActivityViewModel, so the list must hold only that type.
                If ServiceTypeModel.IsAllowanceServiceType(ServiceType_ServiceTypeCategory) Then
                    Return LKList.Where(Function(x) Not CType(x, ILKActivityViewModel).Archive AndAlso CType(x, ILKActivityViewModel).TeacherActivityCategory = TeacherActivityTypeModel.TeacherActivityCategoryEnum.AllowanceActivity).ToList
                ElseIf ServiceTypeModel.IsTuitionServiceType(ServiceType_ServiceTypeCategory) Then
                    Return LKList.Where(Function(x) Not CType(x, ILKActivityViewModel).Archive AndAlso CType(x, ILKActivityViewModel).TeacherActivityCategory = TeacherActivityTypeModel.TeacherActivityCategoryEnum.TuitionActivity).ToList
                ElseIf ServiceTypeModel.IsScheduledPurchaseServiceType(ServiceType_ServiceTypeCategory) Then
                    Return LKList.Where(Function(x) Not CType(x, ILKActivityViewModel).Archive AndAlso CType(x, ILKActivityViewModel).TeacherActivityCategory = TeacherActivityTypeModel.TeacherActivityCategoryEnum.PurchasedActivity).ToList
                ElseIf ServiceTypeModel.IsGroupServiceType(ServiceType_ServiceTypeCategory) Then
                    Return LKList.Where(Function(x) Not CType(x, ILKActivityViewModel).Archive AndAlso CType(x, ILKActivityViewModel).TeacherActivityCategory = TeacherActivityTypeModel.TeacherActivityCategoryEnum.GroupActivity).ToList
                ElseIf ServiceTypeModel.IsEventServiceType(ServiceType_ServiceTypeCategory) Then
                    Return LKList.Where(Function(x) Not CType(x, ILKActivityViewModel).Archive AndAlso CType(x, ILKActivityViewModel).TeacherActivityCategory = TeacherActivityTypeModel.TeacherActivityCategoryEnum.EventActivity).ToList
                Else
                    ' A plan whose service type matches none of the five category tests gets
                    ' Nothing, not an empty list, so callers must handle a null result.
                    Return Nothing
                End If
            Case "Group"
                ' Consider the ServiceType Filter in the List
                Return LKList.Where(Function(x) CType(x, ILKGroupViewModel).ServiceType = ServiceType).ToList
            Case "Event"
                ' Events are narrowed the same way as groups, by exact match on this plan's
                ' ServiceType.
                Return LKList.Where(Function(x) CType(x, ILKEventViewModel).ServiceType = ServiceType).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Loads the item through the shared overload, passing this plan's ActivityPlan and the
        ' caller's dependants mask unchanged.
        Return Await GetItemAsync(ActivityPlan, IncludeDependantsMask)
    End Function

#End Region

#Region "Common Functions"
    ' Current period check'
    Function FrequencyPeriod(ByVal StartDateTime As Date) As Integer
        ' The week number comes from the current culture's calendar, with weeks starting on Sunday
        ' and week 1 starting on 1 January. For example, if 1 January is a Wednesday, the next
        ' Sunday (5 January) begins week 2.
        Return System.Globalization.DateTimeFormatInfo.CurrentInfo.Calendar.GetWeekOfYear(StartDateTime, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The server is called only when no item model is loaded yet, using a dependants mask of
        ' 0.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            ' When the item is already loaded, a new empty ServerReplyContext is returned without
            ' any server call. Callers therefore get a reply object on both paths.
            Return New ServerReplyContext
        End If
    End Function

#End Region

End Class
