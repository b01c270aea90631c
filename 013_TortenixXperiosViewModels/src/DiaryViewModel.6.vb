' Exposes one diary record to the UI, reading each field from the wrapped item model when there is
' one and otherwise from a lookup view model that fetches values by field name. Setters write only
' to the item model, raise change notifications, and flag the model, the view model and (when
' attached) the parent collection as modified before reporting the old value through
' PropertyModified. For each field, companion _Label, _ToolTip, _Visible and _Formatted properties
' first ask user-code hooks and fall back to language strings or a default rule. Lookup lists come
' from the parent collection when there is one, so every row in that collection sees the same
' list. The Available lists prefer a per-type override and otherwise filter the full list by field
' name.
Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports SkiaSharp

Partial Public Class DiaryViewModel

  Private m_OwnerName As String = ""

#Region "Constructors"
  ''' <summary>
  ''' Fields are assigned in a fixed order so that InitialiseViewModel, the last call, runs with the
  ''' parent, model, lookup view model, attachment flag and type description already in place.
  ''' ParentViewModel uses a null-conditional read, so a Nothing collection is tolerated there but
  ''' not on the Attach path.
  ''' </summary>
  Public Sub New(ParentCollection As DiaryViewModelCollection _
                 , Attach As Boolean _
                 , ItemModel As IBaseModel _
                 , Optional LKViewModel As ILKBaseViewModel = Nothing _
                 , Optional ComplexViewModel As Boolean = False)
    Me.ParentListCollection = ParentCollection
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' An attached instance adds itself to the collection's VmList, and only attached instances set
    ' the collection's Modified flag in the setters below. Attach = True therefore needs a
    ' non-Nothing collection, because the Add call dereferences it.
    If (Attach = True) Then
      Me.ParentCollection.VmList.Add(Me)
    End If

    ' Set before InitialiseViewModel so that initialisation can see the type description.
    Me.ItemTypeDsc = "Diarys"

    Me.InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Override hook that replaces LKViewModel with an empty LKDiaryViewModel around a new
  ''' LKDiaryModel, discarding whatever lookup view model the constructor stored. The
  ''' LKDiaryViewModel property relies on this type being what LKViewModel holds.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim VM As New LKDiaryViewModel
    VM.LKDiaryModel = New LKDiaryModel
    Me.LKViewModel = VM
  End Sub
#End Region

#Region "Properties"
#Region "View Model Property Values"
  ''' <summary>
  ''' A user-code Hide or Show result wins. When nothing is specified, Detail mode hides a zero
  ''' allowance and every other mode shows it. An enum value that no case covers falls through to
  ''' False.
  ''' </summary>
  Public ReadOnly Property [TravelAllowance_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("TravelAllowance")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            If Me.TravelAllowance = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property [TravelAllowance_ToolTip] As String
    Get
      ' An empty user tooltip counts as none, so the language string, with its English default, is
      ' used.
      Dim _Result = UserDefinedToolTip("TravelAllowance")
      If _Result = "" Then
        _Result = XperiosLanguage.GetLanguageString("TravelAllowance_ToolTip", "Enter Travel Allowance")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property [TravelDistance_Formatted] As String
    Get
      Dim _Result As String = ""
      ' UserGetFormattedValue fills _Result and returns True when user code supplies the text.
      ' Otherwise the plain "{0}" format applies with the current culture, so 12.5 becomes "12.5"
      ' or "12,5" depending on the decimal separator.
      If UserGetFormattedValue("TravelDistance", _Result) = False Then
        _Result = String.Format("{0}", Me.TravelDistance)
      End If
      Return _Result
    End Get
  End Property
  <VSEditor("tblDiary", "TravelDistance")>
  Public Property TravelDistance As Single
    Get
      ' The designer gets a fixed non-zero sample value, so Detail-mode visibility shows the field
      ' at design time.
      If IsDesignMode = True Then
        Return 1
      Else
        ' The item model takes precedence. A lookup-only instance reads the value by field name.
        ' With neither, Nothing converts to 0 for a Single.
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.TravelDistance
        ElseIf Me.LKDiaryViewModel IsNot Nothing Then
          Return Me.LKDiaryViewModel.GetValue(Of Single)("TravelDistance")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Single)

      ' With no item model the assignment is silently dropped, so lookup-backed instances are
      ' read-only through this property.
      If Me.ItemModel IsNot Nothing Then
        ' The old value is captured before the change so PropertyModified can receive it
        ' afterwards.
        Dim CurrentValue = Me.ItemModel.TravelDistance
        ' Notifications fire only when ChangePropertyValue returns True. The formatted text is
        ' notified too, because it derives from this value.
        If Me.ChangePropertyValue(Of Single)(Me.ItemModel.TravelDistance, value, "TravelDistance") = True Then
          Me.RaisePropertyChanged("TravelDistance")
          Me.RaisePropertyChanged("TravelDistance_Formatted")
        End If

        ' The dirty flags are set after the change check, so they are set even when
        ' ChangePropertyValue returns False, for example when the same value is assigned again.
        Me.ItemModel.MarkAsModified()
        If (Me.Attached = True) Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True

        Me.PropertyModified(Of Single)("TravelDistance", CurrentValue, True)
      End If

    End Set
  End Property
  Public ReadOnly Property [TravelDistance_Label] As String
    Get
      Dim _Result As String = ""
      ' UserGetLabelDsc returns True when user code provides the label in _Result. Otherwise the
      ' localized label is looked up under the bare field name.
      If UserGetLabelDsc("TravelDistance", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property [TravelDistance_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("TravelDistance")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        ' In Detail mode a zero distance hides the field. List and other modes always show it
        ' unless user code says otherwise.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            If Me.TravelDistance = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property [TravelDistance_ToolTip] As String
    Get
      Dim _Result = UserDefinedToolTip("TravelDistance")
      If _Result = "" Then
        _Result = XperiosLanguage.GetLanguageString("TravelDistance_ToolTip", "Enter Travel Distance")
      End If
      Return _Result
    End Get
  End Property

  <VSEditor("tblDiary", "TuitionApplicant")>
  Public Property TuitionApplicant As Guid?
    Get
      If IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          ' An unset Guid? is returned as Nothing. TuitionApplicant_IsChecked and
          ' TuitionApplicant_Visible test HasValue to tell set from unset.
          If Me.ItemModel.TuitionApplicant.HasValue = True Then
            Return Me.ItemModel.TuitionApplicant
          Else
            Return Nothing
          End If
        ElseIf Me.LKDiaryViewModel IsNot Nothing Then
          Return Me.LKDiaryViewModel.GetValue(Of Guid?)("TuitionApplicant")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid?)

      If Me.ItemModel IsNot Nothing Then
        Dim CurrentValue = Me.ItemModel.TuitionApplicant
        ' Besides the value, the visibility and the lookup-selection property are notified,
        ' because both depend on whether a Guid is set.
        If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") = True Then
          Me.RaisePropertyChanged("TuitionApplicant")
          Me.RaisePropertyChanged("TuitionApplicant_Visible")
          Me.RaisePropertyChanged("TuitionApplicant_TuitionApplicantLK")
        End If

        Me.ItemModel.MarkAsModified()
        If (Me.Attached = True) Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True

        ' The typed overload receives the Guid? captured before the change, which may be Nothing.
        Me.PropertyModified(Of Guid?)("TuitionApplicant", CurrentValue, True)
      End If

    End Set
  End Property
  Public ReadOnly Property [TuitionApplicant_Label] As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("TuitionApplicant", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' The getter reports whether a Guid is set. Setting True cannot create a Guid, so it changes
  ''' nothing but the notifications. Setting False clears the value through the TuitionApplicant
  ''' setter, which does its own dirty marking.
  ''' </summary>
  Public Property [TuitionApplicant_IsChecked] As Boolean
    Get
      Return Me.TuitionApplicant.HasValue
    End Get
    Set(value As Boolean)
      ' HasValue is captured before any clearing, so PropertyModified gets the earlier checked
      ' state. For example, unchecking a set field passes True.
      Dim CurrentValue = Me.TuitionApplicant.HasValue

      If value = False Then
        Me.TuitionApplicant = Nothing
      End If

      Me.RaisePropertyChanged("TuitionApplicant_IsChecked")
      Me.RaisePropertyChanged("TuitionApplicant_Visible")
      ' The untyped PropertyModified overload is used here, and the property name carries the
      ' _IsChecked suffix rather than the field name.
      Me.PropertyModified("TuitionApplicant_IsChecked", CurrentValue, True)
    End Set
  End Property
  Public ReadOnly Property [TuitionApplicant_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' In Detail mode the field is hidden only while no Guid is set. Other modes show it
            ' regardless.
            If Me.TuitionApplicant.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property [TuitionApplicant_ToolTip] As String
    Get
      Dim _Result = UserDefinedToolTip("TuitionApplicant")
      If _Result = "" Then
        ' As with the other tooltips, a non-empty user tooltip overrides the localized fallback.
        _Result = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
      End If
      Return _Result
    End Get
  End Property

  <VSEditor("tblDiary", "VenueRoom")>
  Public Property VenueRoom As Guid?
    Get
      If IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          ' Same HasValue rule as TuitionApplicant, so an unset room comes back as Nothing rather
          ' than a default Guid.
          If Me.ItemModel.VenueRoom.HasValue = True Then
            Return Me.ItemModel.VenueRoom
          Else
            Return Nothing
          End If
        ElseIf Me.LKDiaryViewModel IsNot Nothing Then
          Return Me.LKDiaryViewModel.GetValue(Of Guid?)("VenueRoom")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid?)

      If Me.ItemModel IsNot Nothing Then
        Dim CurrentValue = Me.ItemModel.VenueRoom
        ' Visibility and the room lookup selection are notified along with the value, because both
        ' depend on HasValue.
        If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.VenueRoom, value, "VenueRoom") = True Then
          Me.RaisePropertyChanged("VenueRoom")
          Me.RaisePropertyChanged("VenueRoom_Visible")
          Me.RaisePropertyChanged("VenueRoom_VenueRoomLK")
        End If

        ' As in the other setters, the model, the collection (when attached) and this view model
        ' are flagged even if the value did not change.
        Me.ItemModel.MarkAsModified()
        If (Me.Attached = True) Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True

        Me.PropertyModified(Of Guid?)("VenueRoom", CurrentValue, True)
      End If

    End Set
  End Property
  Public ReadOnly Property [VenueRoom_Label] As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("VenueRoom", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Checking cannot invent a room, so only unchecking changes data, by assigning Nothing through
  ''' VenueRoom.
  ''' </summary>
  Public Property [VenueRoom_IsChecked] As Boolean
    Get
      Return Me.VenueRoom.HasValue
    End Get
    Set(value As Boolean)
      Dim CurrentValue = Me.VenueRoom.HasValue

      If value = False Then
        Me.VenueRoom = Nothing
      End If

      Me.RaisePropertyChanged("VenueRoom_IsChecked")
      Me.RaisePropertyChanged("VenueRoom_Visible")
      Me.PropertyModified("VenueRoom_IsChecked", CurrentValue, True)
    End Set
  End Property
  Public ReadOnly Property [VenueRoom_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueRoom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' Detail mode hides an unset room. All other view modes show it.
            If Me.VenueRoom.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property [VenueRoom_ToolTip] As String
    Get
      Dim _Result = UserDefinedToolTip("VenueRoom")
      If _Result = "" Then
        _Result = XperiosLanguage.GetLanguageString("VenueRoom_ToolTip", "Enter Venue Room")
      End If
      Return _Result
    End Get
  End Property

  <VSEditor("tblDiary", "Virtual")>
  Public Property [Virtual] As Boolean
    Get
      ' The designer always sees False. Outside design mode a missing model and lookup make
      ' Nothing, which converts to False.
      If IsDesignMode = True Then
        Return False
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Virtual
        ElseIf Me.LKDiaryViewModel IsNot Nothing Then
          Return Me.LKDiaryViewModel.GetValue(Of Boolean)("Virtual")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Boolean)

      If Me.ItemModel IsNot Nothing Then
        Dim CurrentValue = Me.ItemModel.Virtual
        ' Only the value itself is notified. Virtual has no formatted or lookup companion to
        ' refresh, and Virtual_Visible does not depend on it.
        If Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.Virtual, value, "Virtual") = True Then
          Me.RaisePropertyChanged("Virtual")
        End If

        Me.ItemModel.MarkAsModified()
        If (Me.Attached = True) Then
          Me.ParentCollection.Modified = True
        End If
        Me.Modified = True

        Me.PropertyModified(Of Boolean)("Virtual", CurrentValue, True)
      End If

    End Set
  End Property
  Public ReadOnly Property [Virtual_Label] As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Virtual", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property [Virtual_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("Virtual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so when user code does not decide, the flag shows in every
          ' mode even when it is False, unlike the other fields, which hide empty values in
          ' Detail.
          Select Case Me.ViewMode
            Case (TortenixCoreEnums.ViewModeEnum.Detail)
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property [Virtual_ToolTip] As String
    Get
      Dim _Result = UserDefinedToolTip("Virtual")
      If _Result = "" Then
        _Result = XperiosLanguage.GetLanguageString("Virtual_ToolTip", "Enter Virtual")
      End If
      Return _Result
    End Get
  End Property
#End Region
#End Region

#Region "Lookup Code"

  ''' <summary>
  ''' Returns LKViewModel converted implicitly to LKDiaryViewModel. The value must hold that type,
  ''' which InitLookupViewModel supplies. This property is the lookup fallback the field getters
  ''' read from.
  ''' </summary>
  Public ReadOnly Property [LKDiaryViewModel] As LKDiaryViewModel
    Get
      If Not Me.LKViewModel Is Nothing Then
        Return Me.LKViewModel
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      ' A standalone instance has no root. Otherwise the root comes from the owning collection
      ' rather than from this row.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.RootViewModel
      End If
    End Get
  End Property

#Region "Lookup List Code"
  ''' <summary>
  ''' The getter returns the collection's shared list whenever a collection exists. The setter
  ''' writes only m_AcademicYearLK, which the getter reads only for a standalone instance.
  ''' ChangePropertyValue receives an empty name, so only the explicit notification below fires.
  ''' </summary>
  Public Property [AcademicYearLK] As List(Of LKAcademicYearViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.AcademicYearLK
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(value As List(Of LKAcademicYearViewModel))
      If Me.ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(m_AcademicYearLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("AcademicYear")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableAcademicYearLK] As List(Of LKAcademicYearViewModel)
    Get
      ' GetAvailableLK(Of T) is tried first. If it gives a sequence, the sequence is copied into a
      ' new list. If it gives Nothing, the full list is filtered under the field key
      ' "AcademicYear". With no list at all the result is Nothing, not an empty list.
      Dim _Result = Me.GetAvailableLK(Of LKAcademicYearViewModel)()
      If _Result Is Nothing Then
        If Not Me.AcademicYearLK Is Nothing Then
          Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same shared-or-local rule as AcademicYearLK. Assigning a list notifies the "AcademicYearTerm"
  ''' field name, not this list property.
  ''' </summary>
  Public Property [AcademicYearTermLK] As List(Of LKAcademicYearTermViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.AcademicYearTermLK
      Else
        Return m_AcademicYearTermLK
      End If
    End Get
    Set(value As List(Of LKAcademicYearTermViewModel))
      If Me.ChangePropertyValue(Of List(Of LKAcademicYearTermViewModel))(m_AcademicYearTermLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("AcademicYearTerm")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableAcademicYearTermLK] As List(Of LKAcademicYearTermViewModel)
    Get
      ' Override result first, then FilterLookup keyed by "AcademicYearTerm", then Nothing when no
      ' term list exists.
      Dim _Result = Me.GetAvailableLK(Of LKAcademicYearTermViewModel)()
      If _Result Is Nothing Then
        If Not Me.AcademicYearTermLK Is Nothing Then
          Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", Me.AcademicYearTermLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' A standalone instance keeps its own assessment list. Rows in a collection read the
  ''' collection's list.
  ''' </summary>
  Public Property [AssessmentLK] As List(Of LKAssessmentViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.AssessmentLK
      Else
        Return m_AssessmentLK
      End If
    End Get
    Set(value As List(Of LKAssessmentViewModel))
      If Me.ChangePropertyValue(Of List(Of LKAssessmentViewModel))(m_AssessmentLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("Assessment")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableAssessmentLK] As List(Of LKAssessmentViewModel)
    Get
      ' An override sequence from GetAvailableLK is copied with ToList. Otherwise the full list is
      ' filtered under "Assessment".
      Dim _Result = Me.GetAvailableLK(Of LKAssessmentViewModel)()
      If _Result Is Nothing Then
        If Not Me.AssessmentLK Is Nothing Then
          Return Me.FilterLookup(Of LKAssessmentViewModel)("Assessment", Me.AssessmentLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' The collection's centre list takes precedence over the local field whenever a parent
  ''' collection exists.
  ''' </summary>
  Public Property [CentreLK] As List(Of LKCentreViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.CentreLK
      Else
        Return m_CentreLK
      End If
    End Get
    Set(value As List(Of LKCentreViewModel))
      If Me.ChangePropertyValue(Of List(Of LKCentreViewModel))(m_CentreLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("Centre")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableCentreLK] As List(Of LKCentreViewModel)
    Get
      ' The filter key "Centre" matches the field name notified by the CentreLK setter.
      Dim _Result = Me.GetAvailableLK(Of LKCentreViewModel)()
      If _Result Is Nothing Then
        If Not Me.CentreLK Is Nothing Then
          Return Me.FilterLookup(Of LKCentreViewModel)("Centre", Me.CentreLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' A change to the local list notifies "ConsultationEventBooking" so bindings to that field
  ''' re-evaluate.
  ''' </summary>
  Public Property [ConsultationEventBookingLK] As List(Of LKConsultationEventBookingViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ConsultationEventBookingLK
      Else
        Return m_ConsultationEventBookingLK
      End If
    End Get
    Set(value As List(Of LKConsultationEventBookingViewModel))
      If Me.ChangePropertyValue(Of List(Of LKConsultationEventBookingViewModel))(m_ConsultationEventBookingLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("ConsultationEventBooking")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableConsultationEventBookingLK] As List(Of LKConsultationEventBookingViewModel)
    Get
      ' Returns Nothing, not an empty list, when neither an override nor a booking list exists.
      Dim _Result = Me.GetAvailableLK(Of LKConsultationEventBookingViewModel)()
      If _Result Is Nothing Then
        If Not Me.ConsultationEventBookingLK Is Nothing Then
          Return Me.FilterLookup(Of LKConsultationEventBookingViewModel)("ConsultationEventBooking", Me.ConsultationEventBookingLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' The shared collection list is returned even when a local list has been assigned.
  ''' </summary>
  Public Property [ConsultationEventSessionLK] As List(Of LKConsultationEventSessionViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ConsultationEventSessionLK
      Else
        Return m_ConsultationEventSessionLK
      End If
    End Get
    Set(value As List(Of LKConsultationEventSessionViewModel))
      If Me.ChangePropertyValue(Of List(Of LKConsultationEventSessionViewModel))(m_ConsultationEventSessionLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("ConsultationEventSession")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableConsultationEventSessionLK] As List(Of LKConsultationEventSessionViewModel)
    Get
      ' The filtered session list comes from FilterLookup with the key "ConsultationEventSession".
      Dim _Result = Me.GetAvailableLK(Of LKConsultationEventSessionViewModel)()
      If _Result Is Nothing Then
        If Not Me.ConsultationEventSessionLK Is Nothing Then
          Return Me.FilterLookup(Of LKConsultationEventSessionViewModel)("ConsultationEventSession", Me.ConsultationEventSessionLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same precedence as the other lookups: collection list first, local field otherwise.
  ''' </summary>
  Public Property [RegisterKeyLK] As List(Of LKRegisterKeyViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.RegisterKeyLK
      Else
        Return m_RegisterKeyLK
      End If
    End Get
    Set(value As List(Of LKRegisterKeyViewModel))
      If Me.ChangePropertyValue(Of List(Of LKRegisterKeyViewModel))(m_RegisterKeyLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("RegisterKey")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableRegisterKeyLK] As List(Of LKRegisterKeyViewModel)
    Get
      ' An override from GetAvailableLK bypasses FilterLookup entirely.
      Dim _Result = Me.GetAvailableLK(Of LKRegisterKeyViewModel)()
      If _Result Is Nothing Then
        If Not Me.RegisterKeyLK Is Nothing Then
          Return Me.FilterLookup(Of LKRegisterKeyViewModel)("RegisterKey", Me.RegisterKeyLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' Assigning the local list notifies "TaskResult", not "TaskResultLK".
  ''' </summary>
  Public Property [TaskResultLK] As List(Of LKTaskResultViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TaskResultLK
      Else
        Return m_TaskResultLK
      End If
    End Get
    Set(value As List(Of LKTaskResultViewModel))
      If Me.ChangePropertyValue(Of List(Of LKTaskResultViewModel))(m_TaskResultLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("TaskResult")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableTaskResultLK] As List(Of LKTaskResultViewModel)
    Get
      ' Falls back to filtering the full task result list under "TaskResult".
      Dim _Result = Me.GetAvailableLK(Of LKTaskResultViewModel)()
      If _Result Is Nothing Then
        If Not Me.TaskResultLK Is Nothing Then
          Return Me.FilterLookup(Of LKTaskResultViewModel)("TaskResult", Me.TaskResultLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' Rows attached to a collection share its teacher list.
  ''' </summary>
  Public Property [TeacherLK] As List(Of LKTeacherViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TeacherLK
      Else
        Return m_TeacherLK
      End If
    End Get
    Set(value As List(Of LKTeacherViewModel))
      If Me.ChangePropertyValue(Of List(Of LKTeacherViewModel))(m_TeacherLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("Teacher")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableTeacherLK] As List(Of LKTeacherViewModel)
    Get
      ' When GetAvailableLK gives Nothing, FilterLookup narrows the full teacher list under the
      ' "Teacher" key.
      Dim _Result = Me.GetAvailableLK(Of LKTeacherViewModel)()
      If _Result Is Nothing Then
        If Not Me.TeacherLK Is Nothing Then
          Return Me.FilterLookup(Of LKTeacherViewModel)("Teacher", Me.TeacherLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
  ''' <summary>
  ''' The collection list wins over m_TeacherContractLK whenever a parent collection exists.
  ''' </summary>
  Public Property [TeacherContractLK] As List(Of LKTeacherContractViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TeacherContractLK
      Else
        Return m_TeacherContractLK
      End If
    End Get
    Set(value As List(Of LKTeacherContractViewModel))
      If Me.ChangePropertyValue(Of List(Of LKTeacherContractViewModel))(m_TeacherContractLK,
                                                                     value,
                                                                     "") = True Then
        Me.RaisePropertyChanged("TeacherContract")
      End If
    End Set
  End Property
  Public ReadOnly Property [AvailableTeacherContractLK] As List(Of LKTeacherContractViewModel)
    Get
      ' Copy of the override sequence, or the full contract list filtered under "TeacherContract",
      ' or Nothing.
      Dim _Result = Me.GetAvailableLK(Of LKTeacherContractViewModel)()
      If _Result Is Nothing Then
        If Not Me.TeacherContractLK Is Nothing Then
          Return Me.FilterLookup(Of LKTeacherContractViewModel)("TeacherContract", Me.TeacherContractLK)
        Else
          Return Nothing
        End If
      Else
        Return _Result.ToList()
      End If
    End Get
  End Property
#End Region



#Region "View Model Property Values"

  <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
  Public ReadOnly Property [AcademicYear_AcademicYearDsc] As String
    Get
      ' The description comes from the selected academic year lookup item. The null-conditional
      ' read yields Nothing when no item is selected.
      If IsDesignMode = True Then
        Return "(AcademicYearDsc Value)"
      Else
        Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
      End If
    End Get
  End Property
  Public ReadOnly Property [AcademicYear_AcademicYearDsc_Label] As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("AcademicYear_AcademicYearDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property [AcademicYear_AcademicYearDsc_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' In Visual Basic, Nothing = "" is True, so a missing selection and an empty
            ' description are both hidden in Detail mode.
            If Me.AcademicYear_AcademicYearDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public ReadOnly Property [AcademicYear_AcademicYearNo] As Integer
    Get
      If IsDesignMode = True Then
        Return 1
      Else
        Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
      End If
    End Get
  End Property
  Public ReadOnly Property [AcademicYear_AcademicYearNo_Label] As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("AcademicYear_AcademicYearNo", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property [AcademicYear_AcademicYearNo_Visible] As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          ' Set value to return
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          ' Set value to return
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' A year number of 0 is treated as empty and hidden in Detail mode. Other modes still
            ' show it.
            If Me.AcademicYear_AcademicYearNo = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  <VSEditor("tblAcademicYear", "DefaultFirstSession")>
  Public ReadOnly Property [AcademicYear_DefaultFirstSession] As Date
    Get
      If IsDesignMode = True Then
        Return "01-Jan-2000"
      Else
        Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
      End If
    End Get
  End Property
  Public ReadOnly Property [AcademicYear_DefaultFirstSession_Formatted] As String
    Get
      Dim _Result As String = ""
      If UserGetFormattedValue("AcademicYear_DefaultFirstSession", _Result) = False Then
        ' Unless user code formats it, the date is formatted with CurrentUICulture, not the
        ' CurrentCulture that TravelDistance_Formatted uses implicitly. The month abbreviation
        ' from the "dd-MMM-yy" pattern therefore follows the UI language.
        _Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property [AcademicYear_DefaultFirstSession_Label] As String
    Get
      Dim _Result As String = ""
      ' The user hook is keyed with the AcademicYear_ prefix, but the language fallback uses the
      ' bare "DefaultFirstSession" key, which other entities can share.
      If UserGetLabelDsc("AcademicYear_DefaultFirstSession", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
      End If
      Return _Result
    End Get
  End Property
#End Region

#End Region

End Class
