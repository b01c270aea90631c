' Adds the remission view model's hand-written behaviour. It covers school-year lookup bindings,
' visibility rules, value formatting, reactions to property changes, service-type lookup filtering
' and loading from the server. Setting ServiceTypeCategoryGroup rechecks ServiceType against
' AvailableServiceTypeLK, and setting ServiceType in turn can clear Funding and refresh
' visibility. GetItemAsync loads lookups, fetches the model through RemissionProxy, then runs the
' linked-table and after-load hooks, and ends by clearing Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class RemissionViewModel

#Region "Fields"


#End Region

#Region "LK Collections"

    ''' <summary>
    ''' Binds the ToSchoolYear byte field to a lookup pair. A zero year reads as the default pair,
    ''' and any year missing from AvailableSchoolYearsLK also yields the default pair through
    ''' FirstOrDefault.
    ''' </summary>
    Public Property ToSchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
        Get
            If ToSchoolYear = 0 Then
                Return Nothing
            Else
                Return AvailableSchoolYearsLK.Where(Function(x) x.Key = ToSchoolYear).FirstOrDefault
            End If
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            ' Key 32767 clears the year to 0, and any other key is narrowed with CByte. For
            ' example, key 7 stores 7, while a key above 255 or below 0 raises an
            ' OverflowException. Every set marks the record modified, even when the value is
            ' unchanged.
            If value.Key = 32767 Then
                ToSchoolYear = 0
            Else
                ToSchoolYear = CByte(value.Key)
            End If
            Modified = True
        End Set
    End Property

    ''' <summary>
    ''' Mirrors ToSchoolYear_SchoolYearLK for FromSchoolYear, with the same zero, missing-key, 32767
    ''' and CByte rules.
    ''' </summary>
    Public Property FromSchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
        Get
            If FromSchoolYear = 0 Then
                Return Nothing
            Else
                Return AvailableSchoolYearsLK.Where(Function(x) x.Key = FromSchoolYear).FirstOrDefault
            End If
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            If value.Key = 32767 Then
                FromSchoolYear = 0
            Else
                FromSchoolYear = CByte(value.Key)
            End If
            Modified = True
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the dictionary on every read from the current configuration's education system.
    ''' Both getters above therefore look up against a fresh list each time.
    ''' </summary>
    Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
        Get
            Return PupilModel.GetSchoolYears(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum), False, False)
        End Get
    End Property

#End Region

#Region "Linked Data"


#End Region

#Region "Links"

#End Region

#Region "SubReports"

#End Region

#Region "Input By Code"

    ''' <summary>
    ''' Returns Hide or Notspecified for three properties, and passes every other property name to
    ''' the base rules.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case NameOf(RemissionViewModel.Funding)
                If Not XperiosViewModel.CurrentConfiguration.UseFunding Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
            Case NameOf(RemissionViewModel.RequestEvidence)
                If Not AvailableOnline Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
            Case NameOf(RemissionViewModel.AvailableForSchoolsPortal)
                ' Hides the schools-portal flag only when a service type is chosen and its
                ' category is not a school direct tuition one. With no service type, the flag
                ' stays unhidden.
                If ServiceType.HasValue AndAlso Not ServiceTypeModel.IsSchoolDirectTuitionServiceType(ServiceType_ServiceTypeCategory) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

#End Region

#Region "Joins By Code"

    ''' <summary>
    ''' Returning True tells the caller that FormattedValue was filled in, while False leaves
    ''' formatting to other code.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case NameOf(RemissionValue)
                ' Type "V" formats as currency. Any other type formats as a percent with "##.00",
                ' so 12.5 becomes "12.50%" and 0.5 becomes ".50%" because the integer part is
                ' optional.
                If RemissionType = "V" Then
                    FormattedValue = $"{RemissionValue:c}"
                Else
                    FormattedValue = $"{RemissionValue:##.00}%"
                End If
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

#Region "Calculations"


#End Region

#Region "On Modified Code"

    ''' <summary>
    ''' Runs its cases before the base call, so the base runs for every property after any cascade
    ''' here.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case NameOf(AvailableOnline)
                RaisePropertyChanged(NameOf(RequestEvidence_Visible))
            Case NameOf(ServiceTypeCategoryGroup)
                ' Clears ServiceType when the new category group leaves it out of
                ' AvailableServiceTypeLK, so a stale selection is not kept.
                If ServiceType.HasValue Then
                    If Not AvailableServiceTypeLK.Exists(Function(x) x.ID = ServiceType) Then
                        ServiceType = Nothing
                    End If
                End If
                RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
            Case NameOf(ServiceType)
                ' Leaving the school direct tuition categories clears Funding. The visibility
                ' refresh then lets bound views re-query UserCodeCheckVisibility.
                If ServiceType.HasValue AndAlso Not ServiceTypeModel.IsSchoolDirectTuitionServiceType(ServiceType_ServiceTypeCategory) Then
                    Funding = Nothing
                End If
                RaisePropertyChanged(NameOf(Funding_Visible))
                RaisePropertyChanged(NameOf(AvailableForSchoolsPortal_Visible))
        End Select
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

#End Region

#Region "Action Functions"


#End Region


#Region "Lookup filters"

    ''' <summary>
    ''' For ServiceType, keeps non-archived entries whose category matches a bit set in
    ''' ServiceTypeCategoryGroup. Bit 1 allows categories 1 and 12, bit 2 allows 3 and 13, bit 4
    ''' allows 14, bit 8 allows 4, bit 16 allows 6, bit 32 allows 5, bit 64 allows 2, bit 128 allows
    ''' 7 and bit 256 allows 9. For example, group 3 keeps categories 1, 12, 3 and 13, and group 0
    ''' keeps nothing.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case NameOf(ServiceType)
                Return (From a In LKList Where Not DirectCast(a, ILKServiceTypeViewModel).Archive AndAlso
                        (((Me.ServiceTypeCategoryGroup And 1) <> 0 AndAlso (DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 1 Or DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 12)) OrElse
                        ((Me.ServiceTypeCategoryGroup And 2) <> 0 AndAlso (DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 3 Or DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 13)) OrElse
                        ((Me.ServiceTypeCategoryGroup And 4) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 14) OrElse
                        ((Me.ServiceTypeCategoryGroup And 8) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 4) OrElse
                        ((Me.ServiceTypeCategoryGroup And 16) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 6) OrElse
                        ((Me.ServiceTypeCategoryGroup And 32) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 5) OrElse
                        ((Me.ServiceTypeCategoryGroup And 64) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 2) OrElse
                        ((Me.ServiceTypeCategoryGroup And 128) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 7) OrElse
                        ((Me.ServiceTypeCategoryGroup And 256) <> 0 AndAlso DirectCast(a, ILKServiceTypeViewModel).ServiceTypeCategory = 9))).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Stores the ID on the instance first, because the overload without an ID reads Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, returns an empty reply without touching lookups or the model.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim Reply As ServerModelReplyContext(Of RemissionModel) = Await New RemissionProxy(UseMaster, False).GetRemissionModelAsync(ID)
        If Reply.Success Then
            ' Turns a successful reply that has no model into a failure carrying a not-found
            ' error, so callers never get success without data.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"Remission with ID {ID} not found", "", "")
                Return Reply.ToServerReplyContext
            End If
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last so the freshly loaded item starts unmodified after the linked-table and
            ' after-load hooks have run.
            Modified = False
        End If
        Return Reply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Fetches the lookup item only once per instance. Later calls return an empty reply, and
        ' the Using block disposes the proxy.
        If LKViewModel Is Nothing Then
            Using Proxy As New RemissionProxy(UseMaster, False)
                Dim Reply As ServerLKModelReplyContext(Of LKRemissionModel) = Await Proxy.RemissionLookupItemAsync(ID)
                If Reply.Success Then
                    LKViewModel = New LKRemissionViewModel With {.LKRemissionModel = Reply.Model}
                    Await LoadLookupsAsync()
                End If
                Return Reply
            End Using
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Has no linked tables to load, so it completes at once with an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Enums"

#End Region

End Class
