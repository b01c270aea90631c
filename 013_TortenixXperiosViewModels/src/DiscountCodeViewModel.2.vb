' Exposes one slice of a discount-code record to a bound form: the Event and Exam Session
' selections, use counts and service type, each with a label, a visibility rule and a tooltip,
' plus read-only fields taken from the selected lookup records. Getters read from ItemModel first,
' then from LKDiscountCodeViewModel, and return fixed values in design mode. Setters write only
' into ItemModel, through ChangePropertyValue, raise change notifications and report the edit
' through PropertyModified. Checkbox properties derive their state from whether the matching
' nullable ID has a value. Lookup lists are stored as given and filtered on read through
' FilterLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiscountCodeViewModel

#Region "Model Properties"

#Region "Event ID"
    ''' <summary>
    ''' The checkbox has no field of its own: its state is whether EventID holds a value, so ticking
    ''' or unticking it works by setting or clearing EventID.
    ''' </summary>
    Public Property EventID_IsChecked As Boolean
        Get
            Return EventID.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is captured here so that PropertyModified below
            ' can be given the earlier value.
            Dim _Prev As Boolean = EventID.HasValue
            If value = False Then
                ' Unticking clears the ID through the EventID property, so that setter's own
                ' change handling runs before the notifications below.
                EventID = Nothing
            Else
                ' When the filtered list is empty, only a message is shown and no event is chosen.
                ' EventID keeps its old value, so after ticking an empty box the getter still
                ' reads False, and the IsChecked notification below makes the bound checkbox read
                ' back as unticked.
                If AvailableEventLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & EventID_Label, "No 'Events' found. Please close this form and define at least one 'Event' in order to select this option")
                Else
                    ' Ticking picks the first entry of the filtered list, never an unfiltered one,
                    ' as the default selection; the user can change it afterwards.
                    EventID_EventLK = AvailableEventLK(0)
                    RaisePropertyChanged("EventID_EventLK")
                End If
            End If
            ' These notifications are raised on every path, after the value has changed, so the
            ' checkbox and the field's visibility are read again from the updated EventID.
            RaisePropertyChanged("EventID_IsChecked")
            RaisePropertyChanged("EventID_Visible")
            ' This is reported whether or not anything changed, including the empty-list case
            ' where the selection stayed as it was.
            PropertyModified("EventID_IsChecked", _Prev, True)
        End Set
    End Property

    ''' <summary>
    ''' User code decides first: Hide and Show win outright. With Notspecified, Display mode shows
    ''' the field only when an event is set, and every other view mode shows it. Any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return EventID.HasValue
                        Case Else
                            Return True
                    End Select
                ' Reached only by an enum value other than the three handled above, and it hides
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID_ToolTip As String
        Get
            ' The user-defined tooltip wins when it is not empty. In VB a Nothing string also
            ' compares equal to "", so a missing tooltip falls back to the language string as
            ' well.
            Dim _Result As String = UserDefinedToolTip("EventID")
            If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
            Return _Result
        End Get
    End Property
#End Region

    <VSEditor("tblDiscountCode", "ExamSession")>
    Public Property ExamSession As Guid?
        Get
            ' In design mode a fixed non-null GUID is returned, so ExamSession_IsChecked reads
            ' True and the dependent controls show in the designer without any model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamSession.HasValue Then
                    Return ItemModel.ExamSession
                Else
                    Return Nothing
                End If
            ElseIf LKDiscountCodeViewModel IsNot Nothing Then
                ' With no ItemModel, the value is read by name from the lookup view model, so the
                ' string must match that model's field name.
                Return LKDiscountCodeViewModel.GetValue(Of Guid?)("ExamSession")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the assignment does nothing, since the lookup view model is
            ' only ever read here, never written.
            If ItemModel IsNot Nothing Then
                Dim _Prev As Guid? = ItemModel.ExamSession
                ' ChangePropertyValue writes into ItemModel.ExamSession and returns True only when
                ' the value changed. Only then are the value, its visibility and the lookup
                ' selection announced, because all three depend on it.
                If ChangePropertyValue(Of Guid?)(ItemModel.ExamSession, value, "ExamSession") Then
                    RaisePropertyChanged("ExamSession")
                    RaisePropertyChanged("ExamSession_Visible")
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                ' Called after any assignment once an ItemModel exists, even when
                ' ChangePropertyValue reported no change, and always with the value from before
                ' the write.
                PropertyModified("ExamSession", _Prev, True)
            End If
        End Set
    End Property
#Region "Exam Session"
    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim _Result As String = ""
            ' UserGetLabelDsc gets the first say; when it returns False the language string keyed
            ' "ExamSession" is used, with "Exam Session" as the default.
            If UserGetLabelDsc("ExamSession", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as EventID_IsChecked: the checked state comes from ExamSession.HasValue, and
    ''' unticking assigns Nothing through the ExamSession setter, which raises its own
    ''' notifications.
    ''' </summary>
    Public Property ExamSession_IsChecked As Boolean
        Get
            Return ExamSession.HasValue
        End Get
        Set(value As Boolean)
            Dim _Prev As Boolean = ExamSession.HasValue
            If value = False Then
                ExamSession = Nothing
            Else
                ' With no exam sessions left after filtering, ticking shows a message and sets
                ' nothing, so ExamSession stays null and the checkbox reads back as unticked.
                If AvailableExamSessionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ExamSession_Label, "No 'Exam Sessions' found. Please close this form and define at least one 'Exam Session' in order to select this option")
                Else
                    ' The first filtered exam session becomes the default choice; setting the LK
                    ' property is what fills ExamSession.
                    ExamSession_ExamSessionLK = AvailableExamSessionLK(0)
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
            End If
            RaisePropertyChanged("ExamSession_IsChecked")
            RaisePropertyChanged("ExamSession_Visible")
            PropertyModified("ExamSession_IsChecked", _Prev, True)
        End Set
    End Property

    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Display mode an empty exam session is hidden, while edit-type modes
                    ' always show the field so a value can be chosen.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return ExamSession.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSession_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("ExamSession")
            If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            Return _Result
        End Get
    End Property
#End Region

    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public Property NoOfUses As Integer
        Get
            ' Design mode shows 1 so the designer has a non-zero count.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoOfUses
            ElseIf LKDiscountCodeViewModel IsNot Nothing Then
                Return LKDiscountCodeViewModel.GetValue(Of Integer)("NoOfUses")
            Else
                ' With neither a model nor a lookup view model the count reads as 0, which the
                ' Display-mode rule below treats as empty.
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim _Prev As Integer = ItemModel.NoOfUses
                ' Only a real change raises NoOfUses; no other property is notified, since nothing
                ' else here derives from this count.
                If ChangePropertyValue(Of Integer)(ItemModel.NoOfUses, value, "NoOfUses") Then
                    RaisePropertyChanged("NoOfUses")
                End If
                PropertyModified("NoOfUses", _Prev, True)
            End If
        End Set
    End Property
#Region "No Of Uses"
    Public ReadOnly Property NoOfUses_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("NoOfUses", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            Return _Result
        End Get
    End Property


    Public ReadOnly Property NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' For an Integer, Nothing means 0, so this is a zero test: with
                            ' NoOfUses = 0 the field is hidden in Display mode, and with NoOfUses
                            ' = 3 it is shown.
                            Return (NoOfUses <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoOfUses_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("NoOfUses")
            If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("NoOfUses_ToolTip", "Enter No Of Uses")
            Return _Result
        End Get
    End Property
#End Region

    <VSEditor("tblDiscountCode", "NoUsed")>
    Public Property NoUsed As Integer
        Get
            ' As with NoOfUses, design mode shows 1, and the fallbacks below are the lookup view
            ' model's "NoUsed" field, then 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoUsed
            ElseIf LKDiscountCodeViewModel IsNot Nothing Then
                Return LKDiscountCodeViewModel.GetValue(Of Integer)("NoUsed")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim _Prev As Integer = ItemModel.NoUsed
                ' The used count is written like any other field. Nothing in this class compares
                ' it with NoOfUses.
                If ChangePropertyValue(Of Integer)(ItemModel.NoUsed, value, "NoUsed") Then
                    RaisePropertyChanged("NoUsed")
                End If
                PropertyModified("NoUsed", _Prev, True)
            End If
        End Set
    End Property
#Region "No Used"
    Public ReadOnly Property NoUsed_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("NoUsed", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            Return _Result
        End Get
    End Property


    Public ReadOnly Property NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' A zero used count hides the field in Display mode: NoUsed = 0 gives
                            ' False, NoUsed = 2 gives True.
                            Return (NoUsed <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoUsed_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("NoUsed")
            If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("NoUsed_ToolTip", "Enter No Used")
            Return _Result
        End Get
    End Property
#End Region

    <VSEditor("tblDiscountCode", "ServiceType")>
    Public Property ServiceType As Guid?
        Get
            ' Same source order as ExamSession: design-mode GUID, ItemModel, then the lookup view
            ' model's "ServiceType" field, else Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ServiceType.HasValue Then
                    Return ItemModel.ServiceType
                Else
                    Return Nothing
                End If
            ElseIf LKDiscountCodeViewModel IsNot Nothing Then
                Return LKDiscountCodeViewModel.GetValue(Of Guid?)("ServiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim _Prev As Guid? = ItemModel.ServiceType
                ' A changed service type re-announces the value, its visibility and
                ' ServiceType_ServiceTypeLK, keeping the lookup selection in step with the raw ID.
                If ChangePropertyValue(Of Guid?)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_Visible")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                PropertyModified("ServiceType", _Prev, True)
            End If
        End Set
    End Property
#Region "Service Type"
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("ServiceType", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return _Result
        End Get
    End Property

    Public Property ServiceType_IsChecked As Boolean
        Get
            Return ServiceType.HasValue
        End Get
        Set(value As Boolean)
            Dim _Prev As Boolean = ServiceType.HasValue
            If value = False Then
                ServiceType = Nothing
            Else
                ' An empty filtered service-type list blocks ticking with a message; ServiceType
                ' stays null, so the checkbox reads back as unticked.
                If AvailableServiceTypeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
                Else
                    ' Ticking defaults to the first filtered service type.
                    ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
            End If
            RaisePropertyChanged("ServiceType_IsChecked")
            RaisePropertyChanged("ServiceType_Visible")
            PropertyModified("ServiceType_IsChecked", _Prev, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Display mode hides an unset service type, matching the ExamSession
                            ' and EventID rules.
                            Return ServiceType.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("ServiceType")
            If _Result = "" Then _Result = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return _Result
        End Get
    End Property
#End Region

#End Region

#Region "Lookup Properties"
    ''' <summary>
    ''' Design mode shows "AB". Otherwise GetAbbrv is tried first; if it gives "", the lookup view
    ''' model's abbreviation is used, or, when there is none, an abbreviation built from
    ''' DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            Else
                Dim _Result As String = GetAbbrv()
                If _Result = "" Then
                    ' Without a lookup view model the abbreviation is derived from DisplayName, so
                    ' it follows whatever DisplayName resolves to below.
                    If LKViewModel Is Nothing _
                    Then _Result = CoreFunctions.GetAbbreviation(DisplayName) _
                    Else _Result = LKViewModel.AbbrvDsc
                End If
                Return _Result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: GetDisplayName, then either the lookup view model's DisplayName or the
    ''' discount code itself. A new record with a blank code shows "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _Result As String = GetDisplayName()
            If _Result = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing DiscountCode becomes "" so the empty test below treats null and
                    ' blank codes the same.
                    _Result = If(DiscountCode Is Nothing, "", DiscountCode)

                    ' The placeholder caption applies only when the code is empty and the model is
                    ' flagged as newly added; an existing record with a blank code gives "".
                    If _Result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded = True _
                        Then _Result = "Adding New Record"
                Else
                    _Result = LKViewModel.DisplayName
                End If
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel used by the getters above to read fields by name.
    ''' </summary>
    Public ReadOnly Property LKDiscountCodeViewModel As LKDiscountCodeViewModel
        Get
            ' The cast goes through Object, so LKViewModel must be Nothing or an
            ' LKDiscountCodeViewModel; Nothing passes through as Nothing and any other type fails
            ' at run time.
            Return CType(LKViewModel, Object)
        End Get
    End Property


    ''' <summary>
    ''' Returns ParentExtractViewModel
    ''' </summary>
    Private Property ParentExtractViewModel As DiscountCodeViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As DiscountCodeViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

    ''' <summary>
    ''' Initialises DiscountCodeViewModel
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initialises DiscountCodeViewModel
    ''' </summary>
    ''' <param name="RootViewModel">Root ViewModel</param>
    ''' <param name="ParentViewModel">Parent ViewModel (if the ViewModel is used in a popup)</param>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' Root, parent and the ComplexViewModel flag are all assigned before InitialiseViewModel,
        ' so those values are already in place when it runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        ' Reports success at once; this class sets no lookup values here.
        Return True
    End Function

    ''' <summary>
    ''' Sets Parent Extract ViewModel
    ''' </summary>
    ''' <param name="ParentExtractViewModel">ViewModel of the DiscountCodeViewModel type</param>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType requires a DiscountCodeViewModel; Nothing is accepted as Nothing, and another view
        ' model type raises InvalidCastException.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, DiscountCodeViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Sets the Primary Key ID for the DiscountCodeModel
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routes the key given through the shared record-card signature into DiscountCodeID.
        DiscountCodeID = ID
    End Sub

#End Region

#Region "Lookup Lists"

#Region "ActivityLevelLK"
    ''' <summary>
    ''' The full lookup list is stored exactly as assigned; filtering happens only when reading the
    ''' Available property.
    ''' </summary>
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            Return _ActivityLevelLK
        End Get
        Set(value As List(Of LKActivityLevelViewModel))
            _ActivityLevelLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            ' Returns Nothing while the list is unset, otherwise the list filtered by FilterLookup
            ' under the "ActivityLevel" key. Callers must check for Nothing before using Count or
            ' an index.
            If ActivityLevelLK IsNot Nothing _
                Then Return FilterLookup(Of LKActivityLevelViewModel)("ActivityLevel", ActivityLevelLK) _
                Else Return Nothing
        End Get
    End Property

#End Region

#Region "ActivitySectionLK"
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            Return _ActivitySectionLK
        End Get
        Set(value As List(Of LKActivitySectionViewModel))
            _ActivitySectionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If ActivitySectionLK IsNot Nothing _
                Then Return FilterLookup(Of LKActivitySectionViewModel)("ActivitySection", ActivitySectionLK) _
                Else Return Nothing
        End Get
    End Property

#End Region

#Region "AuditionLK"
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            Return _AuditionLK
        End Get
        Set(value As List(Of LKAuditionViewModel))
            _AuditionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            If AuditionLK IsNot Nothing _
                Then Return FilterLookup(Of LKAuditionViewModel)("Audition", AuditionLK) _
                Else Return Nothing
        End Get
    End Property

#End Region

#Region "EventLK"
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            Return _EventLK
        End Get
        Set(value As List(Of LKEventViewModel))
            _EventLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            ' The filtered event list, or Nothing while EventLK is unset, is what
            ' EventID_IsChecked draws its default selection from.
            If EventLK IsNot Nothing _
                Then Return FilterLookup(Of LKEventViewModel)("Event", EventLK) _
                Else Return Nothing
        End Get
    End Property

#End Region

#Region "ExamSessionLK"
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            Return _ExamSessionLK
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            _ExamSessionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            ' The filtered exam-session list, or Nothing while ExamSessionLK is unset, is what
            ' ExamSession_IsChecked draws its default selection from.
            If ExamSessionLK IsNot Nothing _
                Then Return FilterLookup(Of LKExamSessionViewModel)("ExamSession", ExamSessionLK) _
                Else Return Nothing
        End Get
    End Property

#End Region

#Region "ServiceTypeLK"
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' The filtered service-type list, or Nothing while ServiceTypeLK is unset, is what
            ' ServiceType_IsChecked draws its default selection from.
            If ServiceTypeLK IsNot Nothing _
                Then Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK) _
                Else Return Nothing
        End Get
    End Property

#End Region

#End Region

#Region "LK Model Properties"

#Region "LKActivityLevelViewModel : LKActivityLevelModel"

#Region "ActivityLevelDsc"
    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
        Get
            ' Read-only text from the selected activity-level lookup; the null-conditional gives
            ' Nothing when no activity level is selected.
            If Bootstrapper.IsDesignMode _
            Then Return "(ActivityLevelDsc Value)" _
            Else Return ActivityLevel_ActivityLevelLK?.ActivityLevelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
        Get
            Dim _Result As String = ""
            ' The user-label key carries the "ActivityLevel_" prefix, while the language fallback
            ' uses the bare "ActivityLevelDsc" key.
            If UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")
            Return _Result
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' VB string comparison treats Nothing as "", so in Display mode both
                            ' an unselected level and a blank description hide the field.
                            Return (ActivityLevel_ActivityLevelDsc <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"

    Public ReadOnly Property ActivityLevel_Archive_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("ActivityLevel_Archive", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description fields, Archive has no Display-mode test: with Notspecified it is
    ''' shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A single Case Else means ViewMode never changes the result here.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LKActivitySectionViewModel : LKActivitySectionModel"

#Region "ActivitySectionDsc"
    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=200)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
        Get
            ' The section description comes from the selected activity-section lookup, and is
            ' Nothing when no section is selected.
            If Bootstrapper.IsDesignMode _
            Then Return "(ActivitySectionDsc Value)" _
            Else Return ActivitySection_ActivitySectionLK?.ActivitySectionDsc
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("ActivitySection_ActivitySectionDsc", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("ActivitySectionDsc", "Activity Section")
            Return _Result
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return (ActivitySection_ActivitySectionDsc <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivitySectionNarrative"
    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=2000)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
        Get
            ' The narrative also comes from the selected section and is Nothing when no section is
            ' selected.
            If Bootstrapper.IsDesignMode _
            Then Return "(ActivitySectionNarrative Value)" _
            Else Return ActivitySection_ActivitySectionLK?.ActivitySectionNarrative
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("ActivitySectionNarrative", "Activity Section Narrative")
            Return _Result
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' In Display mode an empty or Nothing narrative hides the field,
                            ' because VB compares Nothing equal to "".
                            Return (ActivitySection_ActivitySectionNarrative <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"

    Public ReadOnly Property ActivitySection_Archive_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("ActivitySection_Archive", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode under Notspecified, like ActivityLevel_Archive_Visible.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "LKAuditionViewModel : LKAuditionModel"

#Region "AuditionDsc"
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property Audition_AuditionDsc As String
        Get
            ' The audition description follows the selected audition lookup and is Nothing when
            ' there is none.
            If Bootstrapper.IsDesignMode _
            Then Return "(AuditionDsc Value)" _
            Else Return Audition_AuditionLK?.AuditionDsc
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionDsc_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("Audition_AuditionDsc", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            Return _Result
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Blank or missing descriptions are hidden in Display mode; every
                            ' other view mode shows the field.
                            Return (Audition_AuditionDsc <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AuditionCode"
    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public ReadOnly Property Audition_AuditionCode As String
        Get
            ' The audition code is read the same way, through the null-conditional on the selected
            ' audition.
            If Bootstrapper.IsDesignMode _
            Then Return "(AuditionCode Value)" _
            Else Return Audition_AuditionLK?.AuditionCode
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionCode_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("Audition_AuditionCode", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("AuditionCode", "Audition Code")
            Return _Result
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' A blank or Nothing code hides the field in Display mode only.
                            Return (Audition_AuditionCode <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType"
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property Audition_ServiceType As Guid
        Get
            ' The result is a non-nullable Guid: with no audition selected, the null-conditional
            ' yields Nothing and If substitutes Guid.Empty, so callers cannot tell an unselected
            ' audition by a null.
            If Bootstrapper.IsDesignMode _
            Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") _
            Else Return If(Audition_AuditionLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Audition_ServiceType_Label As String
        Get
            Dim _Result As String = ""
            ' The user-label key is "Audition_ServiceType", but the language fallback shares the
            ' "ServiceType" key with the discount code's own ServiceType_Label.
            If UserGetLabelDsc("Audition_ServiceType", _Result) = False _
            Then _Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return _Result
        End Get
    End Property

    Public ReadOnly Property Audition_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified this field is shown in every view mode, even in Display
                    ' mode when no audition is selected.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
