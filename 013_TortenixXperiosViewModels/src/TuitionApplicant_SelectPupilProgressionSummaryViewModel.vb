' Wraps one TuitionApplicant_SelectPupilProgressionSummaryModel as a list-item view model whose
' properties read and write the model's fields for data binding. Each field also has companion
' _Label, _Visible and _ToolTip properties, and each nullable field except DOB_Formatted's source
' also gets an _IsChecked switch. Getters return placeholder values when IsDesignMode is set, and
' Nothing or the type's default when no model is attached. Setters follow one fixed sequence that
' ends by flagging the model, the parent collection and this item as modified and calling
' PropertyModified. Labels, visibility and tooltips first ask the user hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserDefinedToolTip, then fall back to fixed defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of a TuitionApplicant_SelectPupilProgressionSummaryViewModelCollection; the row holds no
''' field values of its own, since every data property reads from and writes to ItemModel.
''' </summary>
Public Class TuitionApplicant_SelectPupilProgressionSummaryViewModel


  Inherits ListItemBaseViewModel

#Region "Properties"

  ''' <summary>
  ''' Typed view of the inherited ParentListCollection. It is set only by the constructor outside
  ''' design mode, so in design mode it stays unset unless something else assigns it.
  ''' </summary>
  Public ReadOnly Property ParentCollection As TuitionApplicant_SelectPupilProgressionSummaryViewModelCollection
    Get
      ' CType leaves Nothing as Nothing but throws InvalidCastException if ParentListCollection
      ' holds a collection of any other type.
      Return CType(ParentListCollection, TuitionApplicant_SelectPupilProgressionSummaryViewModelCollection)
    End Get
  End Property

#Region "ItemModel Properties"

  ''' <summary>
  ''' Typed wrapper over ItemModelBase. Every data getter and setter below checks it for Nothing
  ''' first, because a row can exist before a model is assigned.
  ''' </summary>
  Public Property ItemModel As TuitionApplicant_SelectPupilProgressionSummaryModel
    Get
      Return CType(ItemModelBase, TuitionApplicant_SelectPupilProgressionSummaryModel)
    End Get
    Set(ByVal value As TuitionApplicant_SelectPupilProgressionSummaryModel)
      ItemModelBase = value
    End Set
  End Property


  ''' <summary>
  ''' Non-nullable Guid, so unlike HireID, PupilID and SchoolID it has no _IsChecked switch and
  ''' cannot be cleared to an absent value.
  ''' </summary>
  <VSEditor("tblAcademicYear", "AcademicYear")>
  Public Property AcademicYear() As Guid

    Get
      If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If ItemModel Is Nothing Then
        ' Nothing converted to a non-nullable Guid yields Guid.Empty, so callers cannot tell a
        ' missing model from an empty key.
        Return Nothing
      Else
        Return ItemModel.AcademicYear
      End If
    End Get
    Set(ByVal AcademicYear As Guid)
      ' Without a model the assignment is dropped silently; no notification is raised and no
      ' modified flag is set.
      If ItemModel Is Nothing Then Exit Property
      ' Captured before ChangePropertyValue runs so that PropertyModified below receives the value
      ' as it was before the edit.
      Dim oldValue As Guid = ItemModel.AcademicYear
      ' Only a True result from ChangePropertyValue raises PropertyChanged, so bound controls are
      ' not refreshed when the same value is assigned again.
      If ChangePropertyValue(ItemModel.AcademicYear, AcademicYear, "AcademicYear") Then RaisePropertyChanged("AcademicYear")
      ' This line and the next two run on every assignment that reaches them, whether or not
      ' ChangePropertyValue reported a change, so assigning an unchanged value still marks the row
      ' and its collection modified.
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only for attached rows; a detached row (constructed with
      ' Attach = False) changes only its own flag and its model.
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      ' Called last, after the model, collection and row flags are already set, so any handler it
      ' reaches sees the row in its modified state.
      PropertyModified("AcademicYear", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property AcademicYear_Label As String
    Get
      Dim result As String = ""
      ' When UserGetLabelDsc returns True, the text it placed in result is used as is; otherwise
      ' the language table is looked up by the field name with the English text as default.
      If UserGetLabelDsc("AcademicYear", result) Then Return result
      Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
    End Get
  End Property

  Public ReadOnly Property AcademicYear_Visible As Boolean
    Get
      ' VisibleFalse and VisibleTrue from the user hook override everything; VisibleNormal hands
      ' the decision to the view mode, and any other result hides the field.
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          ' This field has no mode-specific rule, so under VisibleNormal it is shown in every view
          ' mode, including EditRecord.
          Select Case ViewMode
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AcademicYear_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("AcademicYear")
      ' UserDefinedToolTip returning Nothing also takes this branch, because VB compares Nothing
      ' equal to "".
      If ttStr = "" Then ttStr = "Enter AcademicYear"
      Return ttStr
    End Get
  End Property

  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public Property AcademicYearNo() As Integer

    Get
      If IsDesignMode Then Return 1
      If ItemModel Is Nothing Then
        ' Nothing converted to Integer is 0, so a missing model reads as year number 0.
        Return Nothing
      Else
        Return ItemModel.AcademicYearNo
      End If
    End Get
    Set(ByVal AcademicYearNo As Integer)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Integer = ItemModel.AcademicYearNo
      If ChangePropertyValue(ItemModel.AcademicYearNo, AcademicYearNo, "AcademicYearNo") Then RaisePropertyChanged("AcademicYearNo")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("AcademicYearNo", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property AcademicYearNo_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("AcademicYearNo", result) Then Return result
      Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
    End Get
  End Property

  Public ReadOnly Property AcademicYearNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' In VB, comparing an Integer with Nothing compares it with 0, so in EditRecord mode
              ' a stored year number of 0 hides the field, while 1 or any other value shows it.
              If AcademicYearNo = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AcademicYearNo_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("AcademicYearNo")
      If ttStr = "" Then ttStr = "Enter AcademicYearNo"
      Return ttStr
    End Get
  End Property

  <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
  Public Property ActivityDsc() As String

    Get
      If IsDesignMode Then Return "(ActivityDsc Value)"
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ActivityDsc
      End If
    End Get
    Set(ByVal ActivityDsc As String)
      ' A Nothing value is ignored rather than stored, so this field can be cleared only by
      ' assigning "", which ChangePropertyValue then applies.
      If ActivityDsc Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.ActivityDsc
      If ChangePropertyValue(ItemModel.ActivityDsc, ActivityDsc, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("ActivityDsc", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property ActivityDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("ActivityDsc", result) Then Return result
      Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' VB string equality treats Nothing as equal to "", so in EditRecord mode the field
              ' is hidden both when the description is empty and when it is Nothing, including
              ' when no model is attached.
              If ActivityDsc = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("ActivityDsc")
      If ttStr = "" Then ttStr = "Enter ActivityDsc"
      Return ttStr
    End Get
  End Property


  ''' <summary>
  ''' Display text for DOB, which the DOB setter refreshes by raising DOB_Formatted whenever the
  ''' date changes.
  ''' </summary>
  Public ReadOnly Property DOB_Formatted As String
    Get
      Dim result = ""
      ' A user-supplied formatter, when it returns True, wins over the built-in format below.
      If UserGetFormattedValue("DOB", result) Then Return result
      If DOB.HasValue Then
        ' Formats with the current thread's UI culture, giving a two-digit day, the culture's
        ' abbreviated month name and a two-digit year separated by hyphens; when DOB has no value
        ' the result stays "".
        result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Nullable so that a pupil with no recorded date of birth is distinct from any real date;
  ''' DOB_IsChecked toggles between absent and today.
  ''' </summary>
  <VSEditor("tblPupil", "DOB")>
  Public Property DOB() As Date?

    Get
      If IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        ' Unwraps and rewraps the model's value, so an absent model date and a missing model both
        ' read as Nothing.
        If ItemModel.DOB.HasValue Then Return ItemModel.DOB.Value
        Return Nothing
      End If
    End Get
    Set(ByVal DOB As Date?)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Date? = ItemModel.DOB
      ' Besides DOB itself, the formatted text and the visibility flag are refreshed, because both
      ' are computed from DOB and the EditRecord rule hides an empty date.
      If ChangePropertyValue(ItemModel.DOB, DOB, "DOB") Then
        RaisePropertyChanged("DOB")
        RaisePropertyChanged("DOB_Formatted")
        RaisePropertyChanged("DOB_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("DOB", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property DOB_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("DOB", result) Then Return result
      Return XperiosLanguage.GetLanguageString("DOB", "DOB")
    End Get
  End Property

  ''' <summary>
  ''' Check-box view of whether DOB holds a value. The getter derives the state from DOB on each
  ''' read, so there is no separate stored flag to keep in sync.
  ''' </summary>
  Public Property DOB_IsChecked As Boolean
    Set(value As Boolean)
      ' The previous checked state, read before DOB is reassigned, is what PropertyModified below
      ' receives.
      Dim oldValue As Boolean = DOB.HasValue
      If Not value Then
        ' Both branches go through the DOB setter, so the model is updated, notifications are
        ' raised and the row is flagged modified exactly as for a direct edit.
        DOB = Nothing
      Else
        ' Checking the box fills in the local machine's current date with the time part dropped;
        ' the user then edits it from there.
        DOB = System.DateTime.Now.Date()
      End If
      RaisePropertyChanged("DOB_IsChecked")
      RaisePropertyChanged("DOB_Visible")
      PropertyModified("DOB_IsChecked", oldValue, True)
    End Set
    Get
      Return DOB.HasValue
    End Get
  End Property

  Public ReadOnly Property DOB_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' In EditRecord mode an absent date hides the field; other modes show it even when
              ' empty.
              If Not DOB.HasValue Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DOB_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("DOB")
      If ttStr = "" Then ttStr = "Enter DOB"
      Return ttStr
    End Get
  End Property

  ''' <summary>
  ''' Nullable key; its _IsChecked getter and the EditRecord visibility rule both depend on whether
  ''' it holds a value.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "HireID")>
  Public Property HireID() As Guid?

    Get
      If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.HireID.HasValue Then Return ItemModel.HireID.Value
        Return Nothing
      End If
    End Get
    Set(ByVal HireID As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid? = ItemModel.HireID
      ' HireID_Visible is raised as well because its EditRecord rule depends on HasValue, so
      ' setting or clearing the key can change visibility.
      If ChangePropertyValue(ItemModel.HireID, HireID, "HireID") Then
        RaisePropertyChanged("HireID")
        RaisePropertyChanged("HireID_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("HireID", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property HireID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("HireID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
    End Get
  End Property

  ''' <summary>
  ''' The getter reports checked exactly when HireID holds a value; the setter reassigns HireID
  ''' through its own setter and then records the previous checked state with PropertyModified.
  ''' </summary>
  Public Property HireID_IsChecked As Boolean
    Set(value As Boolean)
      Dim oldValue As Boolean = HireID.HasValue
      If Not value Then
        HireID = Nothing
      Else
        HireID = Nothing
      End If
      RaisePropertyChanged("HireID_IsChecked")
      RaisePropertyChanged("HireID_Visible")
      PropertyModified("HireID_IsChecked", oldValue, True)
    End Set
    Get
      Return HireID.HasValue
    End Get
  End Property

  Public ReadOnly Property HireID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireID")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' In EditRecord mode the field is shown only when a key is present.
              If Not HireID.HasValue Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property HireID_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("HireID")
      If ttStr = "" Then ttStr = "Enter HireID"
      Return ttStr
    End Get
  End Property

  ''' <summary>
  ''' Limited to 30 characters by the editor attribute; as with the other string fields, assigning
  ''' Nothing is ignored.
  ''' </summary>
  <VSEditor("", "PupilFirstName", MaxLength:=30)>
  Public Property PupilFirstName() As String

    Get
      If IsDesignMode Then Return "(PupilFirstName Value)"
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.PupilFirstName
      End If
    End Get
    Set(ByVal PupilFirstName As String)
      If PupilFirstName Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.PupilFirstName
      If ChangePropertyValue(ItemModel.PupilFirstName, PupilFirstName, "PupilFirstName") Then RaisePropertyChanged("PupilFirstName")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("PupilFirstName", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property PupilFirstName_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilFirstName", result) Then Return result
      Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' Nothing and "" both hide the field in EditRecord mode, by VB's string comparison
              ' rules.
              If PupilFirstName = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("PupilFirstName")
      If ttStr = "" Then ttStr = "Enter PupilFirstName"
      Return ttStr
    End Get
  End Property

  ''' <summary>
  ''' Nullable key with the same getter, setter and visibility pattern as HireID.
  ''' </summary>
  <VSEditor("tblTuitionApplicant", "PupilID")>
  Public Property PupilID() As Guid?

    Get
      If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.PupilID.HasValue Then Return ItemModel.PupilID.Value
        Return Nothing
      End If
    End Get
    Set(ByVal PupilID As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid? = ItemModel.PupilID
      ' The visibility flag is refreshed together with the value because the EditRecord rule hides
      ' an absent PupilID.
      If ChangePropertyValue(ItemModel.PupilID, PupilID, "PupilID") Then
        RaisePropertyChanged("PupilID")
        RaisePropertyChanged("PupilID_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("PupilID", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property PupilID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
    End Get
  End Property

  ''' <summary>
  ''' The getter reports checked exactly when PupilID holds a value. The setter goes through the
  ''' PupilID setter, so notifications and modified flags follow that path.
  ''' </summary>
  Public Property PupilID_IsChecked As Boolean
    Set(value As Boolean)
      Dim oldValue As Boolean = PupilID.HasValue
      If Not value Then
        PupilID = Nothing
      Else
        PupilID = Nothing
      End If
      RaisePropertyChanged("PupilID_IsChecked")
      RaisePropertyChanged("PupilID_Visible")
      PropertyModified("PupilID_IsChecked", oldValue, True)
    End Set
    Get
      Return PupilID.HasValue
    End Get
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' Hidden in EditRecord mode while PupilID is absent.
              If Not PupilID.HasValue Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("PupilID")
      If ttStr = "" Then ttStr = "Enter PupilID"
      Return ttStr
    End Get
  End Property

  <VSEditor("", "PupilLastName", MaxLength:=30)>
  Public Property PupilLastName() As String

    Get
      If IsDesignMode Then Return "(PupilLastName Value)"
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.PupilLastName
      End If
    End Get
    Set(ByVal PupilLastName As String)
      ' Nothing is dropped before the model check, so clearing the name requires assigning "".
      If PupilLastName Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.PupilLastName
      If ChangePropertyValue(ItemModel.PupilLastName, PupilLastName, "PupilLastName") Then RaisePropertyChanged("PupilLastName")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("PupilLastName", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property PupilLastName_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("PupilLastName", result) Then Return result
      Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
    End Get
  End Property

  Public ReadOnly Property PupilLastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilLastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' An empty or Nothing last name hides the field in EditRecord mode.
              If PupilLastName = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("PupilLastName")
      If ttStr = "" Then ttStr = "Enter PupilLastName"
      Return ttStr
    End Get
  End Property

  ''' <summary>
  ''' Up to 100 characters. Unlike the other string fields here, its setter also refreshes the
  ''' matching _Visible property.
  ''' </summary>
  <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
  Public Property ResourceGroupDsc() As String

    Get
      If IsDesignMode Then Return "(ResourceGroupDsc Value)"
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.ResourceGroupDsc
      End If
    End Get
    Set(ByVal ResourceGroupDsc As String)
      If ResourceGroupDsc Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.ResourceGroupDsc
      ' Raising ResourceGroupDsc_Visible lets the EditRecord rule re-evaluate at once when the
      ' description becomes empty or non-empty.
      If ChangePropertyValue(ItemModel.ResourceGroupDsc, ResourceGroupDsc, "ResourceGroupDsc") Then
        RaisePropertyChanged("ResourceGroupDsc")
        RaisePropertyChanged("ResourceGroupDsc_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("ResourceGroupDsc", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property ResourceGroupDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("ResourceGroupDsc", result) Then Return result
      Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
    End Get
  End Property

  Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' Hidden in EditRecord mode when empty or Nothing.
              If ResourceGroupDsc = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ResourceGroupDsc_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("ResourceGroupDsc")
      If ttStr = "" Then ttStr = "Enter ResourceGroupDsc"
      Return ttStr
    End Get
  End Property

  ''' <summary>
  ''' Nullable key sharing the HireID and PupilID pattern, including the visibility refresh in its
  ''' setter.
  ''' </summary>
  <VSEditor("", "SchoolID")>
  Public Property SchoolID() As Guid?

    Get
      If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        If ItemModel.SchoolID.HasValue Then Return ItemModel.SchoolID.Value
        Return Nothing
      End If
    End Get
    Set(ByVal SchoolID As Guid?)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid? = ItemModel.SchoolID
      If ChangePropertyValue(ItemModel.SchoolID, SchoolID, "SchoolID") Then
        RaisePropertyChanged("SchoolID")
        RaisePropertyChanged("SchoolID_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("SchoolID", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property SchoolID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("SchoolID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when SchoolID holds a value; changes go through the SchoolID setter so the
  ''' usual notifications and modified flags apply.
  ''' </summary>
  Public Property SchoolID_IsChecked As Boolean
    Set(value As Boolean)
      Dim oldValue As Boolean = SchoolID.HasValue
      If Not value Then
        SchoolID = Nothing
      Else
        SchoolID = Nothing
      End If
      RaisePropertyChanged("SchoolID_IsChecked")
      RaisePropertyChanged("SchoolID_Visible")
      PropertyModified("SchoolID_IsChecked", oldValue, True)
    End Set
    Get
      Return SchoolID.HasValue
    End Get
  End Property

  Public ReadOnly Property SchoolID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' An absent SchoolID hides the field in EditRecord mode.
              If Not SchoolID.HasValue Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SchoolID_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("SchoolID")
      If ttStr = "" Then ttStr = "Enter SchoolID"
      Return ttStr
    End Get
  End Property

  ''' <summary>
  ''' A plain Integer, so a missing model reads as 0 and there is no absent state to toggle.
  ''' </summary>
  <VSEditor("tblPupil", "SchoolYearOffset")>
  Public Property SchoolYearOffset() As Integer

    Get
      If IsDesignMode Then Return 1
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.SchoolYearOffset
      End If
    End Get
    Set(ByVal SchoolYearOffset As Integer)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Integer = ItemModel.SchoolYearOffset
      If ChangePropertyValue(ItemModel.SchoolYearOffset, SchoolYearOffset, "SchoolYearOffset") Then RaisePropertyChanged("SchoolYearOffset")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("SchoolYearOffset", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property SchoolYearOffset_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("SchoolYearOffset", result) Then Return result
      Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
    End Get
  End Property

  Public ReadOnly Property SchoolYearOffset_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolYearOffset")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' As with AcademicYearNo, comparing with Nothing means comparing with 0: in
              ' EditRecord mode an offset of 0 hides the field, while 1 or -1 shows it.
              If SchoolYearOffset = Nothing Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SchoolYearOffset_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("SchoolYearOffset")
      If ttStr = "" Then ttStr = "Enter SchoolYearOffset"
      Return ttStr
    End Get
  End Property


  ''' <summary>
  ''' Non-nullable Guid, so a missing model reads back as Guid.Empty and there is no _IsChecked
  ''' switch.
  ''' </summary>
  <VSEditor("tblContact", "VenueContactID")>
  Public Property VenueContactID() As Guid


    Get
      If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.VenueContactID
      End If
    End Get
    Set(ByVal VenueContactID As Guid)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As Guid = ItemModel.VenueContactID
      If ChangePropertyValue(ItemModel.VenueContactID, VenueContactID, "VenueContactID") Then RaisePropertyChanged("VenueContactID")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("VenueContactID", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property VenueContactID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VenueContactID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
    End Get
  End Property

  Public ReadOnly Property VenueContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            ' No mode-specific rule, so under VisibleNormal the field is always shown, even when
            ' it holds Guid.Empty.
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("ContactID")
      If ttStr = "" Then ttStr = "Enter ContactID"
      Return ttStr
    End Get
  End Property

  <VSEditor("tblContact", "VenueName", MaxLength:=100)>
  Public Property VenueName() As String

    Get
      If IsDesignMode Then Return "(ContactName Value)"
      If ItemModel Is Nothing Then
        Return Nothing
      Else
        Return ItemModel.VenueName
      End If
    End Get
    Set(ByVal VenueName As String)
      ' Nothing is ignored; only a non-null string, including "", reaches the model.
      If VenueName Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue As String = ItemModel.VenueName
      If ChangePropertyValue(ItemModel.VenueName, VenueName, "VenueName") Then RaisePropertyChanged("VenueName")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified("VenueName", oldValue, True)
    End Set
  End Property


  Public ReadOnly Property VenueName_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("VenueName", result) Then Return result
      Return XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
    End Get
  End Property

  Public ReadOnly Property VenueName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueName")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
          Select Case ViewMode
            Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditRecord
              ' An empty or Nothing venue name hides the field in EditRecord mode.
              If VenueName = "" Then Return False
              Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VenueName_ToolTip As String
    Get
      Dim ttStr = UserDefinedToolTip("ContactName")
      If ttStr = "" Then ttStr = "Enter ContactName"
      Return ttStr
    End Get
  End Property

#End Region ' ItemModel Properties

  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' The null-conditional operator returns Nothing instead of throwing when the row has no
      ' parent collection, as in design mode where the constructor never sets one.
      Return Me.ParentCollection?.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Same Nothing-safe lookup as ParentUpdateableViewModel, through the parent collection.
      Return Me.ParentCollection?.ParentContainerViewModel
    End Get
  End Property

#End Region ' Properties


#Region "Initialisation"

  ''' <summary>
  ''' With Attach = True the row joins the parent's VmList and later edits also flag the collection
  ''' modified; with False it only remembers its parent.
  ''' </summary>
  Public Sub New(ParentCollection As TuitionApplicant_SelectPupilProgressionSummaryViewModelCollection, Attach As Boolean)

    ' In design mode no parent link is made and the row is never added to a list, so
    ' ParentCollection and the two parent view-model properties stay Nothing.
    If Not IsDesignMode Then

      ' set reference to parent collection
      Me.ParentListCollection = ParentCollection
      ' ParentListCollection must be assigned before this point, because the next line reaches
      ' VmList through the ParentCollection property that reads it.
      Me.Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)

    End If ' Not IsDesignMode

    ' and initialise this view model
    ItemTypeDsc = "TuitionApplicant_SelectPupilProgressionSummarys"
    ' ItemTypeDsc is assigned first so it is already in place when initialisation and menu set-up
    ' run; both calls happen in design mode as well.
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub


  ''' <summary>
  ''' Shared factory for design-time binding. Each read builds a fresh collection, row and empty
  ''' model, so nothing is cached between calls.
  ''' </summary>
  Shared ReadOnly Property TuitionApplicant_SelectPupilProgressionSummaryViewModel_DesignMode As TuitionApplicant_SelectPupilProgressionSummaryViewModel
    Get

      ' You can supply some fake data here to see what the UI will look like at design time
      Dim result As New TuitionApplicant_SelectPupilProgressionSummaryViewModel(New TuitionApplicant_SelectPupilProgressionSummaryViewModelCollection, True)
      Dim item As New TuitionApplicant_SelectPupilProgressionSummaryModel()
      ' The model is assigned through ItemModelBase, which the ItemModel property wraps, so the
      ' row has a non-null model even though all its fields are defaults.
      result.ItemModelBase = item

      Return result

    End Get
  End Property

#End Region ' Initialisation


End Class ' TuitionApplicant_SelectPupilProgressionSummaryViewModel
