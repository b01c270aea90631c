' Wraps one ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel row so a view
' can bind to it, combining columns from the tblReportLevel, tblReportDisciplineTechnique and
' tblReportTechnique tables. For each column there is a value property plus _Label, _Visible and
' _ToolTip companions that ask user-level overrides first and fall back to built-in defaults.
' Every setter writes straight into ItemModel and then flags the change at three levels: the
' model, the parent collection when this row is attached, and this view model. The setter then
' reports the old value to the base class. The constructor wires the row to its collection before
' initialisation runs, and design mode skips that wiring and returns placeholder values instead.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices

''' <summary>
''' The base class holds the untyped state used throughout: ItemModelBase, ParentListCollection,
''' Attached, Modified and ViewMode, plus the user override hooks for labels, visibility and
''' tooltips.
''' </summary>
Public Class ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel
		Inherits ListItemBaseViewModel

#Region "ViewModel ParentCollection"

''' <summary>
''' Typed view of the base class's ParentListCollection. The constructor only assigns it outside
''' design mode, so in design mode this is Nothing and any caller must guard for that.
''' </summary>
Public ReadOnly Property ParentCollection As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModelCollection
		Get
			Return ParentListCollection
		End Get
End Property

#End Region

#Region "Strongly Typed ViewModel"

''' <summary>
''' Every column property below reads and writes through this model. While it is Nothing, getters
''' return the type's default and setters do nothing, so a row is inert until a model is assigned.
''' </summary>
Public Property ItemModel As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel
		Get
			Return ItemModelBase
		End Get
		Set(value as ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel)
			ItemModelBase = value
		End Set
End Property

#End Region

#Region "Properties"

<VSEditor("tblReportLevel", "ColourHex", MaxLength:=9)> 
Public Property ColourHex As String
		Get
			' Design mode returns a visible placeholder so a designer shows something without a
			' model or a data connection.
			If Bootstrapper.IsDesignMode Then Return "(ColourHex Value)"
			If Not ItemModel Is Nothing Then
				Return ItemModel.ColourHex
			End If
			' For a String this returns a null reference, which the ColourHex_Visible check then
			' treats the same as an empty string.
			Return Nothing
		End Get
		Set(ByVal value As String)
			' A null assignment is dropped before anything is touched, so no value changes and no
			' modified flags are raised; clearing the text means assigning an empty string.
			If value is Nothing Then Return
			If Not ItemModel Is Nothing Then
				' The old value is captured before ChangePropertyValue overwrites the model field,
				' so PropertyModified below receives the previous value and not the new one.
				Dim  CurrentValue = ItemModel.ColourHex
				' PropertyChanged is raised only when ChangePropertyValue returns True, so
				' bindings are notified only for the cases that call reports as a change.
				If ChangePropertyValue(ItemModel.ColourHex, value,"ColourHex") Then RaisePropertyChanged("ColourHex")
				' These flags are set whether or not ChangePropertyValue reported a change, so
				' assigning the same value still marks the model, the collection and this row as
				' modified.
				ItemModel.MarkAsModified()
				' Only rows created with Attach True push the flag up to the collection; a
				' detached row marks itself and its model but leaves the collection's Modified
				' unchanged.
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of String)("ColourHex", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property ColourHex_Label As String
		Get
			Dim _labelDsc As String = ""
			' UserGetLabelDsc fills _labelDsc by reference; when it returns True that user text
			' wins, otherwise the language lookup with the English default "Colour Hex" supplies
			' the label.
			If Not UserGetLabelDsc("ColourHex", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property ColourHex_Visible As Boolean
		Get
			' NotVisible and AlwaysVisible decide outright. IfValue depends on the view mode, and
			' any other enum value hides the field.
			Select Case UserCodeCheckVisibility("ColourHex")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					' Under IfValue, only the AllInputFields mode hides an empty field, and every
					' other view mode shows it.
					Select Case ViewMode
						Case = TortenixCoreEnums.ViewModeEnum.AllInputFields
							' In VB, comparing with "" is also True for a null string, so a row
							' whose model has no colour is hidden here just as one holding "" is.
							If ColourHex = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				' Any visibility value not handled above hides the field, so a new enum member
				' stays hidden until it is given a case here.
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property ColourHex_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("ColourHex")
			' A user-defined tooltip that is empty or Nothing (Nothing = "" is True in VB) falls
			' back to the generic "Enter ColourHex" text.
			If ToolTipText = "" Then ToolTipText = "Enter ColourHex"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportLevel", "LevelDsc", MaxLength:=30)> 
Public Property LevelDsc As String
		Get
			' Same placeholder pattern as ColourHex; the designer sees "(LevelDsc Value)".
			If Bootstrapper.IsDesignMode Then Return "(LevelDsc Value)"
			If Not ItemModel Is Nothing Then
				Return ItemModel.LevelDsc
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			' Null is ignored for the level description as well, leaving the current text and the
			' modified state unchanged.
			If value is Nothing Then Return
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.LevelDsc
				If ChangePropertyValue(ItemModel.LevelDsc, value,"LevelDsc") Then RaisePropertyChanged("LevelDsc")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of String)("LevelDsc", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property LevelDsc_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("LevelDsc", _labelDsc) Then
				' The default English label is "Level", not the property name, when no user label
				' is defined.
				_labelDsc = XperiosLanguage.GetLanguageString("LevelDsc", "Level")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property LevelDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LevelDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case = TortenixCoreEnums.ViewModeEnum.AllInputFields
							' An empty or null level description hides the field under IfValue in
							' AllInputFields mode.
							If LevelDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property LevelDsc_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("LevelDsc")
			If ToolTipText = "" Then ToolTipText = "Enter LevelDsc"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportLevel", "LevelPosition")> 
Public Property LevelPosition As Int32
		Get
			' Integer columns show 1 in design mode rather than a text placeholder.
			If Bootstrapper.IsDesignMode Then Return 1
			If Not ItemModel Is Nothing Then
				Return ItemModel.LevelPosition
			End If
			' Return Nothing from an Int32 property yields 0, so a row with no model reads as
			' LevelPosition 0.
			Return Nothing
		End Get
		Set(ByVal value As Int32)
			' Value-type setters have no null guard because an Int32 cannot be Nothing; assigning
			' Nothing from VB arrives here as 0 and is written like any other value.
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.LevelPosition
				If ChangePropertyValue(ItemModel.LevelPosition, value,"LevelPosition") Then RaisePropertyChanged("LevelPosition")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of Int32)("LevelPosition", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property LevelPosition_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("LevelPosition", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("LevelPosition", "Level Position")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property LevelPosition_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LevelPosition")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case = TortenixCoreEnums.ViewModeEnum.AllInputFields
							' "= nothing" on an Int32 compares against 0. For example,
							' LevelPosition 0 is hidden under IfValue in AllInputFields mode while
							' LevelPosition 3 is shown, so a real position of 0 cannot be told
							' apart from an unset one here.
							If LevelPosition = nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property LevelPosition_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("LevelPosition")
			If ToolTipText = "" Then ToolTipText = "Enter LevelPosition"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportLevel", "NumericValue")> 
Public Property NumericValue As Int32
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If Not ItemModel Is Nothing Then
				Return ItemModel.NumericValue
			End If
			Return Nothing
		End Get
		Set(ByVal value As Int32)
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.NumericValue
				If ChangePropertyValue(ItemModel.NumericValue, value,"NumericValue") Then RaisePropertyChanged("NumericValue")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of Int32)("NumericValue", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property NumericValue_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("NumericValue", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("NumericValue", "Numeric Value")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property NumericValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("NumericValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case = TortenixCoreEnums.ViewModeEnum.AllInputFields
							' NumericValue follows the same rule: a value of 0 hides the field
							' under IfValue in AllInputFields mode, even when 0 is the stored
							' value.
							If NumericValue = nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property NumericValue_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("NumericValue")
			If ToolTipText = "" Then ToolTipText = "Enter NumericValue"
			Return ToolTipText
		End Get
End Property

''' <summary>
''' Unlike the level columns above, Position is tagged to tblReportDisciplineTechnique, so this row
''' carries ordering from the link table next to the level's own LevelPosition.
''' </summary>
<VSEditor("tblReportDisciplineTechnique", "Position")> 
Public Property Position As Int32
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If Not ItemModel Is Nothing Then
				Return ItemModel.Position
			End If
			Return Nothing
		End Get
		Set(ByVal value As Int32)
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.Position
				If ChangePropertyValue(ItemModel.Position, value,"Position") Then RaisePropertyChanged("Position")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of Int32)("Position", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property Position_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("Position", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property Position_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Position")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case = TortenixCoreEnums.ViewModeEnum.AllInputFields
							' Position 0 is treated as no value and hidden under IfValue in
							' AllInputFields mode, while Position 1 or higher stays visible.
							If Position = nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property Position_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("Position")
			If ToolTipText = "" Then ToolTipText = "Enter Position"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportDisciplineTechnique", "ReportDiscipline")> 
Public Property ReportDiscipline As System.Guid
		Get
			' Parsing an all-zero string produces the same value as Guid.Empty; design mode has no
			' real key to show.
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not ItemModel Is Nothing Then
				Return ItemModel.ReportDiscipline
			End If
			' Return Nothing from a Guid property yields Guid.Empty, so a row without a model
			' reports an empty key rather than failing.
			Return Nothing
		End Get
		Set(ByVal value As System.Guid)
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.ReportDiscipline
				If ChangePropertyValue(ItemModel.ReportDiscipline, value,"ReportDiscipline") Then RaisePropertyChanged("ReportDiscipline")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of System.Guid)("ReportDiscipline", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property ReportDiscipline_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("ReportDiscipline", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property ReportDiscipline_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReportDiscipline")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					' The Guid columns have no emptiness check, so under IfValue they are visible
					' in every view mode, even when the key is Guid.Empty.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property ReportDiscipline_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("ReportDiscipline")
			If ToolTipText = "" Then ToolTipText = "Enter ReportDiscipline"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportLevel", "ReportLevel")> 
Public Property ReportLevel As System.Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not ItemModel Is Nothing Then
				Return ItemModel.ReportLevel
			End If
			' As with ReportDiscipline, no model means Guid.Empty is returned here.
			Return Nothing
		End Get
		Set(ByVal value As System.Guid)
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.ReportLevel
				' Changing this key only updates the wrapped model and the modified flags; no
				' reload of the level's description, colour or numeric value happens in this
				' class.
				If ChangePropertyValue(ItemModel.ReportLevel, value,"ReportLevel") Then RaisePropertyChanged("ReportLevel")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of System.Guid)("ReportLevel", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property ReportLevel_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("ReportLevel", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property ReportLevel_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReportLevel")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					' IfValue again always shows the level key, because no Guid case is checked.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property ReportLevel_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("ReportLevel")
			If ToolTipText = "" Then ToolTipText = "Enter ReportLevel"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportDisciplineTechnique", "ReportTechnique")> 
Public Property ReportTechnique As System.Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not ItemModel Is Nothing Then
				Return ItemModel.ReportTechnique
			End If
			Return Nothing
		End Get
		Set(ByVal value As System.Guid)
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.ReportTechnique
				' Reassigning the technique key leaves TechniqueDsc and ReportTechniqueCategory
				' untouched; those must be set separately if they should follow the new key.
				If ChangePropertyValue(ItemModel.ReportTechnique, value,"ReportTechnique") Then RaisePropertyChanged("ReportTechnique")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of System.Guid)("ReportTechnique", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property ReportTechnique_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("ReportTechnique", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property ReportTechnique_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReportTechnique")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property ReportTechnique_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("ReportTechnique")
			If ToolTipText = "" Then ToolTipText = "Enter ReportTechnique"
			Return ToolTipText
		End Get
End Property

''' <summary>
''' This column comes from tblReportTechnique, the third table this row draws on, alongside
''' TechniqueDsc below.
''' </summary>
<VSEditor("tblReportTechnique", "ReportTechniqueCategory")> 
Public Property ReportTechniqueCategory As System.Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not ItemModel Is Nothing Then
				Return ItemModel.ReportTechniqueCategory
			End If
			Return Nothing
		End Get
		Set(ByVal value As System.Guid)
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.ReportTechniqueCategory
				If ChangePropertyValue(ItemModel.ReportTechniqueCategory, value,"ReportTechniqueCategory") Then RaisePropertyChanged("ReportTechniqueCategory")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of System.Guid)("ReportTechniqueCategory", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property ReportTechniqueCategory_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("ReportTechniqueCategory", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("ReportTechniqueCategory", "Report Technique Category")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property ReportTechniqueCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReportTechniqueCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property ReportTechniqueCategory_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("ReportTechniqueCategory")
			If ToolTipText = "" Then ToolTipText = "Enter ReportTechniqueCategory"
			Return ToolTipText
		End Get
End Property

<VSEditor("tblReportTechnique", "TechniqueDsc", MaxLength:=100)> 
Public Property TechniqueDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(TechniqueDsc Value)"
			If Not ItemModel Is Nothing Then
				Return ItemModel.TechniqueDsc
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			' The null guard applies to the technique description too, so only an empty string
			' clears it.
			If value is Nothing Then Return
			If Not ItemModel Is Nothing Then
				Dim  CurrentValue = ItemModel.TechniqueDsc
				If ChangePropertyValue(ItemModel.TechniqueDsc, value,"TechniqueDsc") Then RaisePropertyChanged("TechniqueDsc")
				ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified=True
				Modified = True
				MyBase.PropertyModified(Of String)("TechniqueDsc", CurrentValue, true)

				End If
		End Set
End Property

Public ReadOnly Property TechniqueDsc_Label As String
		Get
			Dim _labelDsc As String = ""
			If Not UserGetLabelDsc("TechniqueDsc", _labelDsc) Then
				_labelDsc = XperiosLanguage.GetLanguageString("TechniqueDsc", "Technique")
			End If
			Return _labelDsc
		End Get 
End Property

Public ReadOnly Property TechniqueDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TechniqueDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.IfValue
					Select Case ViewMode
						Case = TortenixCoreEnums.ViewModeEnum.AllInputFields
							' An empty or null technique description hides the field under IfValue
							' in AllInputFields mode.
							If TechniqueDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select

		End Get
End Property

Public ReadOnly Property TechniqueDsc_ToolTip As String
		Get
			Dim ToolTipText as String = UserDefinedToolTip("TechniqueDsc")
			If ToolTipText = "" Then ToolTipText = "Enter TechniqueDsc"
			Return ToolTipText
		End Get
End Property

''' <summary>
''' Forwards to the collection's updateable parent, returning Nothing instead of failing when the
''' row has no collection, as in design mode.
''' </summary>
Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
End Property

''' <summary>
''' Same forwarding and Nothing guard as ParentUpdateableViewModel, but for the container view
''' model.
''' </summary>
Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
End Property

#End Region

#Region "Initialisation"

''' <summary>
''' Attach True registers the row in the collection's VmList at construction, and Attach False
''' builds a standalone row that still points at the collection but does not flag it in setters.
''' </summary>
Public Sub New (ParentCollection As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModelCollection, Attach As Boolean)
		' In design mode the parent, the Attached flag and list registration are all skipped, so
		' ParentCollection stays Nothing and setters never reach the collection.
		If Not Bootstrapper.IsDesignMode Then
			ParentListCollection = ParentCollection
			Attached = Attach
			If Attach Then
				' The row is added to VmList before InitialiseViewModel runs, so the collection
				' already contains it while initialisation executes.
				Me.ParentCollection.VmList.Add(Me)
			End If
		End If
		' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar are called, so both
		' run with the item type already assigned.
		ItemTypeDsc = "ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplines"

	' Create a New ViewModel object
		InitialiseViewModel()

		' The menu and toolbar are defined last, after the parent link, item type and base
		' initialisation are in place.
		DefineMenuToolBar()
	End Sub

#End Region

#Region "Design Mode"

''' <summary>
''' Each read builds a fresh row and model, so designers get independent instances and nothing is
''' cached between reads.
''' </summary>
Public Shared ReadOnly Property ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel_DesignMode As ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel
		Get
			' A throwaway collection is passed with Attach True; under design mode the constructor
			' ignores both, but outside design mode the row would be registered in that new
			' collection's VmList.
			Dim X = New ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModel(New ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineViewModelCollection, True)
			Dim Y = New ReportDisciplineTechnique_SelectTechniquesLevelsByReportDisciplineModel
			' The base ItemModelBase is set directly to an empty model, so ItemModel is non-null
			' even though no data was loaded.
			X.ItemModelBase = Y
			Return X
		End Get
End Property

#End Region

End Class
