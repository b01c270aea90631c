' Exposes a consultation event as a view model with two child collections, one for service types
' and one for sessions, plus a set of read-only academic-year fields. The overloaded constructor
' stores the root, parent and complex flag before calling InitialiseViewModel, which per its
' summary runs DefineDependantViewModels to create both collections. Every member that touches
' those collections depends on that order. Adding a child follows one path: the item model creates
' it, it is wrapped in a view model owned by the matching collection, the event is marked modified
' and the collection is refreshed. Each lookup list has an Available companion that passes it
' through FilterLookup, and each academic-year value is paired with label, visibility and
' sometimes formatted getters that let user hooks override the defaults.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventViewModel

#Region "Private Properties"

    ''' <summary>
    ''' Set only through SetParentExtractViewModel, which assigns its argument here and does nothing
    ''' else.
    ''' </summary>
    Private Property ParentExtractViewModel As ConsultationEventViewModel

#End Region

    ''' <summary>
    ''' The current session viewmodel of the session collection
    ''' </summary>
    Public Property CurrentConsultationEventSessionViewModel As ConsultationEventSessionViewModel
        Get
            ' There is no backing field: the current session lives on the session collection
            ' itself. Reading this before DefineDependantViewModels has created that collection
            ' throws a null reference.
            Return Me.ConsultationEventSessionViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ConsultationEventSessionViewModel)
            ' The collection's CurrentListViewModel is handed to ChangePropertyValue.
            ' PropertyChanged for this wrapper property is raised only when that call returns
            ' True, so bindings are not refreshed for an unchanged value.
            If ChangePropertyValue(Me.ConsultationEventSessionViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentConsultationEventSessionViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of the base LKViewModel.
    ''' </summary>
    Public ReadOnly Property LKConsultationEventViewModel As LKConsultationEventViewModel
        Get
            ' CType throws InvalidCastException if LKViewModel holds an instance of another type.
            ' It returns Nothing if LKViewModel is Nothing.
            Return CType(LKViewModel, LKConsultationEventViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Default viewmodel constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Overloaded viewmodel constructor
    ''' </summary>
    ''' <param name="RootViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        'pass through root viewmodel
        Me.SetRootViewModel(RootViewModel)

        'set parent viewmodel
        Me.ParentViewModel = ParentViewModel

        'this is a complex viewmodel
        Me.ComplexViewModel = ComplexViewModel

        'call constructor
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Define viewmodels within this viewmodel - called from InitialiseViewModel
    ''' </summary>
    Overrides Sub DefineDependantViewModels()

        ' Both collections get the shared root and this instance as parent. The current-session
        ' property, both Add methods, the clearing overrides and the unallocated service type list
        ' all dereference these collections, so they must exist before any of those run.
        Me.ConsultationEventServiceTypeViewModelCollection = New ConsultationEventServiceTypeViewModelCollection(RootViewModel, Me, True)
        Me.ConsultationEventSessionViewModelCollection = New ConsultationEventSessionViewModelCollection(RootViewModel, Me, True)

    End Sub

    ''' <summary>
    ''' Despite its name, this loads nothing. It empties both child collections, the same work as
    ''' ClearDependencyLists, and reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean

        ' OK is never reassigned, so the function always returns True.
        Dim OK As Boolean = True

        ' ClearCollection receives True for both collections, the same argument used in
        ' ClearDependencyLists.
        ConsultationEventServiceTypeViewModelCollection.ClearCollection(True)
        ConsultationEventSessionViewModelCollection.ClearCollection(True)

        Return OK

    End Function

    ''' <summary>
    '''  set the parent extract viewmodel
    ''' </summary>
    ''' <param name="ParentExtractViewModel"></param>
    Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Only stores the argument. The property's declared type differs from the parameter's
        ' interface type, so the runtime object must be assignable to it.
        Me.ParentExtractViewModel = ParentExtractViewModel

    End Sub

    ''' <summary>
    ''' Override to clear the dependent list values
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

        ' Same two clears as SetLookupValues, in the same order: service types first, then
        ' sessions.
        ConsultationEventServiceTypeViewModelCollection.ClearCollection(True)
        ConsultationEventSessionViewModelCollection.ClearCollection(True)


    End Sub

    ''' <summary>
    ''' Add a new ConsultationEventServiceType
    ''' </summary>
    ''' <returns></returns>
    Function AddConsultationEventServiceType() As ConsultationEventServiceTypeViewModel

        ' The model object is created first by ItemModel, so the underlying record exists before
        ' any view model wraps it.
        Dim NewModel As ConsultationEventServiceTypeModel = Me.ItemModel.AddConsultationEventServiceType

        ' The new view model gets the service-type collection as its owner and the freshly created
        ' model as its data. The remaining arguments are the fixed values True, Nothing and False.
        Dim NewViewModel As New ConsultationEventServiceTypeViewModel(ConsultationEventServiceTypeViewModelCollection, True, NewModel, Nothing, False)
        ' Flags the event as changed, because adding a child alters the record even though no
        ' field of the event itself was edited.
        Me.Modified = True

        ' Refreshes the collection's list with the Last current-record option. The caller receives
        ' the view model constructed above.
        ConsultationEventServiceTypeViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)

        'return the viewmodel
        Return NewViewModel

    End Function

    ''' <summary>
    ''' Add a new ConsultationEventSession
    ''' </summary>
    ''' <returns></returns>
    Function AddConsultationEventSession() As ConsultationEventSessionViewModel

        ' Same sequence as AddConsultationEventServiceType, but for sessions: ItemModel creates
        ' the session model first.
        Dim NewModel As ConsultationEventSessionModel = Me.ItemModel.AddConsultationEventSession

        ' The session collection becomes the owner of the new view model. The other constructor
        ' arguments match those used for service types.
        Dim NewViewModel As New ConsultationEventSessionViewModel(ConsultationEventSessionViewModelCollection, True, NewModel, Nothing, False)
        ' Marks the event modified before the list refresh, as in the service-type path.
        Me.Modified = True

        ' Refreshes the session list with the Last option. Because
        ' CurrentConsultationEventSessionViewModel reads the collection's current item, that
        ' property reflects whatever record this refresh makes current.
        ConsultationEventSessionViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)

        'return the viewmodel
        Return NewViewModel

    End Function

    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)

        ' The Guid becomes this event's key by being stored in the ConsultationEvent property.
        Me.ConsultationEvent = ID

    End Sub

#Region "Lookups"

    ''' <summary>
    ''' Raw academic-year lookup list as assigned by the caller. Bind to AvailableAcademicYearLK for
    ''' the filtered form.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' Recomputed on every read: there is no cache, so each access calls FilterLookup again.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim Result As List(Of LKAcademicYearViewModel)
            ' A Nothing source yields Nothing rather than an empty list, so consumers must handle
            ' Nothing. Otherwise FilterLookup receives the key "AcademicYear" together with the
            ' full list.
            If AcademicYearLK IsNot Nothing Then
                Result = FilterLookup("AcademicYear", AcademicYearLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw audition lookup list. Its filtered form is AvailableAuditionLK.
    ''' </summary>
    Public Property AuditionLK As List(Of LKAuditionViewModel)

    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            Dim Result As List(Of LKAuditionViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "Audition".
            If AuditionLK IsNot Nothing Then
                Result = FilterLookup("Audition", AuditionLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw centre lookup list. Its filtered form is AvailableCentreLK.
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)

    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            Dim Result As List(Of LKCentreViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "Centre".
            If CentreLK IsNot Nothing Then
                Result = FilterLookup("Centre", CentreLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw event lookup list. Its filtered form is AvailableEventLK.
    ''' </summary>
    Public Property EventLK As List(Of LKEventViewModel)

    Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            Dim Result As List(Of LKEventViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "Event".
            If EventLK IsNot Nothing Then
                Result = FilterLookup("Event", EventLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw exam session lookup list. Its filtered form is AvailableExamSessionLK.
    ''' </summary>
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)

    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            Dim Result As List(Of LKExamSessionViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "ExamSession".
            If ExamSessionLK IsNot Nothing Then
                Result = FilterLookup("ExamSession", ExamSessionLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw group lookup list. Its filtered form is AvailableGroupLK.
    ''' </summary>
    Public Property GroupLK As List(Of LKGroupViewModel)

    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            Dim Result As List(Of LKGroupViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "Group".
            If GroupLK IsNot Nothing Then
                Result = FilterLookup("Group", GroupLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw service type lookup list. Its filtered form feeds
    ''' ConsultationEventServiceTypeUnallocatedList and MultiServiceType.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim Result As List(Of LKServiceTypeViewModel)
            ' Nothing stays Nothing, which makes the unallocated list Nothing and MultiServiceType
            ' False.
            If ServiceTypeLK IsNot Nothing Then
                Result = FilterLookup("ServiceType", ServiceTypeLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw study lookup list. Its filtered form is AvailableStudyLK.
    ''' </summary>
    Public Property StudyLK As List(Of LKStudyViewModel)

    Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
        Get
            Dim Result As List(Of LKStudyViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "Study".
            If StudyLK IsNot Nothing Then
                Result = FilterLookup("Study", StudyLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Raw teacher lookup list. Its filtered form is AvailableTeacherLK.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Dim Result As List(Of LKTeacherViewModel)
            ' Nothing stays Nothing. Otherwise the list is filtered under the key "Teacher".
            If TeacherLK IsNot Nothing Then
                Result = FilterLookup("Teacher", TeacherLK)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Academic Year"

    ''' <summary>
    ''' Read-only description of the academic year linked to this event, taken from the record
    ''' returned by AcademicYear_AcademicYearLK. The attribute names the table, the column and a
    ''' maximum length of 50.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            Dim Result As String
            ' In the designer, fixed sample text is returned so layouts show something without
            ' data.
            If Bootstrapper.IsDesignMode Then
                Result = "(AcademicYearDsc Value)"
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    ' A missing academic-year record gives Nothing. The visibility check compares
                    ' with "", and VB string equality treats Nothing as equal to "", so the field
                    ' is hidden in view mode.
                    Result = Nothing
                Else
                    Result = LK.AcademicYearDsc
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim Result As String = ""
            ' The user hook gets first say: if UserGetLabelDsc returns True, its text in Result is
            ' used. Otherwise the language table is asked for "AcademicYearDsc", falling back to
            ' "Academic Year".
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Dim Result As Boolean
            ' The user hook decides first: Hide gives False and Show gives True. Notspecified
            ' shows the field in every mode except View, where it is shown only when the
            ' description is non-empty. Any other enum value hides it. Example: View mode with no
            ' academic year gives Nothing, which equals "", so the field is hidden, while edit
            ' mode shows it.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYear_AcademicYearDsc = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Year number from the same academic-year record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            Dim Result As Integer
            If Bootstrapper.IsDesignMode Then
                ' In the designer, 1 is returned as sample data.
                Result = 1
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    ' Zero stands for "no record". The matching visibility check treats 0 as
                    ' empty.
                    Result = 0
                Else
                    Result = LK.AcademicYearNo
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim Result As String = ""
            ' The hook is tried first. Otherwise the language key "AcademicYearNo" is used, with
            ' fallback "Academic Year No".
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, a value of 0 hides the field. That
                        ' includes the no-record case and any record whose number really is 0.
                        If AcademicYear_AcademicYearNo = 0 Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Default first session date of the linked academic year.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            Dim Result As Date
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample date only.
                Result = CDate("01-Jan-2000")
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    ' Date.MinValue is the "no record" marker for this non-nullable Date. The
                    ' visibility check relies on it.
                    Result = Date.MinValue
                Else
                    Result = LK.DefaultFirstSession
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", Result) Then
                ' The user hook may supply the text. Otherwise the pattern dd-MMM-yy is applied in
                ' the current UI culture, so 5 March 2024 becomes "05-Mar-24" under an English UI
                ' culture. With no record the value is Date.MinValue, which formats as
                ' "01-Jan-01".
                Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", Result) Then
                ' The hook is tried first. Otherwise the language key "DefaultFirstSession" is
                ' used, with fallback "Default First Session".
                Result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Date.MinValue hides the field in View mode, so the "01-Jan-01" text is
                        ' not shown there.
                        If AcademicYear_DefaultFirstSession = Date.MinValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Default session count as a Byte, so the range is 0 to 255.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            Dim Result As Byte
            If Bootstrapper.IsDesignMode Then
                Result = 1
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    ' With no record the count is 0. The visibility rule below never hides on this
                    ' value.
                    Result = 0
                Else
                    Result = LK.DefaultSessions
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim Result As String = ""
            ' The hook is tried first. Otherwise the language key "DefaultSessions" is used, with
            ' fallback "Default Sessions".
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", Result) Then
                Result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Dim Result As Boolean
            ' Unlike the description, number and date fields, Notspecified shows this field in
            ' every view mode, even when the count is 0.
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Open-schedule flag of the linked academic year.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            Dim Result As Boolean
            If Bootstrapper.IsDesignMode Then
                Result = False
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    ' No record and design mode both give False, so a missing year cannot be told
                    ' apart from a closed schedule.
                    Result = False
                Else
                    Result = LK.OpenSchedule
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", Result) Then
                ' The hook is tried first. Otherwise the language key "OpenSchedule" is used, with
                ' fallback "Open Schedule".
                Result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Dim Result As Boolean
            ' There is no emptiness test for a Boolean, so Notspecified always shows the field,
            ' including in View mode.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Open-progression flag of the linked academic year. It is False when there is no record or in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            Dim Result As Boolean
            If Bootstrapper.IsDesignMode Then
                Result = False
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    Result = False
                Else
                    Result = LK.OpenProgression
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", Result) Then
                ' The language key "OpenProgression" falls back to "Open Pupil Progression", which
                ' is worded differently from the property name.
                Result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Dim Result As Boolean
            ' Same rule as OpenSchedule: Notspecified shows the field regardless of view mode.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim Result As String = ""
            ' The hook is tried first. Otherwise the language key "Archive" is used, with fallback
            ' "Archive".
            If Not UserGetLabelDsc("AcademicYear_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Dim Result As Boolean
            ' Unlike the other academic-year fields, Archive has no value getter here to test, so
            ' Notspecified always yields True.
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Nothing means either no academic-year record or no date stored on it.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            Dim Result As Date?
            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    ' With no record the result is Nothing, rather than the Date.MinValue marker
                    ' used by DefaultFirstSession.
                    Result = Nothing
                Else
                    Result = LK.OpenOrganisationInvoicing
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", Result) Then
                ' Text is produced only when a date exists, so a missing date leaves "". A boxed
                ' Date? with a value boxes as its Date, so the dd-MMM-yy pattern applies as it
                ' does for a plain Date.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", Result) Then
                ' The hook is tried first. Otherwise the language key "OpenOrganisationInvoicing"
                ' is used, with the same fallback text spaced out.
                Result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with Notspecified, the field is hidden whenever the
                        ' nullable date is empty. Other modes always show it.
                        If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable open-individual-invoicing date of the linked year. Nothing when there is no record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            Dim Result As Date?
            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    Result = Nothing
                Else
                    Result = LK.OpenIndividualInvoicing
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", Result) Then
                ' Empty date leaves "". Otherwise the date is formatted dd-MMM-yy in the UI
                ' culture, unless the user hook supplied text first.
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", Result) Then
                ' The hook is tried first. Otherwise the language key "OpenIndividualInvoicing" is
                ' used, with fallback "Open Individual Invoicing".
                Result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when no date exists. Shown in other modes.
                        If Not AcademicYear_OpenIndividualInvoicing.HasValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable open-organisation-application-invoicing date. It follows the same Nothing rules as
    ''' the other invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            Dim Result As Date?
            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    Result = Nothing
                Else
                    Result = LK.OpenOrganisationApplicationInvoicing
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", Result) Then
                ' Only a present date is formatted. An absent one leaves the empty string.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", Result) Then
                ' The hook is tried first. Otherwise the matching language key is used, with a
                ' spaced-out fallback.
                Result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the date is absent. Shown in other modes.
                        If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable open-individual-application-invoicing date. Nothing when there is no record or no
    ''' date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            Dim Result As Date?
            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            Else
                Dim LK As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If LK Is Nothing Then
                    Result = Nothing
                Else
                    Result = LK.OpenIndividualApplicationInvoicing
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", Result) Then
                ' Only a present date is formatted dd-MMM-yy. An absent one leaves "".
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", Result) Then
                ' The hook is tried first. Otherwise the matching language key is used, with a
                ' spaced-out fallback.
                Result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the date is absent. Shown in other modes.
                        If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Holds a summary collection in the m_ backing field.
    ''' </summary>
    Public Property ConsultationEvent_SelectSummaryViewModelCollection As ConsultationEvent_SelectSummaryViewModelCollection
        Get
            Return m_ConsultationEvent_SelectSummaryViewModelCollection
        End Get
        Set(value As ConsultationEvent_SelectSummaryViewModelCollection)
            ' PropertyChanged is raised only when ChangePropertyValue reports that the stored
            ' reference changed.
            If ChangePropertyValue(m_ConsultationEvent_SelectSummaryViewModelCollection, value, "") Then
                RaisePropertyChanged("ConsultationEvent_SelectSummaryViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Service types not yet allocated to this event
    ''' </summary>
    Public ReadOnly Property ConsultationEventServiceTypeUnallocatedList As List(Of LKServiceTypeViewModel)
        Get
            ' Both the filtered lookup and the service-type collection must exist, otherwise
            ' Nothing is returned. A new list is built on each read, so changes to either source
            ' appear on the next access.
            If AvailableServiceTypeLK IsNot Nothing AndAlso Me.ConsultationEventServiceTypeViewModelCollection IsNot Nothing Then
                ' Keeps the lookup entries for which IsServiceTypeUnallocated returns True.
                ' Example: available entries with IDs 1, 2 and 3, and one child whose ServiceType
                ' is 2, leave entries 1 and 3.
                Dim Unallocated As IEnumerable(Of LKServiceTypeViewModel) = AvailableServiceTypeLK.Where(New Func(Of LKServiceTypeViewModel, Boolean)(AddressOf IsServiceTypeUnallocated))
                ' Sorts by DisplayName using the default string comparer. OrderBy is stable, so
                ' equal names keep their filtered order.
                Return Unallocated.OrderBy(New Func(Of LKServiceTypeViewModel, String)(AddressOf GetServiceTypeSortKey)).ToList()
            End If
            Return Nothing
        End Get
    End Property

    Private Function IsServiceTypeUnallocated(ServiceType As LKServiceTypeViewModel) As Boolean
        ' A lookup entry counts as allocated when any child view model's ServiceType equals its
        ' ID. The search scans the whole VmList for each lookup entry.
        Return Not Me.ConsultationEventServiceTypeViewModelCollection.VmList.Any(Function(x) x.ServiceType = ServiceType.ID)
    End Function

    Private Function GetServiceTypeSortKey(ServiceType As LKServiceTypeViewModel) As String
        ' The sort key is the entry's DisplayName. A Nothing name sorts before any text under the
        ' default comparer.
        Return ServiceType.DisplayName
    End Function

    ''' <summary>
    ''' Holds one service type lookup entry, such as one chosen from the unallocated list.
    ''' </summary>
    Public Property SelectedLKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            Return m_SelectedLKServiceTypeViewModel
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Notifies only when ChangePropertyValue returns True for the new value.
            If ChangePropertyValue(m_SelectedLKServiceTypeViewModel, value, "") Then
                RaisePropertyChanged("SelectedLKServiceTypeViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property MultiServiceType As Boolean
        Get
            ' True only when the filtered list has two or more entries. Nothing or a single entry
            ' gives False. Each read evaluates AvailableServiceTypeLK twice, so FilterLookup runs
            ' twice.
            Return AvailableServiceTypeLK IsNot Nothing AndAlso AvailableServiceTypeLK.Count > 1
        End Get
    End Property

End Class
