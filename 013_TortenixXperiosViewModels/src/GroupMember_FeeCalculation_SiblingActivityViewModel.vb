' Presents sibling-activity fee-calculation models as a bindable list. The collection turns each
' model into an item view model, and each item exposes the model's fields with a label, tooltip
' and visibility per field, plus display text for dates. An attached item adds itself to the list
' in its own constructor, so LoadListAsync relies on passing True to fill VmList. Every field
' getter and setter goes through ItemModel, which must be assigned before reads return data or
' writes take effect. User hooks for labels, tooltips, formatting and visibility are consulted
' first, with language strings and view-mode rules as fallbacks.
Imports Tortenix.Xperios.Core

#Region "Collection & list level code - not editable"
''' <summary>
''' ViewModel list class for the GroupMember_FeeCalculation_SiblingActivities Model.
''' </summary>
Public Class GroupMember_FeeCalculation_SiblingActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_FeeCalculation_SiblingActivityViewModel)

  ''' <summary>
  ''' Parameterless form; marks the collection as not a dependency view model before
  ''' InitialiseViewModel is called.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    MyBase.IsDependancyViewModel = False

    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Used when the list belongs to other view models: the root and parent are set before
  ''' InitialiseViewModel is called, and unlike the parameterless form this leaves
  ''' IsDependancyViewModel as the base sets it.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
    MyBase.SetRootViewModel(RootViewModel)
    MyBase.ParentViewModel = ParentViewModel
    MyBase.ComplexViewModel = False

    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Replaces the list contents. The loop never adds to VmList itself; the item constructor with
  ''' Attach True appends each record, so records appear in model order. Each data load is awaited
  ''' before the next record is built, so loading is sequential. An empty ModelList leaves VmList
  ''' empty but still raises the change notice and the refresh.
  ''' </summary>
  Protected Friend Async Function LoadListAsync(ModelList As List(Of Models.GroupMember_FeeCalculation_SiblingActivityModel)) As Task
    Me.VmList.Clear()

    For Each ModelRecord As Models.GroupMember_FeeCalculation_SiblingActivityModel In ModelList
      Dim NewRecord As New GroupMember_FeeCalculation_SiblingActivityViewModel(Me, True) With {.ItemModel = ModelRecord}
      Await NewRecord.InitialiseDataloadAsync()
    Next

    ' Raised once, after every record has been built and loaded; the refresh that follows makes
    ' the first record current.
    RaisePropertyChanged(NameOf(Me.VmList))

    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function

End Class
#End Region

''' <summary>
''' One row of the sibling-activity list. Each bound field comes as a set: the value itself (read
''' and written through ItemModel), a _Label, a _Visible and a _ToolTip, and for dates also a
''' _Formatted text.
''' </summary>
Public Class GroupMember_FeeCalculation_SiblingActivityViewModel
  Inherits ListItemBaseViewModel

  Public Sub New(ParentCollection As GroupMember_FeeCalculation_SiblingActivityViewModelCollection, Attach As Boolean)
    MyBase.New()
    ' In design mode no parent is linked and the item is not added to any list, so
    ' ParentCollection stays unset; the type description and InitialiseViewModel still run.
    If Not Bootstrapper.IsDesignMode Then
      MyBase.ParentListCollection = ParentCollection
      MyBase.Attached = Attach

      ' This is how LoadListAsync fills VmList; an item built with Attach False is linked to its
      ' collection but not listed in it.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    MyBase.ItemTypeDsc = "GroupMember_FeeCalculation_SiblingActivitys"

    Me.InitialiseViewModel()
  End Sub
  '
  '   Used to define the Collection type, that this resides in
  '
  Public ReadOnly Property ParentCollection As GroupMember_FeeCalculation_SiblingActivityViewModelCollection
    Get
      ' Narrows the base reference to the concrete collection type; it is Nothing for items built
      ' in design mode.
      Return MyBase.ParentListCollection
    End Get
  End Property
  '
  '   Used to define the ModelType of the Viewmodel
  '
  Public Property ItemModel As Models.GroupMember_FeeCalculation_SiblingActivityModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(Value As Models.GroupMember_FeeCalculation_SiblingActivityModel)
      ' Every field property below reads and writes through this model, so assigning a different
      ' model changes what all their getters return.
      MyBase.ItemModelBase = Value
    End Set
  End Property

#Region "Standard Properties"
  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public Property AcademicYearNo As Integer
    Get
      ' Design mode gets a fixed sample value of 1; outside it, 0 is returned when no model is
      ' attached.
      If Bootstrapper.IsDesignMode Then Return 1
      If Me.ItemModel Is Nothing Then
        Return 0
      Else
        Return Me.ItemModel.AcademicYearNo
      End If

    End Get
    Set(Value As Integer)
      ' Writes are dropped silently when no model is attached, and the change notice fires only
      ' when ChangePropertyValue returns True.
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.AcademicYearNo, Value, NameOf(Me.AcademicYearNo)) Then
        Me.RaisePropertyChanged(NameOf(Me.AcademicYearNo))
      End If

    End Set
  End Property
  Public ReadOnly Property AcademicYearNo_Label As String
    Get
      Dim Result As String = ""
      ' A label supplied by UserGetLabelDsc wins; otherwise the language lookup uses the field
      ' name as key, with the English caption as fallback text.
      If Not UserGetLabelDsc("AcademicYearNo", Result) Then Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      Return Result
    End Get
  End Property
  Public ReadOnly Property AcademicYearNo_Visible As Boolean
    Get
      ' An explicit Hide or Show from the user hook decides outright. With Notspecified, only
      ' Design view mode can hide the field, and then only when it holds 0: AcademicYearNo 0
      ' hides, 2 shows. Every other view mode shows it, and any other hook result hides it.
      Select Case UserCodeCheckVisibility("AcademicYearNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              If Me.AcademicYearNo = 0 Then 'Value Type
                Return False 'We are setting any value types with a value of 0 to false
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property AcademicYearNo_ToolTip As String
    Get
      ' An empty string from UserDefinedToolTip means there is no override, so the language string
      ' keyed with the _ToolTip suffix is used instead.
      Dim Result As String = UserDefinedToolTip("AcademicYearNo")
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
      Return Result
    End Get
  End Property
  <VSEditor("", "Debtor")>
  Public Property Debtor As System.Nullable(Of Guid)
    Get
      ' Design mode gets a fixed placeholder Guid; outside it, a missing model and a missing value
      ' both give Nothing.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.Debtor.HasValue Then
          Return Me.ItemModel.Debtor
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If

    End Get
    Set(Value As System.Nullable(Of Guid))
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.Debtor, Value, NameOf(Me.Debtor)) Then
        Me.RaisePropertyChanged(NameOf(Me.Debtor))
      End If

    End Set
  End Property
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("Debtor", Result) Then Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      Return Result
    End Get
  End Property
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              ' Nullable fields use Nothing instead of 0 as the empty test for hiding in Design
              ' view mode.
              If Me.Debtor Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("Debtor")
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
      Return Result
    End Get
  End Property
  Public ReadOnly Property EnteredDate_Formatted As String
    Get
      Dim Result As String = ""
      ' A result from UserGetFormattedValue takes precedence. Otherwise a set date is shown as
      ' two-digit day, abbreviated month name and two-digit year in the current UI culture, for
      ' example 05-Mar-24 under an English culture. A missing date gives an empty string.
      If Not UserGetFormattedValue("EnteredDate", Result) Then
        If Me.EnteredDate IsNot Nothing Then
          Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EnteredDate)
        End If
      End If
      Return Result
    End Get
  End Property
  <VSEditor("", "EnteredDate")>
  Public Property EnteredDate As System.Nullable(Of DateTime)
    Get
      ' Design mode returns a fixed sample date; CDate parses the string using the current
      ' culture.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.EnteredDate.HasValue Then
          Return Me.ItemModel.EnteredDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If

    End Get
    Set(Value As System.Nullable(Of DateTime))
      ' Nothing is passed to ChangePropertyValue like any other value, so clearing the date goes
      ' through the same guarded write.
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.EnteredDate, Value, NameOf(Me.EnteredDate)) Then
        Me.RaisePropertyChanged(NameOf(Me.EnteredDate))
                ' EnteredDate_Formatted is derived from this value, so its notice must follow, or
                ' the bound display text would keep showing the old date.
                Me.RaisePropertyChanged(NameOf(Me.EnteredDate_Formatted))
      End If

    End Set
  End Property
  Public ReadOnly Property EnteredDate_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("EnteredDate", Result) Then Result = XperiosLanguage.GetLanguageString("EnteredDate", "Entered Date")
      Return Result
    End Get
  End Property
  Public ReadOnly Property EnteredDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EnteredDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              If Me.EnteredDate Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property EnteredDate_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("EnteredDate")
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("EnteredDate_ToolTip", "Enter Entered Date")
      Return Result
    End Get
  End Property
  <VSEditor("", "PupilID")>
  Public Property PupilID As System.Nullable(Of Guid)
    Get
      ' Same pattern as Debtor: a placeholder Guid in design mode, otherwise the model's value or
      ' Nothing.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.PupilID.HasValue Then
          Return Me.ItemModel.PupilID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If

    End Get
    Set(Value As System.Nullable(Of Guid))
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.PupilID, Value, NameOf(Me.PupilID)) Then
        Me.RaisePropertyChanged(NameOf(Me.PupilID))
      End If

    End Set
  End Property
  Public ReadOnly Property PupilID_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("PupilID", Result) Then Result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      Return Result
    End Get
  End Property
  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              ' An unset PupilID hides the field only in Design view mode; other modes show it
              ' regardless.
              If Me.PupilID Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("PupilID")
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
      Return Result
    End Get
  End Property
  <VSEditor("", "SiblingActivity")>
  Public Property SiblingActivity As Long
    Get
      ' SiblingActivity is a Long but follows the same pattern as the Integer fields: 1 in design
      ' mode and 0 with no model.
      If Bootstrapper.IsDesignMode Then Return 1
      If Me.ItemModel Is Nothing Then
        Return 0
      Else
        Return Me.ItemModel.SiblingActivity
      End If

    End Get
    Set(Value As Long)
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.SiblingActivity, Value, NameOf(Me.SiblingActivity)) Then
        Me.RaisePropertyChanged(NameOf(Me.SiblingActivity))
      End If

    End Set
  End Property
  Public ReadOnly Property SiblingActivity_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("SiblingActivity", Result) Then Result = XperiosLanguage.GetLanguageString("SiblingActivity", "Sibling Activity")
      Return Result
    End Get
  End Property
  Public ReadOnly Property SiblingActivity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SiblingActivity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              ' A SiblingActivity of 0 counts as empty, so it is hidden in Design view mode; any
              ' other number shows it.
              If Me.SiblingActivity = 0 Then 'Value Type
                Return False 'We are setting any value types with a value of 0 to false
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property SiblingActivity_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("SiblingActivity")
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("SiblingActivity_ToolTip", "Enter Sibling Activity")
      Return Result
    End Get
  End Property
  <VSEditor("", "StartAcademicYearMonth")>
  Public Property StartAcademicYearMonth As Integer
    Get
      ' Returning 0 with no model also makes StartAcademicYearMonth_Visible hide the field in
      ' Design view mode.
      If Bootstrapper.IsDesignMode Then Return 1
      If Me.ItemModel Is Nothing Then
        Return 0
      Else
        Return Me.ItemModel.StartAcademicYearMonth
      End If

    End Get
    Set(Value As Integer)
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.StartAcademicYearMonth, Value, NameOf(Me.StartAcademicYearMonth)) Then
        Me.RaisePropertyChanged(NameOf(Me.StartAcademicYearMonth))
      End If

    End Set
  End Property
  Public ReadOnly Property StartAcademicYearMonth_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("StartAcademicYearMonth", Result) Then Result = XperiosLanguage.GetLanguageString("StartAcademicYearMonth", "Start Academic Year Month")
      Return Result
    End Get
  End Property
  Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartAcademicYearMonth")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              If Me.StartAcademicYearMonth = 0 Then 'Value Type
                Return False 'We are setting any value types with a value of 0 to false
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property StartAcademicYearMonth_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("StartAcademicYearMonth")
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("StartAcademicYearMonth_ToolTip", "Enter Start Academic Year Month")
      Return Result
    End Get
  End Property
  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim Result As String = ""
      ' Same rule as EnteredDate_Formatted, applied to StartDate: user formatter first, then the
      ' short day-month-year pattern, else empty.
      If Not UserGetFormattedValue("StartDate", Result) Then
        If Me.StartDate IsNot Nothing Then
          Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
        End If
      End If
      Return Result
    End Get
  End Property
  <VSEditor("", "StartDate")>
  Public Property StartDate As System.Nullable(Of DateTime)
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.StartDate.HasValue Then
          Return Me.ItemModel.StartDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If

    End Get
    Set(Value As System.Nullable(Of DateTime))
      If Not Me.ItemModel Is Nothing AndAlso ChangePropertyValue(Me.ItemModel.StartDate, Value, NameOf(Me.StartDate)) Then
        Me.RaisePropertyChanged(NameOf(Me.StartDate))
                ' Paired notice for the derived StartDate_Formatted text, which would otherwise
                ' not refresh in bound views.
                Me.RaisePropertyChanged(NameOf(Me.StartDate_Formatted))
      End If

    End Set
  End Property
  Public ReadOnly Property StartDate_Label As String
    Get
      Dim Result As String = ""
      If Not UserGetLabelDsc("StartDate", Result) Then Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      Return Result
    End Get
  End Property
  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case MyBase.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Design
              ' StartDate hides in Design view mode only when it is unset.
              If Me.StartDate Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("StartDate")
      ' With no user tooltip, the StartDate_ToolTip language key is used, with the English prompt
      ' as fallback.
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
      Return Result
    End Get
  End Property
#End Region


End Class
