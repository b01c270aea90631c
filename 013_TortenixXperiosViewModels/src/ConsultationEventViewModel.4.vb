' Supplies the display and editing logic for a consultation event record. It decides which filter
' categories to offer by checking the licensed modules and the active entries in ServiceTypeLK. It
' also gives the academic-year bounds and interface labels, and filters the ServiceType lookup by
' FilterType. It controls the visibility and tooltips of individual fields, and adds toolbar
' buttons for the child service-type rows. BeforeGetItem sets the dependants mask so those child
' rows load with the item, and the toolbar buttons depend on ViewMode and the child collection's
' current row.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports VelneNor.SDK
Imports VelneNor.SDKCore
Imports System.Text.Json

Partial Public Class ConsultationEventViewModel

#Region "Model Properties"

#End Region

#Region "Child ViewModels and Children from the owning model"

#End Region


#Region "Parent List LookupLists for this model"

#End Region

#Region "Parent ReferenceViewModel Data for this model"

#End Region

#Region "Using statements"

#End Region

#Region "Calculated / Lookup properties"

    ''' <summary>
    ''' Unlike the other filter flags, this one depends on no module or lookup data.
    ''' </summary>
    Public ReadOnly Property PupilFilterVisible As Boolean 'only a boolean
        Get
            Return True

        End Get
    End Property


    Public ReadOnly Property TuitionFilterVisible As Boolean 'only a boolean
        Get 'If Tuition module is licensed and a Tuition based Service Type is present
            ' The module flags are combined bitwise, so a nonzero result converts to True, meaning
            ' the Tuition bit is set in the configured modules.
            Dim ModuleLicensed As Boolean = (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.SystemModules.Tuition)

            If ModuleLicensed AndAlso ServiceTypeLK IsNot Nothing Then
                ' These five categories must stay in step with the FilterType 3 branch of
                ' FilterLookup, or the filter could show while offering no service types.
                Dim AnyAvailable As Boolean = ServiceTypeLK.Any(Function(x) x.Archive = False AndAlso (x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Activity OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.PrivateLesson OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.RoomSlot OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ClassPeriod OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenuePeriod))
                Return AnyAvailable
            End If

            ' Returns False when the module is not licensed or when ServiceTypeLK has not been
            ' loaded yet.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Uses the same licensing-plus-lookup test as TuitionFilterVisible, but only for active
    ''' GroupPeriod service types.
    ''' </summary>
    Public ReadOnly Property GroupFilterVisible As Boolean 'Tutor groups
        Get 'If Groups Modules is licensed and a Group Service Type is present
            Dim ModuleLicensed As Boolean = (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.SystemModules.Group)

            If ModuleLicensed AndAlso ServiceTypeLK IsNot Nothing Then
                Dim AnyAvailable As Boolean = ServiceTypeLK.Any(Function(x) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupPeriod)
                Return AnyAvailable
            End If

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each of the following flags pairs one module bit with one service-type category, matching
    ''' one FilterType branch in FilterLookup.
    ''' </summary>
    Public ReadOnly Property AuditionFilterVisible As Boolean
        Get 'If Audition module is licensed and a Audition based Service Type is present
            Dim ModuleLicensed As Boolean = (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.SystemModules.Audition)

            If ModuleLicensed AndAlso ServiceTypeLK IsNot Nothing Then
                Dim AnyAvailable As Boolean = ServiceTypeLK.Any(Function(x) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.AuditionPeriod)
                Return AnyAvailable
            End If

            Return False
        End Get
    End Property


    Public ReadOnly Property ExamFilterVisible As Boolean
        Get 'If Assessment module is licensed and a Assessment based Service Type is present
            Dim ModuleLicensed As Boolean = (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.SystemModules.Assessment)

            If ModuleLicensed AndAlso ServiceTypeLK IsNot Nothing Then
                Dim AnyAvailable As Boolean = ServiceTypeLK.Any(Function(x) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamPeriod)
                Return AnyAvailable
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property EventFilterVisible As Boolean
        Get 'If Event Management module is licensed and an Event based Service Type is present
            Dim ModuleLicensed As Boolean = (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.SystemModules.EventManagement)

            If ModuleLicensed AndAlso ServiceTypeLK IsNot Nothing Then
                Dim AnyAvailable As Boolean = ServiceTypeLK.Any(Function(x) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event)
                Return AnyAvailable
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property StudyFilterVisible As Boolean
        Get 'If StudyCheck module is licensed and a Study based Service Type is present
            Dim ModuleLicensed As Boolean = (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.SystemModules.StudyCheck)

            If ModuleLicensed AndAlso ServiceTypeLK IsNot Nothing Then
                Dim AnyAvailable As Boolean = ServiceTypeLK.Any(Function(x) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StudyPeriod)
                Return AnyAvailable
            End If

            Return False
        End Get
    End Property


    Public ReadOnly Property YearStart As Date 'Remoted loading of AcademicYear Start
        Get
            ' Reads through to the selected academic year, so the value is only as current as that
            ' lookup.
            If AcademicYear_AcademicYearLK IsNot Nothing Then
                Return AcademicYear_AcademicYearLK.YearStart
            End If

            ' With no academic year selected, this returns the default Date value
            ' (DateTime.MinValue) rather than raising an error.
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property YearEnd As Date 'Remoted loading of AcademicYear End
        Get
            If AcademicYear_AcademicYearLK IsNot Nothing Then
                Return AcademicYear_AcademicYearLK.YearEnd
            End If

            Return Nothing
        End Get
    End Property


    Public ReadOnly Property DragServiceType_Label As String
        Get 'Label to identify drag and drop functionality
            ' Passes a language key and English text to XperiosLanguage. Changing the key affects
            ' how the label is looked up.
            Return XperiosLanguage.GetLanguageString("DragServiceType_Label", "Drag a ServiceType to from the Available List to the Participants List")
        End Get
    End Property


    Public ReadOnly Property DragServiceType_ToolTip As String
        Get 'ToolTip for "Drag a ServiceType to from the Available List to the Participants List" label
            Return XperiosLanguage.GetLanguageString("DragServiceType_ToolTip", "Drag Service Type Items off or onto this list")
        End Get
    End Property

    Public ReadOnly Property SelectedServiceType_ColLabel As String
        Get 'ColumnLabel for Selected ServiceTypes
            Return XperiosLanguage.GetLanguageString("SelectedServiceType_ColLabel", "Selected Service Type(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableServiceType_ColLabel As String
        Get 'ColumnLabel for Available ServiceTypes collection
            Return XperiosLanguage.GetLanguageString("AvailableServiceType_ColLabel", "Available Service Type(s)")
        End Get
    End Property

    Public ReadOnly Property Participants_ColLabel As String
        Get 'ColumnLabel for ConsultationEventParticipants
            ' Unlike the neighbouring labels, this text is fixed and does not go through
            ' XperiosLanguage.
            Return "Participants"
        End Get
    End Property

#End Region

#Region "BaseViewModel Overides"    'One for each Event Handler
    Public Overrides Sub BeforeGetItem()
        ' The assignment replaces any earlier mask, so only the ConsultationEventServiceType
        ' dependants are requested when the item is fetched.
        IncludeDependantsMask = ConsultationEventDependantEnum.ConsultationEventServiceTypeModel
    End Sub

    Public Overrides Sub ViewModeChanged()
        ' Drag and drop is allowed only in EditMode. The flag is updated before the base handler
        ' runs, so the base code sees the new value.
        AllowDrag = (ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)
        MyBase.ViewModeChanged()
    End Sub
#End Region

#Region "RecordCardBaseViewModel Overides"      '//UserCodeInitialise, UserCodeCheckVisibility, UserCodedIsReadOnly, UserDefinedTooltip

    ''' <summary>
    ''' Only the "ServiceType" lookup is narrowed, and other lookups go to the base class. For
    ''' example, with FilterType 4 and a list holding an archived and an active GroupPeriod entry,
    ''' only the active one is returned. FilterType 1, 2 and any unmatched value return Nothing.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)  'Impose a contextual filter on lookups. Example use ResultType as a parent for ResultSet
        Select Case LKName
            Case "ServiceType"
                Select Case FilterType
                    Case 1 'Pupil
                        Return Nothing
                    Case 2 'Tutor
                        Return Nothing
                    Case 3 'Tuition
                        ' These are the same five categories as in TuitionFilterVisible, so what
                        ' the filter shows and what it lists agree.
                        Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso (x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Activity OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.PrivateLesson OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.RoomSlot OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ClassPeriod OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenuePeriod)).ToList
                    Case 4 'Group
                        Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupPeriod).ToList
                    Case 5 'Audition
                        Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.AuditionPeriod).ToList
                    Case 6 'Assessment
                        Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExamPeriod).ToList
                    Case 7 'Event
                        Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Event).ToList
                    Case 8 'Studycheck
                        Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StudyPeriod).ToList
                    Case Else
                        Return Nothing
                End Select

            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "FilterType"
                ' If ItemModel is Nothing, the null-conditional comparison yields Nothing, which
                ' the If treats as False, so the field falls through to Hide.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.AddMode OrElse ItemModel?.IsAdded = True Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                End If

                ' Outside add mode, and when the item is not newly added, FilterType is not shown
                ' at all.
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "AutomaticTermination"
                ' When Virtual is True the field is displayed but locked; otherwise it is hidden.
                Return If(Virtual, TortenixCoreEnums.CheckVisibilityEnum.ReadOnly, TortenixCoreEnums.CheckVisibilityEnum.Hide)

            ' These three fields apply only to the Group and Tuition filter types. Returning
            ' NotSpecified, rather than a fixed visibility, leaves the decision to the default
            ' handling.
            Case "AcademicYear", "ContactFrom", "ContactTo"
                '//UserDefinedProgramCode
                If FilterType = TortenixCoreEnums.ConsultationFilterTypeEnum.Group OrElse FilterType = TortenixCoreEnums.ConsultationFilterTypeEnum.Tuition Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            Case "ContactFrom"
                ' These tooltips are plain literals and are not passed through XperiosLanguage,
                ' unlike the toolbar tooltips.
                Return "Select the start of the period the consultation covers e.g. Term Start. The system will use this date to select the pupils within the Period Date Range to will be selected for the consultation"
            Case "ContactTo"
                Return "Select the end of the period the consultation covers e.g. Term End. The system will use this date to select the pupils within the Period Date Range to will be selected for the consultation"
            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)
        End Select
    End Function

#End Region

#Region "Bespoke Code"

    ''' <summary>
    ''' Creates a child row through AddConsultationEventServiceType and stamps it with the service
    ''' type and its category. The list is then refreshed with the new row as current, and the
    ''' toolbar is refreshed so the Add and Remove buttons pick up the change.
    ''' </summary>
    Private Function AddServiceType(ServiceType As Guid, ServiceTypeCategory As Byte) As ConsultationEventServiceTypeViewModel
        Dim NewCEST As ConsultationEventServiceTypeViewModel = AddConsultationEventServiceType()
        NewCEST.ServiceType = ServiceType
        NewCEST.ServiceTypeCategory = ServiceTypeCategory

        ' Making the last record current selects the new row. This gives CurrentListViewModel a
        ' value, which ShowToolBarTool requires before the Add and Remove buttons show.
        ConsultationEventServiceTypeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        ToolbarCoordinator.RefreshToolbarOnce()
        Return NewCEST
    End Function

#End Region


#Region "SubViewModel Maintenance Options"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call runs first, so the separator and the two buttons added here come after the
        ' base items in ToolBarItems.
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' The visibility lambda is stored rather than run now, so ShowToolBarTool is evaluated
        ' each time the toolbar refreshes.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddItem", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddParticipantSelection", "Add another Participant Selection for the current Service Type"), .ButtonPath = "ItemAdd", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddItem")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveItem", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveParticipantSelection", "Remove Participant Selection"), .ButtonPath = "ItemDelete", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveItem")})
        Return ToolBarItems
    End Function
    ''' <summary>
    ''' Only "AddItem" and "RemoveItem" are handled here; other keys use the base rules.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "AddItem"
                ' Both buttons use the same test: EditMode and a selected service-type row. In
                ' view or add mode they stay hidden even when a row is selected.
                Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ConsultationEventServiceTypeViewModelCollection.CurrentListViewModel IsNot Nothing 'Enabled when a ConsultationEventServiceType has been selected
            Case "RemoveItem"
                Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ConsultationEventServiceTypeViewModelCollection.CurrentListViewModel IsNot Nothing 'Enabled when a ConsultationEventServiceType has been selected
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region



#Region "Async Replacements for Synchronous .NET methods"
    ''' <summary>
    ''' Replacement for GetItem() allows async server operations to take place 
    ''' </summary>
    ''' <returns></returns>

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The parameter IncludeDependantsMask has the same name as the class property, so the
        ' caller's argument is forwarded here, defaulting to 0, and not the property value. ID is
        ' assigned first because the single-argument overload receives no ID.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function


#End Region

End Class
