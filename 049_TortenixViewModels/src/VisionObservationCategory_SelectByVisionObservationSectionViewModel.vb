' Wraps one VisionObservationCategory_SelectByVisionObservationSectionModel row, held in the base
' class's ItemModelBase, as a bindable list item. Each data property reads from that model, or
' returns a fixed placeholder in design mode, and on assignment passes the value through
' ChangePropertyValue, marks the model and this item modified, flags the parent collection when
' attached, and reports the prior value to PropertyModified. Every data property has _Label,
' _Visible and _ToolTip companions that consult user overrides first and then fall back to
' built-in defaults. The constructor must receive a collection before any setter runs, because
' setters reach the model and, when attached, the collection.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.ComponentModel


Public Class VisionObservationCategory_SelectByVisionObservationSectionViewModel
	Inherits ListItemBaseViewModel

	''' <summary>
	''' Stored by the constructor only outside design mode. Setters dereference it whenever Attached
	''' is true, so an attached item needs a non-null collection.
	''' </summary>
	Public Property ParentCollection As VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection

	''' <summary>
	''' Typed view over ItemModelBase. CType throws InvalidCastException if the base field holds a
	''' different model type; a Nothing base field reads back as Nothing.
	''' </summary>
	Public Shadows Property ItemModel() As VisionObservationCategory_SelectByVisionObservationSectionModel
		Get
			Return CType(MyBase.ItemModelBase, VisionObservationCategory_SelectByVisionObservationSectionModel)
		End Get
		Set(value As VisionObservationCategory_SelectByVisionObservationSectionModel)
			ItemModelBase = value
		End Set
	End Property

#Region " Public Properties & Fields "

	<VSEditor("tblVisionObservationCategory", "VisionObservationCategory")>
	Public Property VisionObservationCategory() As Guid
		Get
			' Design mode returns a fixed placeholder Guid so a designer can bind without any
			' model loaded.
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel Is Nothing Then
					' Nothing converts to the Guid default value, not a null reference, so a
					' caller cannot tell a missing model from a stored default.
					Return Nothing
				Else
					Return ItemModel.VisionObservationCategory
				End If
			End If
		End Get
		Set(value As Guid)
			' The setter has no null check, so ItemModel must be assigned first. OldValue is
			' captured before ChangePropertyValue so PropertyModified receives the value that
			' existed before the change.
			Dim OldValue = ItemModel.VisionObservationCategory
			If ChangePropertyValue(ItemModel.VisionObservationCategory, value, "VisionObservationCategory") Then RaisePropertyChanged("VisionObservationCategory")
			' These bookkeeping steps run whether or not ChangePropertyValue reported a change, so
			' assigning the same value still marks the model, this item and an attached collection
			' as modified.
			ItemModel.MarkAsModified()
			' Only attached items push the modified flag up to the collection; a detached item
			' tracks changes on itself alone.
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Guid)("VisionObservationCategory", OldValue, True)
		End Set
	End Property
	''' <summary>
	''' UserGetLabelDsc may supply an override through its ByRef argument; when it returns False,
	''' the label comes from the language table keyed by the property name, with the English text as
	''' fallback.
	''' </summary>
	Public ReadOnly Property VisionObservationCategory_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("VisionObservationCategory", Label) Then Label = Language.GetLanguageString(NameOf(VisionObservationCategory), "Vision Observation Category")
			Return Label
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategory_Visible() As Boolean
		Get
			' Hidden gives False and Visible gives True. Useful also gives True in both Browse and
			' other modes for this field. Any other enum value falls through to False.
			Select Case UserCodeCheckVisibility("VisionObservationCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategory_ToolTip() As String
		Get
			' A user-defined tooltip wins; an empty result is replaced by an "Enter" prompt built
			' from the property name.
			Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategory")
			If ToolTip = "" Then ToolTip = "Enter VisionObservationCategory"
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
	Public Property VisionObservationCategoryDsc() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(VisionObservationCategoryDsc Value)"
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.VisionObservationCategoryDsc
				End If
			End If
		End Get
		Set(value As String)
			' A Nothing assignment is ignored entirely, so no change or modified flag is recorded.
			' An empty string is still accepted and stored.
			If value IsNot Nothing Then
				Dim OldValue = ItemModel.VisionObservationCategoryDsc
				If ChangePropertyValue(ItemModel.VisionObservationCategoryDsc, value, "VisionObservationCategoryDsc") Then RaisePropertyChanged("VisionObservationCategoryDsc")
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)("VisionObservationCategoryDsc", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VisionObservationCategoryDsc_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("VisionObservationCategoryDsc", Label) Then Label = Language.GetLanguageString(NameOf(VisionObservationCategoryDsc), "Vision Observation Category")
			Return Label
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategoryDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationCategoryDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' In Browse mode an empty description hides the field. VB compares Nothing
						' as equal to "", so a missing model or a null value also hides it;
						' outside Browse it stays visible.
						If VisionObservationCategoryDsc = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategoryDsc_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategoryDsc")
			If ToolTip = "" Then ToolTip = "Enter VisionObservationCategoryDsc"
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
	Public Property VisionObservationCategoryNo() As Byte
		Get
			If Bootstrapper.isDesignMode Then
				' A design-time placeholder of 1 keeps number editors populated in the designer.
				Return 1
			Else
				If ItemModel Is Nothing Then
					' Nothing converts to 0 for a Byte, so a missing model reads the same as a
					' stored zero.
					Return Nothing
				Else
					Return ItemModel.VisionObservationCategoryNo
				End If
			End If
		End Get
		Set(value As Byte)
			' As with the other setters, ItemModel must be non-null here, since OldValue is read
			' without a guard.
			Dim OldValue = ItemModel.VisionObservationCategoryNo
			If ChangePropertyValue(ItemModel.VisionObservationCategoryNo, value, "VisionObservationCategoryNo") Then RaisePropertyChanged("VisionObservationCategoryNo")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Byte)("VisionObservationCategoryNo", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property VisionObservationCategoryNo_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("VisionObservationCategoryNo", Label) Then Label = Language.GetLanguageString(NameOf(VisionObservationCategoryNo), "Vision Observation Category No")
			Return Label
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategoryNo_Visible() As Boolean
		Get
			' Visibility follows the same rule as VisionObservationCategory: only Hidden or an
			' unrecognised value hides it.
			Select Case UserCodeCheckVisibility("VisionObservationCategoryNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategoryNo_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategoryNo")
			If ToolTip = "" Then ToolTip = "Enter VisionObservationCategoryNo"
			Return ToolTip
		End Get
	End Property

	''' <summary>
	''' The section key uses the same placeholder, Nothing-to-default and bookkeeping pattern as the
	''' category key.
	''' </summary>
	<VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
	Public Property VisionObservationSection() As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.VisionObservationSection
				End If
			End If
		End Get
		Set(value As Guid)
			' Changing the section records the old key through PropertyModified so listeners can
			' compare the before and after values.
			Dim OldValue = ItemModel.VisionObservationSection
			If ChangePropertyValue(ItemModel.VisionObservationSection, value, "VisionObservationSection") Then RaisePropertyChanged("VisionObservationSection")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Guid)("VisionObservationSection", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property VisionObservationSection_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("VisionObservationSection", Label) Then Label = Language.GetLanguageString(NameOf(VisionObservationSection), "Vision Observation Section")
			Return Label
		End Get
	End Property
	Public ReadOnly Property VisionObservationSection_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationSection")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property VisionObservationSection_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("VisionObservationSection")
			If ToolTip = "" Then ToolTip = "Enter VisionObservationSection"
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)>
	Public Property CategoryExplanation() As String
		Get
			' The design-mode text is a visible placeholder, so the designer shows the field's
			' name inside brackets instead of an empty box.
			If Bootstrapper.isDesignMode Then
				Return "(CategoryExplanation Value)"
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.CategoryExplanation
				End If
			End If
		End Get
		Set(value As String)
			' Nothing is ignored here as well; only non-null text reaches ChangePropertyValue and
			' the modified flags.
			If value IsNot Nothing Then
				Dim OldValue = ItemModel.CategoryExplanation
				If ChangePropertyValue(ItemModel.CategoryExplanation, value, "CategoryExplanation") Then RaisePropertyChanged("CategoryExplanation")
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified(Of String)("CategoryExplanation", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property CategoryExplanation_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("CategoryExplanation", Label) Then Label = Language.GetLanguageString(NameOf(CategoryExplanation), "Category Explanation")
			Return Label
		End Get
	End Property
	Public ReadOnly Property CategoryExplanation_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("CategoryExplanation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
						' Same Browse rule as the description: an empty or Nothing explanation is
						' hidden when browsing and shown when editing.
						If CategoryExplanation = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property CategoryExplanation_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("CategoryExplanation")
			If ToolTip = "" Then ToolTip = "Enter CategoryExplanation"
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
	Public Property NoOfQuestions() As Byte
		Get
			' Design mode returns 1; with no model, Nothing yields 0.
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.NoOfQuestions
				End If
			End If
		End Get
		Set(value As Byte)
			' No range check is made before storing; the Byte type alone limits the value to 0
			' through 255.
			Dim OldValue = ItemModel.NoOfQuestions
			If ChangePropertyValue(ItemModel.NoOfQuestions, value, "NoOfQuestions") Then RaisePropertyChanged("NoOfQuestions")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Byte)("NoOfQuestions", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property NoOfQuestions_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("NoOfQuestions", Label) Then Label = Language.GetLanguageString(NameOf(NoOfQuestions), "No Of Questions")
			Return Label
		End Get
	End Property
	Public ReadOnly Property NoOfQuestions_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("NoOfQuestions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property NoOfQuestions_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("NoOfQuestions")
			If ToolTip = "" Then ToolTip = "Enter NoOfQuestions"
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblVisionObservationCategory", "Archive")>
	Public Property Archive() As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				' Nothing converts to False for a Boolean, so design mode and a missing model both
				' read as not archived.
				Return Nothing
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.Archive
				End If
			End If
		End Get
		Set(value As Boolean)
			' Setting Archive follows the same steps as the other fields; the archive state is not
			' acted on anywhere in this class.
			Dim OldValue = ItemModel.Archive
			If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Boolean)("Archive", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property Archive_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("Archive", Label) Then Label = Language.GetLanguageString(NameOf(Archive), "Archive")
			Return Label
		End Get
	End Property
	Public ReadOnly Property Archive_Visible() As Boolean
		Get
			' The Useful case returns True whether or not the view is in Browse mode.
			Select Case UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Archive_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("Archive")
			If ToolTip = "" Then ToolTip = "Enter Archive"
			Return ToolTip
		End Get
	End Property

	''' <summary>
	''' Unlike the other properties, this attribute names tblvisionObservationCategoryResponse as
	''' its table, though the value is still read from and written to ItemModel.
	''' </summary>
	<VSEditor("tblvisionObservationCategoryResponse", "NoOfQuestionsAnswered")>
	Public Property NoOfQuestionsAnswered() As Byte
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.NoOfQuestionsAnswered
				End If
			End If
		End Get
		Set(value As Byte)
			' OldValue is captured before the update so PropertyModified can report the previous
			' answered count.
			Dim OldValue = ItemModel.NoOfQuestionsAnswered
			If ChangePropertyValue(ItemModel.NoOfQuestionsAnswered, value, "NoOfQuestionsAnswered") Then RaisePropertyChanged("NoOfQuestionsAnswered")
			ItemModel.MarkAsModified()
			If Me.Attached Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(Of Byte)("NoOfQuestionsAnswered", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property NoOfQuestionsAnswered_Label() As String
		Get
			Dim Label As String = ""
			If Not UserGetLabelDsc("NoOfQuestionsAnswered", Label) Then Label = Language.GetLanguageString(NameOf(NoOfQuestionsAnswered), "No Of Questions Answered")
			Return Label
		End Get
	End Property
	Public ReadOnly Property NoOfQuestionsAnswered_Visible() As Boolean
		Get
			' No empty check applies here; a count of 0 stays visible in Browse mode.
			Select Case UserCodeCheckVisibility("NoOfQuestionsAnswered")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Useful
					If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property NoOfQuestionsAnswered_ToolTip() As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("NoOfQuestionsAnswered")
			If ToolTip = "" Then ToolTip = "Enter NoOfQuestionsAnswered"
			Return ToolTip
		End Get
	End Property

	''' <summary>
	''' A positive user width is used; zero or a negative value falls back to 800. For example, 0
	''' gives 800 and 1024 gives 1024. UserGetFormWidth is called twice when it succeeds.
	''' </summary>
	Public ReadOnly Property FormWidth As Integer
		Get
			If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
		End Get
	End Property
	''' <summary>
	''' Same rule as the width, with 300 as the default, so a stored height of -1 yields 300.
	''' </summary>
	Public ReadOnly Property FormHeight As Integer
		Get
			If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 300
		End Get
	End Property

	''' <summary>
	''' Delegates to the parent collection and returns Nothing when no collection was stored, as in
	''' design mode.
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property
	''' <summary>
	''' Resolved the same way as ParentRecordCardViewModel, returning Nothing when no collection was
	''' stored.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing Else Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region

#Region " Constructors "

	''' <summary>
	''' In design mode both arguments are ignored, so the item is never attached or added to a list.
	''' Otherwise, with Attach True the item joins the collection's vmList at once, and
	''' ParentCollection must then be non-null.
	''' </summary>
	Public Sub New(ParentCollection As VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection, Attach As Boolean)
		If Not Bootstrapper.isDesignMode Then
			Me.ParentCollection = ParentCollection
			Attached = Attach
			If Attach Then Me.ParentCollection.vmList.Add(Me)
		End If
		' Initialisation runs in both modes, after any attachment.
		ViewModelInitialisation()
	End Sub
	''' <summary>
	''' Starts on the first tab and sets the item type text. The toolbar is built only at run time,
	''' because DefineMenuToolBar is skipped in design mode.
	''' </summary>
	Private Sub ViewModelInitialisation()
		SelectedTabIndex = 0
		ItemTypeDsc = "VisionObservationCategory_SelectByVisionObservationSections"
		If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
	End Sub

#End Region

#Region " IBaseViewModel Interface "

	''' <summary>
	''' Builds a sample item for designers: a fresh collection and an empty model. Under design mode
	''' the constructor skips attachment, so the collection's vmList stays empty; outside design
	''' mode the item would be added to that new collection.
	''' </summary>
	Public Shared ReadOnly Property VisionObservationCategory_SelectByVisionObservationSectionViewModel_DesignMode() As VisionObservationCategory_SelectByVisionObservationSectionViewModel
		Get
			Dim ViewModel As New VisionObservationCategory_SelectByVisionObservationSectionViewModel(New VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection, True)
			Dim Model As New VisionObservationCategory_SelectByVisionObservationSectionModel()
			' Assigning through the shadowed ItemModel stores the model in ItemModelBase, so every
			' getter now reads from this empty model.
			ViewModel.ItemModel = Model
			Return ViewModel
		End Get
	End Property

#End Region
End Class
