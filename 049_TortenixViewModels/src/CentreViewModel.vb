' View model for a single centre record card that exposes centre fields (ID, area, manager,
' financial code, archived date) to bound UI, together with each field's label, visibility,
' tooltip and, for nullable fields, an "is checked" toggle. Every getter reads from the loaded
' ItemModel first and falls back to the LKCentreViewModel lookup row only when no model is loaded.
' Every setter writes into ItemModel, raises change notification for the field and any derived
' properties, then records the edit through PropertyModified. User hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip and similar) are consulted before built-in defaults,
' so customisation overrides the generated behaviour.
Imports System.Collections.ObjectModel

Imports Tortenix.Models
Imports Tortenix.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels


Partial Public Class CentreViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Models.CentreModel)
  Implements IContactTypeViewModel

#Region "Record Properties"

  <VSEditor("tblCentre", "CentreID")>
  Public Property CentreID As Guid
    Get
      ' Value sources are tried in a fixed order: design mode, then the loaded model, then the
      ' lookup row, then Nothing.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.CentreID
      If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(value As Guid)
      ' The old value is captured before ChangePropertyValue writes the new one so
      ' PropertyModified can record the before/after pair; the setter reads ItemModel directly, so
      ' a model must already be loaded.
      Dim oldValue As Guid = ItemModel.CentreID
      If ChangePropertyValue(ItemModel.CentreID, value, "CentreID") Then RaisePropertyChanged("CentreID")
      ' PropertyModified runs whether or not ChangePropertyValue reported a change; only the
      ' notification depends on it.
      PropertyModified("CentreID", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property CentreID_Label() As String
    Get
      Dim Value As String = ""
      ' When the user hook supplies no label, the text is looked up under the property name, with
      ' the second argument as the default caption.
      If Not UserGetLabelDsc("CentreID", Value) Then Return EnsembleViewModel.GetTextString("CentreID", "Centre ID")
      Return Value
    End Get
  End Property
  Public ReadOnly Property CentreID_Visible As Boolean
    Get
      ' Visibility is three-way: VisibleYes and VisibleNo are forced by user code, VisibleOptional
      ' shows the field, and any other result hides it.
      Select Case UserCodeCheckVisibility("CentreID")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleYes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNo : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOptional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then Return True
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property CentreID_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("CentreID")
      ' An empty user tooltip falls back to the generated prompt.
      If ToolTip = "" Then ToolTip = "Enter CentreID"
      Return ToolTip
    End Get
  End Property

	<VSEditor("tblCentre", "Area")>
	Public Property Area As Guid?
		Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With a model loaded, a missing Area is returned as Nothing and the lookup row is not
            ' consulted; the lookup fallback applies only when no model exists.
            If ItemModel IsNot Nothing Then
                If ItemModel.Area.HasValue Then
                    Return ItemModel.Area
                End If
                Return Nothing
            End If
            If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid?)("Area")
			Return Nothing
		End Get
		Set(value As Guid?)
			Dim oldValue As Guid? = ItemModel.Area
			If ChangePropertyValue(ItemModel.Area, value, "Area") Then RaisePropertyChanged("Area")
			PropertyModified("Area", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property Area_Label() As String
		Get
			Dim Value As String = ""
            If Not UserGetLabelDsc("Area", Value) Then Return EnsembleViewModel.GetTextString("Area", "Area")
			Return Value
		End Get
	End Property

	''' <summary>
	''' Checkbox that drives whether Area holds a value; its getter is derived from Area, so it has
	''' no storage of its own.
	''' </summary>
	Public Property Area_IsChecked() As Boolean
		Get
			Return Area.HasValue
		End Get
		Set(value As Boolean)
            Dim oldValue As Boolean = Area.HasValue
            ' Unchecking clears Area; checking picks a default rather than leaving Area empty.
            If Not value Then
                Area = Nothing
            Else
                ' Checking with no areas available shows a message and leaves Area unset, so the
                ' getter still reads False afterwards; with three available areas, the first is
                ' selected.
                If AvailableAreaLK.Count = 0 Then
                    DisplayMessage("Select " & Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
                Else
                    Area_AreaLK = AvailableAreaLK(0)
                    RaisePropertyChanged("Area_AreaLK")
                End If
            End If
            RaisePropertyChanged("Area_IsChecked")
            ' Area_Visible is raised too because, in Edit mode, its result depends on whether Area
            ' has a value.
            RaisePropertyChanged("Area_Visible")
            PropertyModified("Area_IsChecked", oldValue, True)
		End Set
	End Property

    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleYes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNo : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOptional
                    ' In Edit mode an optional Area is hidden until it has a value (typically
                    ' revealed by ticking Area_IsChecked); in any other mode it is always shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not Area.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

	Public ReadOnly Property Area_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("Area")
			If ToolTip = "" Then ToolTip = "Enter Area"
			Return ToolTip
		End Get
	End Property
      
		
	<VSEditor("tblCentre", "Manager")>
	Public Property Manager As Guid?
		Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Manager.HasValue Then
                    Return ItemModel.Manager
                End If
                Return Nothing
            End If
            If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid?)("Manager")
			Return Nothing
		End Get
		Set(value As Guid?)
			Dim oldValue As Guid? = ItemModel.Manager
			If ChangePropertyValue(ItemModel.Manager, value, "Manager") Then RaisePropertyChanged("Manager")
			PropertyModified("Manager", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property Manager_Label() As String
		Get
			Dim Value As String = ""
            If Not UserGetLabelDsc("Manager", Value) Then Return EnsembleViewModel.GetTextString("Manager", "Manager")
			Return Value
		End Get
	End Property

	Public Property Manager_IsChecked() As Boolean
		Get
			Return Manager.HasValue
		End Get
		Set(value As Boolean)
            Dim oldValue As Boolean = Manager.HasValue
            If Not value Then
                Manager = Nothing
            Else
                ' Same pattern as Area_IsChecked: checking selects the first available teacher as
                ' manager, or shows a message and leaves Manager unset when the list is empty.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & Manager_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    Manager_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("Manager_TeacherLK")
                End If
            End If
            RaisePropertyChanged("Manager_IsChecked")
            ' Manager_Visible depends on Manager.HasValue in Edit mode, so it must be refreshed
            ' along with the checkbox.
            RaisePropertyChanged("Manager_Visible")
            PropertyModified("Manager_IsChecked", oldValue, True)
		End Set
	End Property

    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleYes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNo : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOptional
                    ' Optional Manager is hidden in Edit mode while unset; with a value, or
                    ' outside Edit mode, it is shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not Manager.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

	Public ReadOnly Property Manager_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("Manager")
			If ToolTip = "" Then ToolTip = "Enter Manager"
			Return ToolTip
		End Get
	End Property
      
		
	<VSEditor("tblCentre", "FinancialCode", MaxLength := 50)> _
	Public Property FinancialCode() As String 
		Get
			If isDesignMode Then Return "(FinancialCode Value)"                
			If ItemModel IsNot Nothing Then Return ItemModel.FinancialCode
			If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of String)("FinancialCode")
			Return Nothing
		End Get
		Set(value As String)
			' A Nothing assignment is ignored entirely, so FinancialCode can be cleared only by
			' assigning an empty string, not Nothing.
			If value Is Nothing Then Exit Property
			Dim oldValue As String = ItemModel.FinancialCode
			If ChangePropertyValue(ItemModel.FinancialCode, value, "FinancialCode") Then RaisePropertyChanged("FinancialCode")
			PropertyModified("FinancialCode", oldValue, True)
		End Set
	End Property
	Public ReadOnly Property FinancialCode_Label() As String
		Get
			Dim Value As String = ""
            If Not UserGetLabelDsc("FinancialCode", Value) Then Return EnsembleViewModel.GetTextString("FinancialCode", "Financial Code")
			Return Value
		End Get
	End Property

  Public ReadOnly Property FinancialCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FinancialCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleYes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNo : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOptional
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            ' In VB, comparing Nothing to "" is True, so an optional FinancialCode is hidden in
            ' Edit mode whether it is Nothing or empty.
            If FinancialCode = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property FinancialCode_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("FinancialCode")
      If ToolTip = "" Then ToolTip = "Enter FinancialCode"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property ArchivedDate_Formatted() As String
    Get
      Dim ReturnValue As String = ""
      ' A user formatting hook takes precedence; otherwise an unset date yields an empty string.
      If UserGetFormattedValue("ArchivedDate", ReturnValue) Then Return ReturnValue
      If ArchivedDate Is Nothing Then Return ReturnValue
      ' Formatted as two-digit day, abbreviated month name and two-digit year, using the current
      ' UI culture's month names.
      Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
    End Get
  End Property

  <VSEditor("tblCentre", "ArchivedDate")>
  Public Property ArchivedDate As Date?
    Get
      If isDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.ArchivedDate.HasValue Then
          Return ItemModel.ArchivedDate
        End If
        Return Nothing
      End If
      If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Date?)("ArchivedDate")
      Return Nothing
    End Get
    Set(value As Date?)
      Dim oldValue As Date? = ItemModel.ArchivedDate
      ' ArchivedDate_Formatted is derived from ArchivedDate, so it is refreshed only when the
      ' value actually changed.
      If ChangePropertyValue(ItemModel.ArchivedDate, value, "ArchivedDate") Then
        RaisePropertyChanged("ArchivedDate")
        RaisePropertyChanged("ArchivedDate_Formatted")
      End If
      PropertyModified("ArchivedDate", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property ArchivedDate_Label() As String
    Get
      Dim Value As String = ""
      If Not UserGetLabelDsc("ArchivedDate", Value) Then Return EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Checkbox for archiving: its state is derived from ArchivedDate.HasValue.
  ''' </summary>
  Public Property ArchivedDate_IsChecked() As Boolean
    Get
      Return ArchivedDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ArchivedDate.HasValue
      If Not value Then
        ArchivedDate = Nothing
      Else
        ' Checking stamps today's date with the time portion removed; unchecking clears the date.
        ArchivedDate = Date.Now.Date
      End If
      RaisePropertyChanged("ArchivedDate_IsChecked")
      ' ArchivedDate_Visible depends on whether a date is set in Edit mode, so it is refreshed
      ' alongside the checkbox.
      RaisePropertyChanged("ArchivedDate_Visible")
      PropertyModified("ArchivedDate_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleYes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNo : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOptional
          ' In Edit mode an optional archived date stays hidden until one is set; elsewhere it is
          ' always shown.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            If Not ArchivedDate.HasValue Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ArchivedDate_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ArchivedDate")
      If ToolTip = "" Then ToolTip = "Enter ArchivedDate"
      Return ToolTip
    End Get
  End Property

#End Region
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "AB"                               'Default Abbreviation if on Design Surface
      ' A custom abbreviation from GetAbbrv wins; otherwise the lookup row's abbreviation is used,
      ' or, without a lookup row, one derived from DisplayName.
      Dim Value As String = GetAbbrv()
      If Value = "" Then
        If LKViewModel Is Nothing Then
          Value = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          Value = LKViewModel.AbbrvDsc
        End If
      End If
      Return Value
    End Get
  End Property
  ''' <summary>
  ''' Display Name Field used for lookup lists
  ''' </summary>
  Public ReadOnly Property DisplayName As String
    Get
      ' Resolution order: custom GetDisplayName, then the lookup row's name, then the contact
      ' name; a newly added record with no name shows a fixed caption, otherwise an empty string
      ' may be returned.
      Dim Value As String = GetDisplayName()
      If Value = "" Then
        If LKViewModel Is Nothing Then
          If ContactViewModel IsNot Nothing AndAlso ContactViewModel.ContactName IsNot Nothing Then Value = ContactViewModel.ContactName

          If Value = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Return "Adding New Record"

        Else
          Value = LKViewModel.DisplayName
        End If
      End If
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Set by the constructor; when True a ContactViewModel is created alongside the centre and
  ''' supplies DisplayName when no lookup row exists.
  ''' </summary>
  Public Property IncludeContact As Boolean
  Public Property ContactViewModel As ContactViewModel
  Public ReadOnly Property FormWidth As Integer
    Get
      ' A positive user-supplied size overrides the default form width; zero or negative falls
      ' back to 800.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' A positive user-supplied height overrides the default of 380.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 380
    End Get
  End Property

#Region "Private Variables"
  Private Property vmLK As ObservableCollection(Of ILKCentreViewModel)
  Private m_Area_AreaLK As LKAreaViewModel
  Private m_Manager_TeacherLK As LKTeacherViewModel
  Private m_ScheduleLoaded As Boolean

#End Region
#Region "Constructors"
  ''' <summary>
  ''' Typed view of the base LKViewModel, read by the record property getters when no ItemModel is
  ''' loaded.
  ''' </summary>
  Public ReadOnly Property LKCentreViewModel() As LKCentreViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  Public Sub New()
    MyBase.New()
  End Sub


  Private ApplicationLinesLoaded As Boolean = False

  ''' <summary>
  ''' Wires the parent record card and container; when no explicit view model is passed, the parent
  ''' record card also serves as ParentViewModel.
  ''' </summary>
  Public Sub New(ByVal IncludeContact As Boolean, ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
    Me.IncludeContact = IncludeContact
    ' The contact view model receives the original ViewModel argument, which may be Nothing,
    ' rather than the resolved ParentViewModel.
    If IncludeContact Then Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)

  End Sub

  ''' <summary>
  ''' Loads no lookups and always reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim ReturnValue As Boolean = True

    Return ReturnValue
  End Function

  Protected Overrides Sub ClearDependencyLists()
  End Sub

  Protected Overrides Sub LoadLinkedTables()
  End Sub

#End Region

#Region "Data Proxy Manipulation"

  ''' <summary>
  ''' Routes through the CentreID setter so the ID change raises notification and is recorded by
  ''' PropertyModified, like a user edit.
  ''' </summary>
  Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
    CentreID = ID
  End Sub


#End Region
#Region "Lookup List Values"
  Public Property AreaLK As List(Of LKAreaViewModel)
  ''' <summary>
  ''' Returns a new list holding every item of AreaLK, so callers can alter the result without
  ''' touching AreaLK; returns Nothing when AreaLK has not been set.
  ''' </summary>
  Public ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
    Get
      If AreaLK Is Nothing Then Return Nothing
      Return AreaLK.Where(Function(p) True).ToList
    End Get
  End Property
  Public Property TeacherLK As List(Of LKTeacherViewModel)
  ''' <summary>
  ''' Same copy-all behaviour for teachers; Manager_IsChecked takes its default manager from the
  ''' first entry.
  ''' </summary>
  Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
    Get
      If TeacherLK Is Nothing Then Return Nothing
      Return TeacherLK.Where(Function(p) True).ToList
    End Get
  End Property
  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
  ''' <summary>
  ''' Copy of AcademicYearLK, or Nothing when the source list is unset.
  ''' </summary>
  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If AcademicYearLK Is Nothing Then Return Nothing
      Return AcademicYearLK.Where(Function(p) True).ToList
    End Get
  End Property
  Public Property JobRoleLK As List(Of LKJobRoleViewModel)
  ''' <summary>
  ''' Copy of JobRoleLK, or Nothing when the source list is unset.
  ''' </summary>
  Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
    Get
      If JobRoleLK Is Nothing Then Return Nothing
      Return JobRoleLK.Where(Function(p) True).ToList
    End Get
  End Property
  Public Property ActivityLK As List(Of LKActivityViewModel)
  ''' <summary>
  ''' Copy of ActivityLK, or Nothing when the source list is unset.
  ''' </summary>
  Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
    Get
      If ActivityLK Is Nothing Then Return Nothing
      Return ActivityLK.Where(Function(p) True).ToList
    End Get
  End Property
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
  ''' <summary>
  ''' Copy of ServiceTypeLK, or Nothing when the source list is unset.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If ServiceTypeLK Is Nothing Then Return Nothing
      Return ServiceTypeLK.Where(Function(p) True).ToList
    End Get
  End Property
  Public Property SubjectLK As List(Of LKSubjectViewModel)

#End Region

End Class
