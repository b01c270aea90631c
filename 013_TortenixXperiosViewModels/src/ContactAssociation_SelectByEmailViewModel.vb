' Wraps one ContactAssociation_SelectByEmailModel row so a bound view can show and edit it, adding
' for each field a display label, a tooltip and a visibility flag. Getters read through ItemModel.
' Setters write into the model and then raise the dirty state on the model, on this item and, when
' attached, on the parent ContactAssociation_SelectByEmailViewModelCollection. Labels, tooltips
' and visibility first ask the user-code hooks of the base class and use built-in defaults only
' when those give nothing. In design mode the value getters return placeholder values and the
' constructor skips the parent link, so a designer can render the item with no data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
''' <summary>
''' One list item inside a ContactAssociation_SelectByEmailViewModelCollection; the model, parent
''' link, Attached and Modified state live in ListItemBaseViewModel.
''' </summary>
Public Class ContactAssociation_SelectByEmailViewModel
	Inherits ListItemBaseViewModel

#Region " Strongly Typed View Model "

	''' <summary>
	''' Typed view of the base ParentListCollection; it is Nothing when the item was built in design
	''' mode, because the constructor skips the assignment then.
	''' </summary>
	Public ReadOnly Property ParentCollection As ContactAssociation_SelectByEmailViewModelCollection
		Get
			Return Me.ParentListCollection
		End Get
	End Property

	''' <summary>
	''' Typed access to ItemModelBase; assigning a new model here raises no property notifications,
	''' so bound views are not refreshed by this setter alone.
	''' </summary>
	Public Property ItemModel() As ContactAssociation_SelectByEmailModel
		Get
			Return Me.ItemModelBase
		End Get
		Set(value As ContactAssociation_SelectByEmailModel)
			Me.ItemModelBase = value
		End Set
	End Property

#End Region

#Region " Properties "

	''' <summary>
	''' Every editable field below follows one pattern: a design-mode placeholder, a read from
	''' ItemModel, and a setter that records the change and marks everything dirty.
	''' </summary>
	<VSEditor("", "ContactAssociation")>
	Property ContactAssociation() As System.Guid
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.ContactAssociation
			End If
			' With no model, Nothing becomes the default Guid for this value type, so the
			' WhenEmpty check in ContactAssociation_Visible treats a missing model as empty.
			Return Nothing
		End Get
		Set(value As System.Guid)
			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.ContactAssociation
				' PropertyChanged is raised only when ChangePropertyValue reports a change, but
				' the dirty marking on the following lines runs either way, so writing an
				' unchanged value still flags the row as modified.
				If (Me.ChangePropertyValue(Me.ItemModel.ContactAssociation, value, "ContactAssociation")) Then
					RaisePropertyChanged("ContactAssociation")
				End If
				Me.ItemModel.MarkAsModified()
				' Only attached items push the dirty flag to the parent collection; an unattached
				' item marks just itself and its model.
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				' The value captured before the write is passed on, so PropertyModified sees both
				' the old value and the one now in the model.
				PropertyModified("ContactAssociation", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property ContactAssociation_Label() As String
		Get
			Dim S As String = ""
			' A label defined by user code wins; otherwise the language table is queried by field
			' key, with the English text as the fallback when no translation exists.
			If (UserGetLabelDsc("ContactAssociation", S) = False) Then
				S = XperiosLanguage.GetLanguageString("ContactAssociation", "Contact Association")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property ContactAssociation_Visible() As Boolean
		Get
			' Any visibility result other than the three handled cases falls through to the final
			' Return False and hides the field.
			Select Case UserCodeCheckVisibility("ContactAssociation")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					' WhenEmpty hides the field only in ReadOnlyActive mode and only when the
					' value is empty; in every other view mode the field shows even when blank.
					Dim X = Me.ViewMode
					If (X = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						If (ContactAssociation = Guid.Empty) Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property ContactAssociation_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("ContactAssociation")
			' In VB a Nothing string compares equal to "", so a missing user tooltip also falls
			' back to the generated text.
			If (S = "") Then S = "Enter ContactAssociation"
			Return S
		End Get
	End Property

	''' <summary>
	''' MaxLength on the editor attribute is metadata for the editor only; the setter itself does
	''' not check length.
	''' </summary>
	<VSEditor("", "ContactName", MaxLength:=100)>
	Property ContactName() As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "(ContactName Value)"
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.ContactName
			End If
			Return Nothing
		End Get
		Set(value As String)
			' A Nothing assignment is ignored outright, so string fields can be cleared only by
			' assigning "", never back to Nothing.
			If (value Is Nothing) Then Return

			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.ContactName
				If (Me.ChangePropertyValue(Me.ItemModel.ContactName, value, "ContactName")) Then
					RaisePropertyChanged("ContactName")
				End If
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("ContactName", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property ContactName_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("ContactName", S) = False) Then
				S = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property ContactName_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						' Select Case uses VB string equality, so a Nothing value from a missing
						' model matches Case "" and is hidden like an empty string.
						Select Case ContactName
							Case ""
								Return False
						End Select
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property ContactName_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("ContactName")
			If (S = "") Then S = "Enter ContactName"
			Return S
		End Get
	End Property

	<VSEditor("", "Email", MaxLength:=100)>
	Property Email() As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "(Email Value)"
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.Email
			End If
			Return Nothing
		End Get
		Set(value As String)
			If (value Is Nothing) Then Return

			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.Email
				If (Me.ChangePropertyValue(Me.ItemModel.Email, value, "Email")) Then
					RaisePropertyChanged("Email")
				End If
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("Email", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property Email_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("Email", S) = False) Then
				S = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property Email_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						Select Case Email
							Case ""
								Return False
						End Select
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property Email_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("Email")
			If (S = "") Then S = "Enter Email"
			Return S
		End Get
	End Property

	<VSEditor("", "FirstName", MaxLength:=30)>
	Property FirstName() As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "(FirstName Value)"
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.FirstName
			End If
			Return Nothing
		End Get
		Set(value As String)
			If (value Is Nothing) Then Return

			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.FirstName
				If (Me.ChangePropertyValue(Me.ItemModel.FirstName, value, "FirstName")) Then
					RaisePropertyChanged("FirstName")
				End If
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("FirstName", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property FirstName_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("FirstName", S) = False) Then
				S = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property FirstName_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						Select Case FirstName
							Case ""
								Return False
						End Select
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property FirstName_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("FirstName")
			If (S = "") Then S = "Enter FirstName"
			Return S
		End Get
	End Property

	<VSEditor("", "Individual")>
	Property Individual() As System.Int32
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return 1
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.Individual
			End If
			' Nothing for an Int32 yields 0, which Individual_Visible treats as empty; in design
			' mode the placeholder 1 keeps the field visible.
			Return Nothing
		End Get
		Set(value As System.Int32)
			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.Individual
				If (Me.ChangePropertyValue(Me.ItemModel.Individual, value, "Individual")) Then
					RaisePropertyChanged("Individual")
				End If
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("Individual", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property Individual_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("Individual", S) = False) Then
				S = XperiosLanguage.GetLanguageString("Individual", "Individual")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property Individual_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Individual")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						' For integer fields 0 is the empty value: in ReadOnlyActive mode with
						' WhenEmpty, Individual = 0 hides the field and any other number shows it.
						Select Case Individual
							Case 0
								Return False
						End Select
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property Individual_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("Individual")
			If (S = "") Then S = "Enter Individual"
			Return S
		End Get
	End Property

	<VSEditor("", "LastName", MaxLength:=30)>
	Property LastName() As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "(LastName Value)"
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.LastName
			End If
			Return Nothing
		End Get
		Set(value As String)
			If (value Is Nothing) Then Return

			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.LastName
				If (Me.ChangePropertyValue(Me.ItemModel.LastName, value, "LastName")) Then
					RaisePropertyChanged("LastName")
				End If
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("LastName", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property LastName_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("LastName", S) = False) Then
				S = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property LastName_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						Select Case LastName
							Case ""
								Return False
						End Select
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property LastName_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("LastName")
			If (S = "") Then S = "Enter LastName"
			Return S
		End Get
	End Property

	<VSEditor("", "RecordType")>
	Property RecordType() As System.Int32
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return 1
			ElseIf (Me.ItemModel IsNot Nothing) Then
				Return Me.ItemModel.RecordType
			End If
			Return Nothing
		End Get
		Set(value As System.Int32)
			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.RecordType
				If (Me.ChangePropertyValue(Me.ItemModel.RecordType, value, "RecordType")) Then
					RaisePropertyChanged("RecordType")
				End If
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("RecordType", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property RecordType_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("RecordType", S) = False) Then
				S = XperiosLanguage.GetLanguageString("RecordType", "Record Type")
			End If
			Return S
		End Get
	End Property


	Public ReadOnly Property RecordType_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("RecordType")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						Select Case RecordType
							Case 0
								Return False
						End Select
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property RecordType_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("RecordType")
			If (S = "") Then S = "Enter RecordType"
			Return S
		End Get
	End Property

	''' <summary>
	''' Unlike the other fields, ZendevioID is nullable, and its emptiness is judged by HasValue
	''' rather than by a sentinel value.
	''' </summary>
	<VSEditor("", "ZendevioID")>
	Property ZendevioID() As System.Nullable(Of System.Guid)
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf (Me.ItemModel IsNot Nothing) Then
				' When the model has no value, control falls through to the empty Nullable below,
				' so both paths give the same result for a missing ID.
				If (Me.ItemModel.ZendevioID.HasValue) Then Return Me.ItemModel.ZendevioID
			End If
			Return New Nullable(Of System.Guid)
		End Get
		Set(value As System.Nullable(Of System.Guid))
			If (Me.ItemModel IsNot Nothing) Then
				Dim OriginalValue = Me.ItemModel.ZendevioID
				If (Me.ChangePropertyValue(Me.ItemModel.ZendevioID, value, "ZendevioID")) Then
					RaisePropertyChanged("ZendevioID")
					' ZendevioID_Visible depends on ZendevioID.HasValue, so it is raised together
					' with the value. A bound view then re-evaluates visibility when the ID is set
					' or cleared.
					RaisePropertyChanged("ZendevioID_Visible")
				End If
				' These dirty steps run whether or not the ID actually changed, as in the other
				' setters.
				Me.ItemModel.MarkAsModified()
				If (Me.Attached) Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("ZendevioID", OriginalValue, True)
			End If
		End Set
	End Property

	ReadOnly Property ZendevioID_Label() As String
		Get
			Dim S As String = ""
			If (UserGetLabelDsc("ZendevioID", S) = False) Then
				S = XperiosLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
			End If
			Return S
		End Get
	End Property

	''' <summary>
	''' A checkbox-style switch over the presence of ZendevioID; it can remove an ID but never
	''' creates one.
	''' </summary>
	Public Property ZendevioID_IsChecked() As Boolean
		Get
			' True exactly when an ID is present. This mirrors the same HasValue test that
			' ZendevioID_Visible uses.
			Return Me.ZendevioID.HasValue
		End Get
		Set(value As Boolean)
			' The previous state is taken before any clearing, so PropertyModified receives the
			' presence flag as it was before this assignment.
			Dim PreviousValue = Me.ZendevioID.HasValue
			' Unchecking goes through the ZendevioID setter, which also raises its own
			' notifications and marks the item modified. Checking leaves the ID untouched, so the
			' getter still reads False until an ID is assigned.
			If (value = False) Then
				Me.ZendevioID = New Nullable(Of Guid)
			End If
			' Both notifications are raised for True and for False, so a bound checkbox re-reads
			' the getter and falls back to unchecked when no ID exists.
			RaisePropertyChanged("ZendevioID_IsChecked")
			RaisePropertyChanged("ZendevioID_Visible")
			' The change is recorded on every assignment, including one that matches the current
			' state.
			PropertyModified("ZendevioID_IsChecked", PreviousValue, True)
		End Set
	End Property


	Public ReadOnly Property ZendevioID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ZendevioID")
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.WhenEmpty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyActive) Then
						' An empty Nullable counts as empty here; a present ID of any value keeps
						' the field visible.
						If (ZendevioID.HasValue = False) Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property ZendevioID_ToolTip() As String
		Get
			Dim S As String = Me.UserDefinedToolTip("ZendevioID")
			If (S = "") Then S = "Enter ZendevioID"
			Return S
		End Get
	End Property

	''' <summary>
	''' Both parent accessors return Nothing for an item with no parent collection, such as one
	''' built in design mode, instead of failing.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
		Get
			If (ParentCollection Is Nothing) Then Return Nothing
			Return Me.ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If (ParentCollection Is Nothing) Then Return Nothing
			Return Me.ParentCollection.ParentContainerViewModel
		End Get
	End Property



#End Region


#Region " Constructors "

	''' <summary>
	''' Attach decides whether the item joins the parent's VmList and whether later edits mark the
	''' collection modified; the parent is stored in both cases.
	''' </summary>
	Public Sub New(ParentCollection As ContactAssociation_SelectByEmailViewModelCollection, Attach As Boolean)
		' In design mode no parent is stored and Attached stays unset, so ParentCollection stays
		' Nothing and the design-time item is never added to a list.
		If (Bootstrapper.IsDesignMode = False) Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' Attaching adds the item to the collection's VmList at construction, so callers must
			' not add it again.
			If (Attach) Then Me.ParentCollection.VmList.Add(Me)
		End If
		' ItemTypeDsc is set before the two initialisation calls below, so it is already available
		' while they run.
		Me.ItemTypeDsc = "ContactAssociation_SelectByEmails"
		' Initialisation runs after the parent link and attachment are set, so any
		' parent-dependent setup in these calls can see them.
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' Gives designers a ready item: a fresh collection, an attached view model and an empty model,
	''' with no data source.
	''' </summary>
	Public Shared ReadOnly Property ContactAssociation_SelectByEmailViewModel_DesignMode() As ContactAssociation_SelectByEmailViewModel
		Get
			' When designers read this property, IsDesignMode is true, so the constructor ignores
			' both the new collection and the True flag.
			Dim NewViewModel = New ContactAssociation_SelectByEmailViewModel(New ContactAssociation_SelectByEmailViewModelCollection, True)
			Dim NewModel = New Tortenix.Xperios.Models.ContactAssociation_SelectByEmailModel()
			' The model is set through ItemModelBase after construction, so the value getters have
			' a model outside design mode; while IsDesignMode is true they return placeholders
			' instead.
			NewViewModel.ItemModelBase = NewModel
			Return NewViewModel
		End Get
	End Property

#End Region

End Class
