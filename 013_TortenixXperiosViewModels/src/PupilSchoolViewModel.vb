' Wraps a pupil-school record model as a bindable list item, exposing its stored columns and
' read-only pupil details taken from a related pupil lookup. Each column getter returns a
' placeholder in design mode, otherwise reads ItemModel when one is set and falls back to the
' LKPupilSchoolViewModel lookup. Each column setter writes through ChangePropertyValue, raises
' change notifications, then flags the model, the item and, when attached, the parent collection
' as modified before passing the old value to PropertyModified. Most columns also have _Label,
' _ToolTip and _Visible companions that prefer user-defined overrides and fall back to language
' strings or view-mode rules.
#Region " Imports "

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

#End Region

Partial Public Class PupilSchoolViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Private fields "
  Private m_PupilID_PupilLK As LKPupilViewModel
  Private m_SchoolID_SchoolLK As LKSchoolViewModel
  Private m_PupilSchoolType As PupilSchoolType
#End Region

#Region " ParentCollection "
  ''' <summary>
  ''' Typed view of the base ParentListCollection; it is Nothing for an item built without a
  ''' collection, and DirectCast throws if the base slot holds another collection type.
  ''' </summary>
  Public ReadOnly Property ParentCollection As PupilSchoolViewModelCollection
    Get
      Return DirectCast(Me.ParentListCollection, PupilSchoolViewModelCollection)
    End Get
  End Property
#End Region

#Region " Public Properties  "
  ''' <summary>
  ''' Typed access to the base model slot; setters in this class do nothing while it is Nothing, and
  ''' getters then fall back to the lookup view model.
  ''' </summary>
  Public Property ItemModel As Models.PupilSchoolModel
    Get
      Return DirectCast(MyBase.ItemModelBase, Models.PupilSchoolModel)
    End Get
    Set(value As Models.PupilSchoolModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

#End Region

#Region " Other field(s) "

  ''' <summary>
  ''' Getter order matters: design placeholder first, then the item model, then the lookup; if
  ''' neither model nor lookup exists, the getter ends without a Return and yields Nothing.
  ''' </summary>
  <VSEditor("tblPupilSchool", "EducationEstablishment", MaxLength:=128)>
  Public Property EducationEstablishment As String
    Get
      'If Design then return some text to help
      If Bootstrapper.IsDesignMode Then
        Return "(EducationEstablishment Value)"
      End If

      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.EducationEstablishment
      End If

      If Me.LKPupilSchoolViewModel IsNot Nothing Then
        Return Me.LKPupilSchoolViewModel.GetValue(Of String)("EducationEstablishment")
      End If

    End Get
    Set(value As String)

      'If Design then don't change the value
      If value Is Nothing OrElse Me.ItemModel Is Nothing Then
        ' A Nothing value is ignored rather than stored, so this column cannot be set to Nothing
        ' through the property, though an empty string can still be assigned.
        Exit Property
      End If

      'Get current value
      Dim Old = Me.ItemModel.EducationEstablishment

      'Set property value
      If Me.ChangePropertyValue(Of String)(Me.ItemModel.EducationEstablishment, value, "EducationEstablishment") Then
        ' Notification is raised only when ChangePropertyValue reports that the stored value
        ' actually changed.
        RaisePropertyChanged("EducationEstablishment")
      End If
      ' The model, the item and, if attached, the collection are flagged modified even when the
      ' value was unchanged, so assigning the same value still marks the record dirty.
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ' Only attached items push the dirty flag up, since a detached item's ParentCollection may
        ' be Nothing and does not list this item.
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      ' Passes the value captured before ChangePropertyValue ran, which is why Old must be read
      ' before the write.
      PropertyModified(Of String)("EducationEstablishment", Old, True)

    End Set
  End Property
  Public ReadOnly Property EducationEstablishment_Label As String
    Get
      Dim Label As String = ""
      ' UserGetLabelDsc fills Label and returns True when a user caption exists; the empty Then
      ' branch keeps it, otherwise the language string for the key is used with the English text
      ' as fallback.
      If Me.UserGetLabelDsc("EducationEstablishment", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property EducationEstablishment_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("EducationEstablishment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' VB string comparison treats Nothing as equal to "", so a Nothing value also hides
              ' the field in View mode.
              Return Me.EducationEstablishment <> ""
            Case Else
              Return True
          End Select
      End Select

      ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
      ' Notspecified.
      Return False

    End Get
  End Property

  Public ReadOnly Property EducationEstablishment_ToolTip As String
    Get
      Dim Help As String = Me.UserDefinedToolTip("EducationEstablishment")
      ' A user tooltip wins; an empty or Nothing result falls back to the language string, again
      ' with English default text.
      If Help = "" Then Help = XperiosLanguage.GetLanguageString("EducationEstablishment_ToolTip", "Enter Education Establishment")
      Return Help
    End Get
  End Property

  Public ReadOnly Property EndDate_Formatted As String
    Get
      Dim Value As String = ""
      ' UserGetFormattedValue can supply the whole display text; otherwise an unset EndDate gives
      ' "" and a set one is formatted with the current UI culture as two-digit day, abbreviated
      ' month name and two-digit year.
      If Not Me.UserGetFormattedValue("EndDate", Value) Then
        If Me.EndDate.HasValue Then
          Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
        End If
      End If

      Return Value
    End Get
  End Property
  <VSEditor("tblPupilSchool", "EndDate")>
  Public Property EndDate As Date?
    Get
      'If Design then return some text to help
      If Bootstrapper.IsDesignMode Then
        Return "01-Jan-2000"
      End If

      If Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.EndDate.HasValue Then
          Return Me.ItemModel.EndDate
        Else
          Return Nothing
        End If
      End If

      ' With no item model, the value comes from the lookup's "EndDate" entry.
      If Me.LKPupilSchoolViewModel IsNot Nothing Then
        Return Me.LKPupilSchoolViewModel.GetValue(Of Date?)("EndDate")
      End If

    End Get
    Set(value As Date?)

      'If Design then don't change the value
      If Me.ItemModel Is Nothing Then
        Exit Property
      End If

      'Get current value
      Dim Old = Me.ItemModel.EndDate

      'Set property value
      If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.EndDate, value, "EndDate") Then
        ' The formatted text and the View-mode visibility both depend on EndDate, so bindings on
        ' them are refreshed along with the value.
        RaisePropertyChanged("EndDate")
        RaisePropertyChanged("EndDate_Formatted")
        RaisePropertyChanged("EndDate_Visible")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Date?)("EndDate", Old, True)

    End Set
  End Property
  Public ReadOnly Property EndDate_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("EndDate", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("EndDate", "End Date")
      End If
      Return Label
    End Get
  End Property
  ''' <summary>
  ''' Check-box view of whether EndDate is set; the EndDate setter does the storing and dirty
  ''' tracking, after which this property reports its own change.
  ''' </summary>
  Public Property EndDate_IsChecked As Boolean
    Get
      Return Me.EndDate.HasValue
    End Get
    Set(value As Boolean)
      Dim Old As Boolean = Me.EndDate.HasValue
      ' Checking assigns today's date with the time part dropped, replacing any existing end date;
      ' CType(Nothing, Date?) keeps both If branches typed as Date?, so unchecking stores a null
      ' rather than the default Date value.
      Me.EndDate = If(value, System.DateTime.Now.Date, CType(Nothing, Date?))
      RaisePropertyChanged("EndDate_IsChecked")
      RaisePropertyChanged("EndDate_Visible")
      ' Old is the previous HasValue state, recorded separately from the EndDate change the setter
      ' already reported.
      PropertyModified(Of Boolean)("EndDate_IsChecked", Old, True)
    End Set
  End Property

  Public ReadOnly Property EndDate_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("EndDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode the end date is shown only when one is set.
              Return Me.EndDate.HasValue
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property

  Public ReadOnly Property EndDate_ToolTip As String
    Get
      Dim Help As String = Me.UserDefinedToolTip("EndDate")
      If Help = "" Then Help = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
      Return Help
    End Get
  End Property

  <VSEditor("tblPupilSchool", "PupilID")>
  Public Property PupilID As Guid
    Get
      'If Design then return some text to help
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.PupilID
      End If

      ' Guid is a value type, so when neither model nor lookup exists the getter falls through to
      ' the default Guid rather than Nothing.
      If Me.LKPupilSchoolViewModel IsNot Nothing Then
        Return Me.LKPupilSchoolViewModel.GetValue(Of Guid)("PupilID")
      End If

    End Get
    Set(value As Guid)

      'If Design then don't change the value
      If Me.ItemModel Is Nothing Then
        Exit Property
      End If

      'Get current value
      Dim Old = Me.ItemModel.PupilID

      'Set property value
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.PupilID, value, "PupilID") Then
        RaisePropertyChanged("PupilID")
        ' Bindings on the name "PupilID_PupilIDLK" are refreshed together with the key so they
        ' follow the new pupil.
        RaisePropertyChanged("PupilID_PupilIDLK")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Guid)("PupilID", Old, True)

    End Set
  End Property
  Public ReadOnly Property PupilID_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            ' Both view-mode branches return True, so without a user override this key is visible
            ' in every mode, including View.
            Case TortenixCoreEnums.ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim Help As String = Me.UserDefinedToolTip("PupilID")
      If Help = "" Then Help = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
      Return Help
    End Get
  End Property

  <VSEditor("tblPupilSchool", "PupilSchool")>
  Public Property PupilSchool As Guid
    Get
      'If Design then return some text to help
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.PupilSchool
      End If
      If Me.LKPupilSchoolViewModel IsNot Nothing Then
        ' The lookup exposes this key under the name "ID", not "PupilSchool".
        Return Me.LKPupilSchoolViewModel.GetValue(Of Guid)("ID")
      End If
    End Get
    Set(value As Guid)

      'If Design then don't change the value
      If Me.ItemModel Is Nothing Then
        Exit Property
      End If

      'Get current value
      Dim Old = Me.ItemModel.PupilSchool

      'Set property value
      If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.PupilSchool, value, "PupilSchool") Then
        RaisePropertyChanged("PupilSchool")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Guid)("PupilSchool", Old, True)

    End Set
  End Property
  Public ReadOnly Property PupilSchool_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilSchool", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("PupilSchool", "Pupil School")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilSchool_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilSchool")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            ' As with PupilID, both branches return True, so only a user Hide can conceal this
            ' key.
            Case TortenixCoreEnums.ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property

  Public ReadOnly Property PupilSchool_ToolTip As String
    Get
      Dim Help As String = Me.UserDefinedToolTip("PupilSchool")
      If Help = "" Then Help = XperiosLanguage.GetLanguageString("PupilSchool_ToolTip", "Enter Pupil School")
      Return Help
    End Get
  End Property

  <VSEditor("tblPupilSchool", "SchoolID")>
  Public Property SchoolID As Guid?
    Get
      'If Design then return some text to help
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.SchoolID.HasValue Then
          ' A nullable Guid is passed through unchanged; an unset school stays Nothing.
          Return Me.ItemModel.SchoolID
        Else
          Return Nothing
        End If
      End If
      If Me.LKPupilSchoolViewModel IsNot Nothing Then
        Return Me.LKPupilSchoolViewModel.GetValue(Of Guid?)("SchoolID")
      End If
    End Get
    Set(value As Guid?)

      'If Design then don't change the value
      If Me.ItemModel Is Nothing Then
        Exit Property
      End If

      'Get current value
      Dim Old = Me.ItemModel.SchoolID

      'Set property value
      If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.SchoolID, value, "SchoolID") Then
        ' SchoolID_Visible is refreshed because in View mode it depends on whether a school is
        ' set.
        RaisePropertyChanged("SchoolID")
        RaisePropertyChanged("SchoolID_Visible")
        RaisePropertyChanged("SchoolID_SchoolIDLK")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Guid?)("SchoolID", Old, True)

    End Set
  End Property
  Public ReadOnly Property SchoolID_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("SchoolID", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      End If
      Return Label
    End Get
  End Property
  ''' <summary>
  ''' Check-box view of whether a school is assigned.
  ''' </summary>
  Public Property SchoolID_IsChecked As Boolean
    Get
      Return Me.SchoolID.HasValue
    End Get
    Set(value As Boolean)
      Dim Old As Boolean = Me.SchoolID.HasValue
      ' Only unchecking changes the data: False clears SchoolID, while True leaves it as it was,
      ' so checking an empty box still reads back False until a school is assigned through
      ' SchoolID.
      If Not value Then Me.SchoolID = Nothing
      RaisePropertyChanged("SchoolID_IsChecked")
      RaisePropertyChanged("SchoolID_Visible")
      PropertyModified(Of Boolean)("SchoolID_IsChecked", Old, True)
    End Set
  End Property

  Public ReadOnly Property SchoolID_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("SchoolID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In View mode the school is shown only when one is assigned.
              Return Me.SchoolID.HasValue
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property

  Public ReadOnly Property SchoolID_ToolTip As String
    Get
      Dim Help As String = Me.UserDefinedToolTip("SchoolID")
      If Help = "" Then Help = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
      Return Help
    End Get
  End Property

  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim Value As String = ""
      If Not Me.UserGetFormattedValue("StartDate", Value) Then
        ' StartDate is not nullable, so unlike EndDate it is always formatted, even when it holds
        ' the default Date value.
        Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
      End If

      Return Value
    End Get
  End Property
  <VSEditor("tblPupilSchool", "StartDate")>
  Public Property StartDate As Date
    Get
      'If Design then return some text to help
      If Bootstrapper.IsDesignMode Then
        Return "01-Jan-2000"
      End If
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.StartDate
      End If
      If Me.LKPupilSchoolViewModel IsNot Nothing Then
        ' With no item model, the value comes from the lookup's "StartDate" entry.
        Return Me.LKPupilSchoolViewModel.GetValue(Of Date)("StartDate")
      End If
    End Get
    Set(value As Date)

      'If Design then don't change the value
      If Me.ItemModel Is Nothing Then
        Exit Property
      End If

      'Get current value
      Dim Old = Me.ItemModel.StartDate

      'Set property value
      If Me.ChangePropertyValue(Of Date)(Me.ItemModel.StartDate, value, "StartDate") Then
        ' The formatted text is refreshed with the value; StartDate_Visible is not in this list.
        RaisePropertyChanged("StartDate")
        RaisePropertyChanged("StartDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        Me.ParentCollection.Modified = True
      End If
      Me.Modified = True
      PropertyModified(Of Date)("StartDate", Old, True)

    End Set
  End Property
  Public ReadOnly Property StartDate_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("StartDate", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property StartDate_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' For a Date, <> Nothing compares against the default Date value, so only an unset
              ' start date hides the field in View mode.
              Return Me.StartDate <> Nothing
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property

  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim Help As String = Me.UserDefinedToolTip("StartDate")
      If Help = "" Then Help = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
      Return Help
    End Get
  End Property

#End Region

#Region " Parent field(s) "

#End Region

#Region " Viewmodel  "

#End Region

#Region " Root viewmodel "
  ''' <summary>
  ''' Items without a collection have no root; otherwise the root comes from the collection, so
  ''' every item of one collection reports the same root.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return Me.ParentCollection.RootViewModel
    End Get
  End Property
#End Region

#Region " Constructors "

  ''' <summary>
  ''' State is stored before anything else; ParentCollection may be Nothing, and ?. then gives a
  ''' Nothing parent view model, but Attach True requires a collection because the item is added to
  ''' its VmList.
  ''' </summary>
  Public Sub New(ParentCollection As PupilSchoolViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

    'Set properties
    Me.ParentListCollection = ParentCollection
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel

    'Attach to list collection if necessary
    If Attach Then
      ' Adding to VmList is what lists the item in its collection; together with Attached it
      ' decides whether setters flag the collection as modified.
      Me.ParentCollection.VmList.Add(Me)
    End If

    ' ItemTypeDsc is assigned before InitialiseViewModel so it is already set when initialisation
    ' runs.
    Me.ItemTypeDsc = "PupilSchools"

    ' Runs last, after model, lookup, parent and attachment state have all been assigned.
    Me.InitialiseViewModel()

  End Sub

  ''' <summary>
  ''' Overwrites whatever LKViewModel held with a new LKPupilSchoolViewModel around an empty
  ''' LKPupilSchoolModel, so column getters then read from that lookup when no item model is set.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()

    Dim LookupViewModel As New LKPupilSchoolViewModel
    LookupViewModel.LKPupilSchoolModel = New Models.LKPupilSchoolModel

    'Set this viewmodel
    Me.LKViewModel = LookupViewModel

  End Sub

#End Region

#Region " LKPupilSchoolViewModel VIEWMODEL "
  ''' <summary>
  ''' Typed view of the base lookup slot used as the getters' fallback; it is Nothing when no lookup
  ''' is set, and DirectCast throws if another lookup type was assigned.
  ''' </summary>
  Public ReadOnly Property LKPupilSchoolViewModel As LKPupilSchoolViewModel
    Get
      Return DirectCast(MyBase.LKViewModel, LKPupilSchoolViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Read-only pupil detail taken from PupilID_PupilLK; with no pupil lookup it returns 0 instead
  ''' of failing.
  ''' </summary>
  <VSEditor("tblPupil", "PupilNo")>
  Public ReadOnly Property PupilID_PupilNo As Integer
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      Dim VM = Me.PupilID_PupilLK
      If VM Is Nothing Then Return 0
      Return VM.PupilNo
    End Get
  End Property
  Public ReadOnly Property PupilID_PupilNo_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_PupilNo", Label) Then
      Else
        ' The user override uses the key "PupilID_PupilNo", but the language lookup uses the bare
        ' key "PupilNo".
        Label = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' For an Integer, <> Nothing means nonzero, so a pupil number of 0, including the
              ' no-lookup case, hides the field in View mode.
              Return Me.PupilID_PupilNo <> Nothing
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property PupilID_LastName As String
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
      Dim VM = Me.PupilID_PupilLK
      ' Nothing when there is no pupil lookup; the View-mode check below treats that as empty
      ' because Nothing equals "" in VB comparisons.
      If VM Is Nothing Then Return Nothing
      Return VM.LastName
    End Get
  End Property
  Public ReadOnly Property PupilID_LastName_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_LastName", Label) Then
      Else
        ' As with PupilNo, the language key drops the "PupilID_" prefix used for the user
        ' override.
        Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Me.PupilID_LastName <> ""
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DietaryNeeds As String
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
      Dim VM = Me.PupilID_PupilLK
      ' Nothing when no pupil lookup is available.
      If VM Is Nothing Then Return Nothing
      Return VM.DietaryNeeds
    End Get
  End Property
  Public ReadOnly Property PupilID_DietaryNeeds_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_DietaryNeeds", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Empty or Nothing dietary needs are hidden in View mode and shown otherwise.
              Return Me.PupilID_DietaryNeeds <> ""
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalNotes As String
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
      Dim VM = Me.PupilID_PupilLK
      ' Nothing when no pupil lookup is available.
      If VM Is Nothing Then Return Nothing
      Return VM.MedicalNotes
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalNotes_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_MedicalNotes", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Empty or Nothing medical notes are hidden in View mode and shown otherwise.
              Return Me.PupilID_MedicalNotes <> ""
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalInformationXML As String
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
      Dim VM = Me.PupilID_PupilLK
      ' Returns the stored XML text unchanged; formatting for display happens in the _Formatted
      ' property.
      If VM Is Nothing Then Return Nothing
      Return VM.MedicalInformationXML
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
    Get
      Dim Value As String = ""
      If Not Me.UserGetFormattedValue("PupilID_MedicalInformationXML", Value) Then
        ' Without a user-supplied display value, the raw XML is passed through
        ' CoreFunctions.FormatXMLContent.
        Value = Tortenix.Xperios.Core.CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
      End If

      Return Value
    End Get
  End Property
  Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_MedicalInformationXML", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Visibility tests the raw XML, not the formatted text, so any stored content shows
              ' the field in View mode.
              Return Me.PupilID_MedicalInformationXML <> ""
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblPupil", "UPID", MaxLength:=50)>
  Public ReadOnly Property PupilID_UPID As String
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
      Dim VM = Me.PupilID_PupilLK
      ' Nothing when no pupil lookup is available.
      If VM Is Nothing Then Return Nothing
      Return VM.UPID
    End Get
  End Property
  Public ReadOnly Property PupilID_UPID_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_UPID", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("UPID", "UPID")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_UPID_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' An empty or Nothing UPID hides the field in View mode.
              Return Me.PupilID_UPID <> ""
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblPupil", "SEND")>
  Public ReadOnly Property PupilID_SEND As Boolean
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return False
      Dim VM = Me.PupilID_PupilLK
      ' Returning Nothing from a Boolean property yields False, so a missing pupil lookup reads as
      ' False.
      If VM Is Nothing Then Return Nothing
      Return VM.SEND
    End Get
  End Property
  Public ReadOnly Property PupilID_SEND_Label As String
    Get
      Dim Label As String = ""
      If Me.UserGetLabelDsc("PupilID_SEND", Label) Then
      Else
        Label = XperiosLanguage.GetLanguageString("SEND", "SEND")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property PupilID_SEND_Visible As Boolean
    Get

      'Check if there is a user override
      Select Case Me.UserCodeCheckVisibility("PupilID_SEND")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          'Determine Base visibility
          Select Case Me.ViewMode
            ' Both branches return True, so a Boolean flag is visible in every mode unless a user
            ' override hides it.
            Case TortenixCoreEnums.ViewModeEnum.Edit
              Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get
  End Property
  <VSEditor("tblPupil", "LookedAfterChild")>
  Public ReadOnly Property PupilID_LookedAfterChild As Boolean
    Get
      'If designing then send a few chars to view
      If Bootstrapper.IsDesignMode Then Return False
      Dim VM = Me.PupilID_PupilLK
      ' As with SEND, Nothing becomes False when there is no pupil lookup.
      If VM Is Nothing Then Return Nothing
      Return VM.LookedAfterChild
    End Get
  End Property

#End Region

End Class
