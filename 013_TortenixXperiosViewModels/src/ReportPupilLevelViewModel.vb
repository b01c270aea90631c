' Wraps one ReportPupilLevel record, which ties a report pupil, a report technique and a report
' level together by Guid, as a bindable item in a ReportPupilLevelViewModelCollection. The key
' properties read from the loaded ItemModel, or from the lookup view model before that model is
' loaded. Their setters write into ItemModel and flag the item, and its attached parent
' collection, as modified. Read-only ReportLevel_*, ReportPupil_* and ReportTechnique_* properties
' expose columns of joined lookup records, each with Label, Visible and sometimes ToolTip or
' Formatted companions that user code and XperiosLanguage drive. Loading runs GetItemAsync, then
' the proxy fetch, LoadLinkedTablesAsync and AfterGetItemAsync; saving runs SaveDataAsync through
' its hooks and the proxy update, then UpdateLKDataAsync, while lookup lists come from the parent
' collection or from LoadLookupsAsync.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core


Partial Public Class ReportPupilLevelViewModel
Inherits ListModifyItemBaseViewModel

''' <summary>
''' Lookup list for a parentless item; when a parent collection exists, ReportLevelLK returns the
''' collection's list and never reads this field.
''' </summary>
Private m_ReportLevelLK As List(Of LKReportLevelViewModel)
''' <summary>
''' Same role as m_ReportLevelLK, for the technique lookup list.
''' </summary>
Private m_ReportTechniqueLK As List(Of LKReportTechniqueViewModel)
Private m_ReportLevel_ReportLevelLK As LKReportLevelViewModel
Private m_ReportPupil_ReportPupilLK As LKReportPupilViewModel
Private m_ReportTechnique_ReportTechniqueLK As LKReportTechniqueViewModel

''' <summary>
''' Shadows the base property with the typed collection. It returns Nothing for an item built
''' without a parent, and RootViewModel and the lookup list getters test for that before use.
''' </summary>
Public Shadows ReadOnly Property ParentCollection() As ReportPupilLevelViewModelCollection
Get
Return ParentListCollection
End Get
End Property

''' <summary>
''' Typed view over ItemModelBase. The constructor, GetItemAsync and this setter all store into that
''' one base field, so they share a single model instance.
''' </summary>
Public Shadows Property ItemModel() As Models.ReportPupilLevelModel
Get
  Return ItemModelBase
End Get
Set(ByVal value As Models.ReportPupilLevelModel)
  ItemModelBase = value
End Set
End Property

''' <summary>
''' The getter falls back in order: a fixed design-time value, the loaded ItemModel, the ReportLevel
''' column of the lookup view model, and finally Nothing, which gives the Guid type's default. A row
''' built from a lookup list therefore reports its level before GetItemAsync has fetched the full
''' model.
''' </summary>
<VSEditor("tblReportPupilLevel", "ReportLevel")>
Public Property ReportLevel() As Guid
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
If ItemModel IsNot Nothing Then
	Return ItemModel.ReportLevel
  ElseIf LKReportPupilLevelViewModel IsNot Nothing Then
    Return LKReportPupilLevelViewModel.GetValue(Of Guid)("ReportLevel")
  Else
    Return Nothing
End If
End If
End Get
Set(value As Guid)
' While no ItemModel is loaded, the setter does nothing, so a value assigned before GetItemAsync
' is not kept anywhere.
If ItemModel IsNot Nothing Then
  Dim originalValue As Guid = ItemModel.ReportLevel
  ' ChangePropertyValue reports whether the value differed. Only then are ReportLevel and the
  ' dependent ReportLevel_ReportLevelLK notified, so bound ReportLevel_* columns re-read the newly
  ' chosen level.
  If ChangePropertyValue(ItemModel.ReportLevel, value, NameOf(ReportLevel)) Then
    RaisePropertyChanged(NameOf(ReportLevel))
    RaisePropertyChanged(NameOf(ReportLevel_ReportLevelLK))
  End If
  ' The model, the item and, when attached, the parent collection are flagged after every
  ' assignment, including one that ChangePropertyValue reports as unchanged. PropertyModified
  ' receives the value captured before the change.
  ItemModel.MarkAsModified()
  ' Attached guards the ParentCollection access, because only attached items were added to the
  ' collection's VmList by the constructor.
  If Attached Then ParentCollection.Modified = True
  Modified = True
  PropertyModified(NameOf(ReportLevel), originalValue, True)
End If
End Set
End Property

Public ReadOnly Property ReportLevel_Label() As String
Get
Dim labelDsc As String = ""
' UserGetLabelDsc fills labelDsc by reference and returns True when user code supplies a label.
' Otherwise the language string keyed by the property name is used, with the English text as its
' default.
If Not UserGetLabelDsc(NameOf(ReportLevel), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportLevel), "Report Level")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportLevel_Visible() As Boolean
Get
' Hide gives False and Show gives True. For Notspecified every view-mode branch returns True, so
' the field shows in all view modes unless user code hides it; any other enum value gives False.
Select Case UserCodeCheckVisibility(NameOf(ReportLevel))
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportLevel_ToolTip() As String
Get
' A user-defined tooltip comes first. An empty result, which Visual Basic's = also treats as equal
' to Nothing, falls back to the language key ReportLevel_ToolTip with an English default.
Dim sToolTip = UserDefinedToolTip(NameOf(ReportLevel))
If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportLevel) & "_ToolTip", "Enter Report Level")
Return sToolTip
End Get
End Property

''' <summary>
''' Same fallback chain as ReportLevel, reading the ReportPupil column; a change notifies
''' ReportPupil_ReportPupilLK so that the joined pupil columns further down refresh.
''' </summary>
<VSEditor("tblReportPupilLevel", "ReportPupil")>
Public Property ReportPupil() As Guid
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
If ItemModel IsNot Nothing Then
	Return ItemModel.ReportPupil
  ElseIf LKReportPupilLevelViewModel IsNot Nothing Then
    Return LKReportPupilLevelViewModel.GetValue(Of Guid)("ReportPupil")
  Else
    Return Nothing
End If
End If
End Get
Set(value As Guid)
If ItemModel IsNot Nothing Then
  Dim originalValue As Guid = ItemModel.ReportPupil
  ' The pupil key drives EnsureReportPupil_ReportPupilLKLoadedAsync, which looks up the pupil
  ' record by this value.
  If ChangePropertyValue(ItemModel.ReportPupil, value, NameOf(ReportPupil)) Then
    RaisePropertyChanged(NameOf(ReportPupil))
    RaisePropertyChanged(NameOf(ReportPupil_ReportPupilLK))
  End If
  ItemModel.MarkAsModified()
  If Attached Then ParentCollection.Modified = True
  Modified = True
  PropertyModified(NameOf(ReportPupil), originalValue, True)
End If
End Set
End Property

Public ReadOnly Property ReportPupil_Label() As String
Get
Dim labelDsc As String = ""
If Not UserGetLabelDsc(NameOf(ReportPupil), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportPupil), "Report Pupil")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil))
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_ToolTip() As String
Get
Dim sToolTip = UserDefinedToolTip(NameOf(ReportPupil))
If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportPupil) & "_ToolTip", "Enter Report Pupil")
Return sToolTip
End Get
End Property

''' <summary>
''' The record's own key. Unlike the other keys, it reads the lookup view model's ID column rather
''' than a column of its own name, and GetItemAsync without an explicit ID fetches by this value.
''' </summary>
<VSEditor("tblReportPupilLevel", "ReportPupilLevel")>
Public Property ReportPupilLevel() As Guid
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
If ItemModel IsNot Nothing Then
	Return ItemModel.ReportPupilLevel
  ElseIf LKReportPupilLevelViewModel IsNot Nothing Then
    Return LKReportPupilLevelViewModel.GetValue(Of Guid)("ID")
  Else
    Return Nothing
End If
End If
End Get
Set(value As Guid)
If ItemModel IsNot Nothing Then
  Dim originalValue As Guid = ItemModel.ReportPupilLevel
  ' No companion lookup property is notified here, because the record key has no joined lookup
  ' record.
  If ChangePropertyValue(ItemModel.ReportPupilLevel, value, NameOf(ReportPupilLevel)) Then
    RaisePropertyChanged(NameOf(ReportPupilLevel))
  End If
  ItemModel.MarkAsModified()
  If Attached Then ParentCollection.Modified = True
  Modified = True
  PropertyModified(NameOf(ReportPupilLevel), originalValue, True)
End If
End Set
End Property

Public ReadOnly Property ReportPupilLevel_Label() As String
Get
Dim labelDsc As String = ""
If Not UserGetLabelDsc(NameOf(ReportPupilLevel), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportPupilLevel), "Report Pupil Level")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupilLevel_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupilLevel))
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupilLevel_ToolTip() As String
Get
Dim sToolTip = UserDefinedToolTip(NameOf(ReportPupilLevel))
If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportPupilLevel) & "_ToolTip", "Enter Report Pupil Level")
Return sToolTip
End Get
End Property

''' <summary>
''' Same pattern as ReportLevel for the technique key; a change notifies
''' ReportTechnique_ReportTechniqueLK so the ReportTechnique_* columns re-read.
''' </summary>
<VSEditor("tblReportPupilLevel", "ReportTechnique")>
Public Property ReportTechnique() As Guid
Get
If Bootstrapper.IsDesignMode Then
Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
If ItemModel IsNot Nothing Then
	Return ItemModel.ReportTechnique
  ElseIf LKReportPupilLevelViewModel IsNot Nothing Then
    Return LKReportPupilLevelViewModel.GetValue(Of Guid)("ReportTechnique")
  Else
    Return Nothing
End If
End If
End Get
Set(value As Guid)
If ItemModel IsNot Nothing Then
  Dim originalValue As Guid = ItemModel.ReportTechnique
  If ChangePropertyValue(ItemModel.ReportTechnique, value, NameOf(ReportTechnique)) Then
    RaisePropertyChanged(NameOf(ReportTechnique))
    RaisePropertyChanged(NameOf(ReportTechnique_ReportTechniqueLK))
  End If
  ItemModel.MarkAsModified()
  If Attached Then ParentCollection.Modified = True
  Modified = True
  PropertyModified(NameOf(ReportTechnique), originalValue, True)
End If
End Set
End Property

Public ReadOnly Property ReportTechnique_Label() As String
Get
Dim labelDsc As String = ""
If Not UserGetLabelDsc(NameOf(ReportTechnique), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportTechnique), "Report Technique")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportTechnique_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportTechnique))
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportTechnique_ToolTip() As String
Get
Dim sToolTip = UserDefinedToolTip(NameOf(ReportTechnique))
If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(ReportTechnique) & "_ToolTip", "Enter Report Technique")
Return sToolTip
End Get
End Property

''' <summary>
''' Typed access to the lookup row this item was created from, or to the empty one
''' InitLookupViewModel creates. The key getters read from it while ItemModel is Nothing.
''' </summary>
Public ReadOnly Property LKReportPupilLevelViewModel() As LKReportPupilLevelViewModel
Get
  Return LKViewModel
End Get
End Property

''' <summary>
''' Delegates to the parent collection, so every item in one collection reports the same root. A
''' parentless item has no root.
''' </summary>
Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel 
 Get
 If ParentCollection Is Nothing Then
Return Nothing
 End If
 return ParentCollection.RootViewModel	
 End Get 
End Property

''' <summary>
''' Parent, ParentViewModel, model, lookup row and flags are all stored before InitialiseViewModel
''' runs, so initialisation sees them. The ?. lets a detached item be built with no collection; with
''' Attach set, the item adds itself to the collection's VmList and becomes one of its listed rows.
''' </summary>
Public Sub New(ByVal ParentCollection As ReportPupilLevelViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
  ParentListCollection = ParentCollection
  ParentViewModel = ParentCollection?.ParentViewModel
  ItemModelBase = ItemModel
  Me.LKViewModel = LKViewModel
  Me.Attached = Attach
  Me.ComplexViewModel = ComplexViewModel
  If Attach Then Me.ParentCollection.VmList.Add(Me)
ItemTypeDsc = "ReportPupilLevels"
InitialiseViewModel()
End Sub

Protected Overrides Sub InitLookupViewModel()
' Wraps a new, empty lookup model, so after this runs LKReportPupilLevelViewModel is not Nothing
' and GetValue has a model to read.
Me.LKViewModel = New LKReportPupilLevelViewModel With {.LKReportPupilLevelModel = New Models.LKReportPupilLevelModel}
End Sub

''' <summary>
''' With a parent collection, the getter returns the collection's shared list, so all rows use one
''' copy. The setter writes only the local field, so assigning it on an item that has a parent does
''' not change what the getter returns.
''' </summary>
Public Property ReportLevelLK() As List(Of LKReportLevelViewModel)
Get
If ParentCollection IsNot Nothing Then
Return ParentCollection.ReportLevelLK
End If
	Return m_ReportLevelLK
End Get
Set(value As List(Of LKReportLevelViewModel))
If ChangePropertyValue(m_ReportLevelLK, value, "") Then
  ' Raises ReportLevel rather than the list's own name, so bindings that resolve the selected
  ' level through this list re-read it.
  RaisePropertyChanged(NameOf(ReportLevel))
End If
End Set
End Property

''' <summary>
''' A non-Nothing result from GetAvailableLK takes priority and is copied with ToList. Otherwise the
''' full list goes through FilterLookup keyed on ReportLevel, and Nothing comes back while no list
''' is loaded.
''' </summary>
Public ReadOnly Property AvailableReportLevelLK() As List(Of LKReportLevelViewModel)
Get
  Dim availableLK = GetAvailableLK(Of LKReportLevelViewModel)()
  If availableLK IsNot Nothing Then Return availableLK.ToList()
If ReportLevelLK Is Nothing Then Return Nothing
Return FilterLookup(Of LKReportLevelViewModel)(NameOf(ReportLevel), ReportLevelLK)
End Get
End Property

''' <summary>
''' Same parent-first rule as ReportLevelLK, for the technique list; the setter notifies
''' ReportTechnique.
''' </summary>
Public Property ReportTechniqueLK() As List(Of LKReportTechniqueViewModel)
Get
If ParentCollection IsNot Nothing Then
Return ParentCollection.ReportTechniqueLK
End If
	Return m_ReportTechniqueLK
End Get
Set(value As List(Of LKReportTechniqueViewModel))
If ChangePropertyValue(m_ReportTechniqueLK, value, "") Then
  RaisePropertyChanged(NameOf(ReportTechnique))
End If
End Set
End Property

''' <summary>
''' Same order as AvailableReportLevelLK: GetAvailableLK first, then FilterLookup over
''' ReportTechniqueLK keyed on ReportTechnique.
''' </summary>
Public ReadOnly Property AvailableReportTechniqueLK() As List(Of LKReportTechniqueViewModel)
Get
  Dim availableLK = GetAvailableLK(Of LKReportTechniqueViewModel)()
  If availableLK IsNot Nothing Then Return availableLK.ToList()
If ReportTechniqueLK Is Nothing Then Return Nothing
Return FilterLookup(Of LKReportTechniqueViewModel)(NameOf(ReportTechnique), ReportTechniqueLK)
End Get
End Property

''' <summary>
''' Joined column of the resolved report level record; the ?. makes it Nothing while no record is
''' resolved. VSEditor names the source table and column and carries the maximum length of 30.
''' </summary>
<VSEditor("tblReportLevel", "LevelDsc", MaxLength:=30)>
Public ReadOnly Property ReportLevel_LevelDsc() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(LevelDsc Value)"
		Else
  Return ReportLevel_ReportLevelLK?.LevelDsc
End If
End Get
End Property

Public ReadOnly Property ReportLevel_LevelDsc_Label() As String
Get
Dim labelDsc As String = ""
 ' The user override is looked up by the prefixed property name, but the language key is the bare
 ' column name LevelDsc.
 If Not UserGetLabelDsc(NameOf(ReportLevel_LevelDsc), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("LevelDsc", "Level")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportLevel_LevelDsc_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportLevel_LevelDsc))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			' In edit view the field hides when it has no text. Because = treats Nothing as equal
			' to an empty string, an unresolved level record hides it too; other view modes still
			' show it.
			If ReportLevel_LevelDsc = "" Then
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

<VSEditor("tblReportLevel", "Position")>
Public ReadOnly Property ReportLevel_Position() As Integer
Get
If Bootstrapper.IsDesignMode Then
			Return 1
		Else
  Return ReportLevel_ReportLevelLK?.Position
End If
End Get
End Property

Public ReadOnly Property ReportLevel_Position_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportLevel_Position), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportLevel_Position_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportLevel_Position))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			' For an Integer, = Nothing compares with 0. A position of 0 therefore hides the field
			' in edit view, while a position of 2 keeps it visible.
			If ReportLevel_Position = Nothing Then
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

<VSEditor("tblReportLevel", "NumericValue")>
Public ReadOnly Property ReportLevel_NumericValue() As Integer
Get
If Bootstrapper.IsDesignMode Then
			Return 1
		Else
  Return ReportLevel_ReportLevelLK?.NumericValue
End If
End Get
End Property

Public ReadOnly Property ReportLevel_NumericValue_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportLevel_NumericValue), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("NumericValue", "Numeric Value")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportLevel_NumericValue_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportLevel_NumericValue))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			' Same zero test as Position: a numeric value of 0 hides the field in edit view, and a
			' value of 3 shows it.
			If ReportLevel_NumericValue = Nothing Then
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

''' <summary>
''' Text column limited to 9 characters by its VSEditor attribute; it follows the same empty-text
''' rule in edit view as LevelDsc.
''' </summary>
<VSEditor("tblReportLevel", "ColourHex", MaxLength:=9)>
Public ReadOnly Property ReportLevel_ColourHex() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(ColourHex Value)"
		Else
  Return ReportLevel_ReportLevelLK?.ColourHex
End If
End Get
End Property

Public ReadOnly Property ReportLevel_ColourHex_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportLevel_ColourHex), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportLevel_ColourHex_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportLevel_ColourHex))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportLevel_ColourHex = "" Then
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

Public ReadOnly Property ReportLevel_Archive_Label() As String
Get
Dim labelDsc As String = ""
 ' Uses a literal override name instead of NameOf. The language key is the generic Archive, which
 ' ReportTechnique_Archive_Label also uses.
 If Not UserGetLabelDsc("ReportLevel_Archive", labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportLevel_Archive_Visible() As Boolean
Get
' No value check here, so in every view mode only user code can hide it.
Select Case UserCodeCheckVisibility("ReportLevel_Archive")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

''' <summary>
''' The ReportPupil_* group reads the pupil record held in ReportPupil_ReportPupilLK, which
''' EnsureReportPupil_ReportPupilLKLoadedAsync fills when it is not yet set. Until then the ?.
''' access in each getter produces Nothing.
''' </summary>
<VSEditor("tblReportPupil", "ReportPeriod")>
Public ReadOnly Property ReportPupil_ReportPeriod() As Guid
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.ReportPeriod
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportPeriod_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportPeriod), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportPeriod_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportPeriod))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

<VSEditor("tblReportPupil", "SourceType")>
Public ReadOnly Property ReportPupil_SourceType() As Integer
Get
If Bootstrapper.IsDesignMode Then
			Return 1
		Else
  Return ReportPupil_ReportPupilLK?.SourceType
End If
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_Formatted() As String
Get
Dim formattedValue As String = ""
' A user formatter wins. Otherwise the numeric code maps to a fixed English name, for example 12
' to Event Delegate and 2 to Group Member; any other code, 0 included, yields an empty string, and
' these names do not pass through XperiosLanguage.
If UserGetFormattedValue(NameOf(ReportPupil_SourceType), formattedValue) Then Return formattedValue
Select Case ReportPupil_SourceType
  Case 1
	Return "Tuition Applicant"
Case 11
	Return "Audition Applicant"
Case 12
	Return "Event Delegate"
Case 13
	Return "Study Member"
Case 2
	Return "Group Member"
End Select
Return ""
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_SourceType), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_SourceType))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			' A source type of 0 hides the field in edit view.
			If ReportPupil_SourceType = Nothing Then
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

Public ReadOnly Property ReportPupil_SourceType_TuitionApplicant_Visible() As Boolean
Get
' Visibility for one named option of SourceType. Unlike the field-level checks it ignores
' ViewMode, so it shows the option unless user code returns Hide or a value other than Show or
' Notspecified.
Select Case UserCodeCheckVisibility("ReportPupil_SourceType_TuitionApplicant")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_AuditionApplicant_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_SourceType_AuditionApplicant")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_EventDelegate_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_SourceType_EventDelegate")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_StudyMember_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_SourceType_StudyMember")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_SourceType_GroupMember_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_SourceType_GroupMember")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

<VSEditor("tblReportPupil", "SourceID")>
Public ReadOnly Property ReportPupil_SourceID() As Guid
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.SourceID
End If
End Get
End Property

Public ReadOnly Property ReportPupil_SourceID_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_SourceID), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_SourceID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_SourceID))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

''' <summary>
''' Long text of up to 4000 characters per its attribute; in edit view it shows only when it holds
''' text.
''' </summary>
<VSEditor("tblReportPupil", "ReportTeacherComment", MaxLength:=4000)>
Public ReadOnly Property ReportPupil_ReportTeacherComment() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(ReportTeacherComment Value)"
		Else
  Return ReportPupil_ReportPupilLK?.ReportTeacherComment
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportTeacherComment_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportTeacherComment), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportTeacherComment_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportTeacherComment))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_ReportTeacherComment = "" Then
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

<VSEditor("tblReportPupil", "ReportManagerAnnotation", MaxLength:=4000)>
Public ReadOnly Property ReportPupil_ReportManagerAnnotation() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(ReportManagerAnnotation Value)"
		Else
  Return ReportPupil_ReportPupilLK?.ReportManagerAnnotation
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportManagerAnnotation_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportManagerAnnotation), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportManagerAnnotation", "Report Manager Annotation")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportManagerAnnotation_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportManagerAnnotation))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_ReportManagerAnnotation = "" Then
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

<VSEditor("tblReportPupil", "ReportManagerComment", MaxLength:=4000)>
Public ReadOnly Property ReportPupil_ReportManagerComment() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(ReportManagerComment Value)"
		Else
  Return ReportPupil_ReportPupilLK?.ReportManagerComment
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportManagerComment_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportManagerComment), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportManagerComment_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportManagerComment))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_ReportManagerComment = "" Then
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

''' <summary>
''' Nullable Guid, so the edit-view check below uses Is Nothing instead of comparing with an empty
''' value.
''' </summary>
<VSEditor("tblReportPupil", "ReportAuthorisedBy")>
Public ReadOnly Property ReportPupil_ReportAuthorisedBy() As Guid?
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.ReportAuthorisedBy
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportAuthorisedBy_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportAuthorisedBy), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportAuthorisedBy_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportAuthorisedBy))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_ReportAuthorisedBy Is Nothing Then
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

<VSEditor("tblReportPupil", "ReportStatus", MaxLength:=1)>
Public ReadOnly Property ReportPupil_ReportStatus() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "A"
		Else
  Return ReportPupil_ReportPupilLK?.ReportStatus
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportStatus_Formatted() As String
Get
Dim formattedValue As String = ""
' User formatting wins; otherwise the one-character code maps A to Authorised, C to Complete, M to
' With Manager and T to With Teacher.
If UserGetFormattedValue(NameOf(ReportPupil_ReportStatus), formattedValue) Then Return formattedValue
 ' The early return keeps Nothing out of the Select Case. Any code other than the four listed
 ' yields an empty string through Case Else.
 If ReportPupil_ReportStatus Is Nothing Then Return ""
Select Case ReportPupil_ReportStatus
  Case "A"
	Return "Authorised"
Case "C"
	Return "Complete"
Case "M"
	Return "With Manager"
Case "T"
	Return "With Teacher"
Case Else
	Return ""
End Select
   End Get
End Property

Public ReadOnly Property ReportPupil_ReportStatus_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportStatus), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportStatus_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportStatus))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_ReportStatus = "" Then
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

Public ReadOnly Property ReportPupil_ReportStatus_Authorised_Visible() As Boolean
Get
' One visibility switch per status option listed in ReportPupil_ReportStatus_Formatted, following
' the same rule as the SourceType option switches.
Select Case UserCodeCheckVisibility("ReportPupil_ReportStatus_Authorised")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_ReportStatus_Complete_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_ReportStatus_Complete")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_ReportStatus_WithManager_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_ReportStatus_WithManager")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportPupil_ReportStatus_WithTeacher_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportPupil_ReportStatus_WithTeacher")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Return True
Case Else
	Return False
End Select
End Get
End Property

<VSEditor("tblReportPupil", "ReportTeacherID")>
Public ReadOnly Property ReportPupil_ReportTeacherID() As Guid
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.ReportTeacherID
End If
End Get
End Property

Public ReadOnly Property ReportPupil_ReportTeacherID_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_ReportTeacherID), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportTeacherID", "Report Teacher ID")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_ReportTeacherID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_ReportTeacherID))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

''' <summary>
''' Nullable date; the edit-view check hides it while Nothing.
''' </summary>
<VSEditor("tblReportPupil", "NotificationSent")>
Public ReadOnly Property ReportPupil_NotificationSent() As Date?
Get
If Bootstrapper.IsDesignMode Then
			Return CDate("01-Jan-2000")
		Else
  Return ReportPupil_ReportPupilLK?.NotificationSent
End If
End Get
End Property

Public ReadOnly Property ReportPupil_NotificationSent_Formatted() As String
Get
Dim formattedValue As String = ""
' A user formatter is tried first.
If UserGetFormattedValue(NameOf(ReportPupil_NotificationSent), formattedValue) Then Return formattedValue
 ' With no date it returns formattedValue, which is still the empty string at this point.
 If ReportPupil_NotificationSent Is Nothing Then Return formattedValue
  ' Formats as two-digit day, abbreviated month name and two-digit year, with the month name taken
  ' from the current thread's UI culture.
  Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportPupil_NotificationSent)
   End Get
End Property

Public ReadOnly Property ReportPupil_NotificationSent_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_NotificationSent), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_NotificationSent_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_NotificationSent))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_NotificationSent Is Nothing Then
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

''' <summary>
''' Nullable Guid from the pupil record; in edit view it shows only when set. The AuditionApplicant,
''' EventDelegate, StudyMember and GroupMemberID properties below follow the same pattern.
''' </summary>
<VSEditor("tblReportPupil", "TuitionApplicant")>
Public ReadOnly Property ReportPupil_TuitionApplicant() As Guid?
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.TuitionApplicant
End If
End Get
End Property

Public ReadOnly Property ReportPupil_TuitionApplicant_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_TuitionApplicant), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_TuitionApplicant_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_TuitionApplicant))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_TuitionApplicant Is Nothing Then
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

<VSEditor("tblReportPupil", "AuditionApplicant")>
Public ReadOnly Property ReportPupil_AuditionApplicant() As Guid?
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.AuditionApplicant
End If
End Get
End Property

Public ReadOnly Property ReportPupil_AuditionApplicant_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_AuditionApplicant), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_AuditionApplicant_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_AuditionApplicant))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_AuditionApplicant Is Nothing Then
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

<VSEditor("tblReportPupil", "EventDelegate")>
Public ReadOnly Property ReportPupil_EventDelegate() As Guid?
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.EventDelegate
End If
End Get
End Property

Public ReadOnly Property ReportPupil_EventDelegate_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_EventDelegate), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_EventDelegate_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_EventDelegate))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_EventDelegate Is Nothing Then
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

<VSEditor("tblReportPupil", "StudyMember")>
Public ReadOnly Property ReportPupil_StudyMember() As Guid?
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.StudyMember
End If
End Get
End Property

Public ReadOnly Property ReportPupil_StudyMember_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_StudyMember), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_StudyMember_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_StudyMember))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_StudyMember Is Nothing Then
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

<VSEditor("tblReportPupil", "GroupMemberID")>
Public ReadOnly Property ReportPupil_GroupMemberID() As Guid?
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportPupil_ReportPupilLK?.GroupMemberID
End If
End Get
End Property

Public ReadOnly Property ReportPupil_GroupMemberID_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportPupil_GroupMemberID), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportPupil_GroupMemberID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportPupil_GroupMemberID))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportPupil_GroupMemberID Is Nothing Then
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

''' <summary>
''' The ReportTechnique_* group reads the resolved technique record, which the ReportTechnique
''' setter marks as changed by notifying ReportTechnique_ReportTechniqueLK.
''' </summary>
<VSEditor("tblReportTechnique", "TechniqueDsc", MaxLength:=100)>
Public ReadOnly Property ReportTechnique_TechniqueDsc() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(TechniqueDsc Value)"
		Else
  Return ReportTechnique_ReportTechniqueLK?.TechniqueDsc
End If
End Get
End Property

Public ReadOnly Property ReportTechnique_TechniqueDsc_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportTechnique_TechniqueDsc), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("TechniqueDsc", "Technique")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportTechnique_TechniqueDsc_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportTechnique_TechniqueDsc))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportTechnique_TechniqueDsc = "" Then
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

''' <summary>
''' Guid column shown in every view mode unless user code hides it, since no empty-value check
''' applies.
''' </summary>
<VSEditor("tblReportTechnique", "ReportTechniqueCategory")>
Public ReadOnly Property ReportTechnique_ReportTechniqueCategory() As Guid
Get
If Bootstrapper.IsDesignMode Then
			Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
  Return ReportTechnique_ReportTechniqueLK?.ReportTechniqueCategory
End If
End Get
End Property

Public ReadOnly Property ReportTechnique_ReportTechniqueCategory_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportTechnique_ReportTechniqueCategory), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("ReportTechniqueCategory", "Report Technique Category")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportTechnique_ReportTechniqueCategory_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportTechnique_ReportTechniqueCategory))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

Public ReadOnly Property ReportTechnique_Archive_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc("ReportTechnique_Archive", labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportTechnique_Archive_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("ReportTechnique_Archive")	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			Return True
		Case TortenixCoreEnums.ViewModeEnum.DefinitionView
			Return True
		Case Else
			Return True
	End Select
Case Else
	Return False
End Select
End Get
End Property

''' <summary>
''' The value comes from the technique lookup record even though the attribute names the category
''' table, so that record carries the category description alongside the technique.
''' </summary>
<VSEditor("tblReportTechniqueCategory", "CategoryDsc", MaxLength:=30)>
Public ReadOnly Property ReportTechnique_CategoryDsc() As String
Get
If Bootstrapper.IsDesignMode Then
			Return "(CategoryDsc Value)"
		Else
  Return ReportTechnique_ReportTechniqueLK?.CategoryDsc
End If
End Get
End Property

Public ReadOnly Property ReportTechnique_CategoryDsc_Label() As String
Get
Dim labelDsc As String = ""
 If Not UserGetLabelDsc(NameOf(ReportTechnique_CategoryDsc), labelDsc) Then labelDsc = XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
Return labelDsc
End Get
End Property

Public ReadOnly Property ReportTechnique_CategoryDsc_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility(NameOf(ReportTechnique_CategoryDsc))	
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
	Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
	Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	Select Case ViewMode 
		Case TortenixCoreEnums.ViewModeEnum.EditView
			If ReportTechnique_CategoryDsc = "" Then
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

Public Async Function EnsureReportPupil_ReportPupilLKLoadedAsync() As Task
' An already-set pupil record is kept, so at most one proxy call happens per load.
If ReportPupil_ReportPupilLK IsNot Nothing Then
Return
End If
' The proxy is keyed by the current ReportPupil value. If ItemModel and the lookup row are both
' absent, that value is the Guid default.
Dim replyContext = Await (New ReportPupilProxy(Me.UseMaster)).ReportPupilLookupItemAsync(ReportPupil)
' On failure the record stays Nothing and no error surfaces, so a later call tries again. Await
' this before reading ReportPupil_* properties when the record may not be set yet.
If replyContext.Success Then ReportPupil_ReportPupilLK = New LKReportPupilViewModel With {.LKReportPupilModel = replyContext.Model}
End Function

''' <summary>
''' Fetches only when no model is loaded, passing mask 0; the key then comes from ReportPupilLevel,
''' which resolves through the lookup row's ID. When a model already exists it returns a fresh
''' ServerReplyContext without any call.
''' </summary>
Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
If ItemModel Is Nothing Then
  Return Await GetItemAsync(0)
End If
Return New ServerReplyContext
End Function

Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
' Resolves the ID from the ReportPupilLevel property and forwards the mask to the overload that
' does the work.
Return Await GetItemAsync(ReportPupilLevel, IncludeDependantsMask)
End Function

Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
Dim ReportPupilLevelReplyContext As ServerModelReplyContext(Of Models.ReportPupilLevelModel)
' The mask is stored before UpdateRequiredAsync runs, so that check sees the requested mask. When
' no update is required, the current model is kept and a fresh reply comes back.
Me.IncludeDependantsMask = IncludeDependantsMask
If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

' Attached items read lookups from the parent collection, so only a parentless item loads its own
' lists before the fetch.
If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

' BeforeGetItem runs before the proxy call, and AfterGetItemAsync runs only once a model has been
' stored.
BeforeGetItem()
ReportPupilLevelReplyContext = Await (New ReportPupilLevelProxy(UseMaster, False)).GetReportPupilLevelModelAsync(ID)
' A failed call returns at once, converted to the general reply type, and leaves the previous
' ItemModel in place.
If Not ReportPupilLevelReplyContext.Success Then Return ReportPupilLevelReplyContext.ToServerReplyContext()
' A successful call that carries no model becomes a failure with a not-found error naming the ID,
' so callers only need to test Success.
If ReportPupilLevelReplyContext.Model Is Nothing Then
ReportPupilLevelReplyContext.ResultInformation = ""
ReportPupilLevelReplyContext.Success = False
ReportPupilLevelReplyContext.ErrorContext = New ErrorContext($"ReportPupilLevel with ID {ID} not found", "", "")
Return ReportPupilLevelReplyContext.ToServerReplyContext()
End If
' The model is replaced only after a successful, non-empty reply.
ItemModel = ReportPupilLevelReplyContext.Model
' LoadLinkedTablesAsync runs before AfterGetItemAsync, so the after hook sees any linked data
' already in place.
Dim LLTReplyContext = Await LoadLinkedTablesAsync()
Await AfterGetItemAsync()
' Cleared last, after the after-get hook, so changes made while loading do not leave the freshly
' loaded item marked as modified.
Modified = False
Return ReportPupilLevelReplyContext.ToServerReplyContext()
End Function

Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
  ' Completes at once with a new ServerReplyContext; nothing is fetched from a proxy.
  Return Await Task.FromResult(New ServerReplyContext)
End Function

Protected Overloads Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
' GetItemAsync calls this after storing the model; it returns a new ServerReplyContext without any
' server call.
Return Await Task.FromResult(New ServerReplyContext)
End Function

Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
' Four stages run in order: the user-code before hook, the proxy update of ItemModel, the
' user-code after hook, and then the sync update. Any failing stage returns its reply at once, so
' Modified stays True and the later stages are skipped; a failed proxy update, for example, skips
' the after hook.
Dim replyContext = Await BeforeUpdateUserCodeAsync()
If Not replyContext.Success Then
Return replyContext
End If
' One proxy instance serves both the update and UpdateLKDataAsync below.
Dim proxy As New ReportPupilLevelProxy(UseMaster, False)
replyContext = Await proxy.UpdateReportPupilLevelModelAsync(ItemModel)
If Not replyContext.Success Then
Return replyContext
End If
replyContext = Await AfterUpdateUserCodeAsync()
If Not replyContext.Success Then
Return replyContext
End If
Modified = False
' Runs after Modified is cleared. Its outcome is not reflected in the reply returned to the
' caller.
Await UpdateLKDataAsync(proxy)
Return replyContext
End Function

''' <summary>
''' The model's state decides the call. An added or modified record is sent as a new model holding
''' only the four keys; a deleted record is sent by its ReportPupilLevel key; a record in neither
''' state sends nothing. ItemModel must be loaded, since its state flags are read directly.
''' </summary>
Public Async Function UpdateLKDataAsync(ReportPupilLevelProxy As ReportPupilLevelProxy) As Task
If ItemModel.WasAddedOrModified Then
' The keys come through the view-model getters, which return the ItemModel values here because a
' model is loaded.
Dim RecordLK As New Models.ReportPupilLevelModel With {
  .ReportPupilLevel = ReportPupilLevel,
  .ReportPupil = ReportPupil,
  .ReportTechnique = ReportTechnique,
  .ReportLevel = ReportLevel
  }
  Await ReportPupilLevelProxy.UpdateReportPupilLevelToSyncAsync(True, RecordLK)
ElseIf ItemModel.WasDeleted Then
Await ReportPupilLevelProxy.DeleteReportPupilLevelToSyncAsync(True, ReportPupilLevel)
End If
End Function

Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
' LookupsLoaded is set before the first await, so a second call made while the first is still
' running skips the reload instead of fetching twice. The method returns True in every case.
If Not LookupsLoaded Then
LookupsLoaded = True
' ConfigureAwait(False) lets the rest of the method, including the RaisePropertyChanged calls,
' resume on a thread-pool thread rather than on the caller's context.
Dim reportLevelReply = Await (New ReportLevelProxy(UseMaster, False)).ReportLevelLookupAsync("").ConfigureAwait(False)
Dim reportLevelList As New List(Of LKReportLevelViewModel)
' On failure an empty list is stored instead of Nothing. For a parentless item,
' AvailableReportLevelLK then filters an empty list rather than returning Nothing.
If reportLevelReply.Success Then
  For Each lkRecord As Models.LKReportLevelModel In reportLevelReply.ModelList
    reportLevelList.Add(New LKReportLevelViewModel With {.LKReportLevelModel = lkRecord})
  Next
  ReportLevelLK = reportLevelList
Else
  ReportLevelLK = New List(Of LKReportLevelViewModel)
End If
' The filtered list and the display name are notified by name, because the ReportLevelLK setter
' itself raises only ReportLevel.
RaisePropertyChanged(NameOf(AvailableReportLevelLK))
RaisePropertyChanged("ReportLevel_DisplayName")
' The technique list loads after the level list, with the same failure rule and notifications.
Dim reportTechniqueReply = Await (New ReportTechniqueProxy(UseMaster, False)).ReportTechniqueLookupAsync("").ConfigureAwait(False)
Dim reportTechniqueList As New List(Of LKReportTechniqueViewModel)
If reportTechniqueReply.Success Then
  For Each lkRecord As Models.LKReportTechniqueModel In reportTechniqueReply.ModelList
    reportTechniqueList.Add(New LKReportTechniqueViewModel With {.LKReportTechniqueModel = lkRecord})
  Next
  ReportTechniqueLK = reportTechniqueList
Else
  ReportTechniqueLK = New List(Of LKReportTechniqueViewModel)
End If
RaisePropertyChanged(NameOf(AvailableReportTechniqueLK))
RaisePropertyChanged("ReportTechnique_DisplayName")
End If
' Awaited on every call, including calls that skipped loading because LookupsLoaded was already
' True.
Await LoadLookupsCompletedAsync()
Return True
End Function

End Class
