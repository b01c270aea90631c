' Wraps one Contact_FindExistingContactsModel record as a list-item view model and exposes each
' contact column as a bindable property with matching _Label, _Visible and _ToolTip companions.
' Getters read through ItemModel. Setters write back through ChangePropertyValue, then flag the
' model, this item and, when attached, the parent collection as modified, and pass the old value
' to PropertyModified. The constructor must run first: it links the item to its
' Contact_FindExistingContactsViewModelCollection, optionally adds it to that collection's VmList,
' and then initialises the view model and its menu toolbar. Labels, visibility and tooltips
' consult user-code hooks before falling back to built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Class Contact_FindExistingContactsViewModel
	Inherits ListItemBaseViewModel
	''' <summary>
	''' Typed view of ParentListCollection. It stays Nothing until the constructor assigns it, which
	''' happens only outside design mode, so the members below guard against Nothing or check
	''' Attached before using it.
	''' </summary>
	Public ReadOnly Property ParentCollection As Contact_FindExistingContactsViewModelCollection
		Get
			Return ParentListCollection
		End Get
	End Property
	''' <summary>
	''' Typed wrapper over ItemModelBase. Assigning a new model changes what every getter below
	''' returns, but it raises no property-changed events by itself.
	''' </summary>
	Public Overloads Property ItemModel As Contact_FindExistingContactsModel
		Get
			Return ItemModelBase
		End Get
		Set(value As Contact_FindExistingContactsModel)
			ItemModelBase = value
		End Set
	End Property
	''' <summary>
	''' Declares this property as column AddressLine1 of tblContact with a 50-character limit. The
	''' setter below applies no length rule of its own.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public Property AddressLine1 As String
		Get
			' In design mode a placeholder string is returned, so a designer can show the field
			' without a loaded model.
			If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.AddressLine1
			' With no model attached, the field reads as Nothing.
			Return Nothing
		End Get
		Set(value As String)
			' A Nothing value is ignored, so a binding that pushes Nothing leaves the stored text
			' and all modified flags untouched.
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			' The old value is captured before the write so that PropertyModified receives it. For
			' example, changing "1 High St" to "2 High St" reports "1 High St" as the original.
			Dim originalValue = ItemModel.AddressLine1
			' A change notification is raised only when ChangePropertyValue returns True.
			If ChangePropertyValue(ItemModel.AddressLine1, value, NameOf(AddressLine1)) Then RaisePropertyChanged(NameOf(AddressLine1))
			' The model and item are marked modified even when ChangePropertyValue returned False.
			ItemModel.MarkAsModified()
			' Only an attached item touches the parent collection's Modified flag. A detached item
			' leaves the collection alone.
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(AddressLine1), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property AddressLine1_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(AddressLine1), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(AddressLine1), "Address Line 1")
			Return retv
		End Get
	End Property
	Public ReadOnly Property AddressLine1_Visible As Boolean
		Get
			' Hidden and Visible from the user-code hook are final. Review shows the field except
			' in read-only mode when it is empty. Any other result hides it.
			Select Case UserCodeCheckVisibility(NameOf(AddressLine1))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						' VB string equality treats Nothing as equal to "", so a missing model or
						' a null value hides the field here as well.
						If AddressLine1 = "" Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property AddressLine1_ToolTip As String
		Get
			' A tooltip that is empty or Nothing from UserDefinedToolTip falls back to the fixed
			' "Enter AddressLine1" prompt.
			Dim retv = UserDefinedToolTip(NameOf(AddressLine1))
			If retv = "" Then retv = "Enter AddressLine1"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "ContactID")>
	Public Property ContactID As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then Return ItemModel.ContactID
			' Guid is a value type, so Return Nothing yields Guid.Empty rather than a null
			' reference.
			Return Nothing
		End Get
		Set(value As Guid)
			' This setter has no Nothing guard: a Guid parameter always carries a value, so every
			' assignment reaches ChangePropertyValue.
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.ContactID
			If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) Then RaisePropertyChanged(NameOf(ContactID))
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(ContactID), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property ContactID_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(ContactID), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(ContactID), "Contact ID")
			Return retv
		End Get
	End Property
	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ContactID))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					' None of the view-mode branches returns anything, so under Review every mode
					' falls through to True and ContactID shows even when it is empty.
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ReadOnly
						Case TortenixCoreEnums.ViewModeEnum.Update
						Case TortenixCoreEnums.ViewModeEnum.Insert
					End Select
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property ContactID_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(ContactID))
			If retv = "" Then retv = "Enter ContactID"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public Property Email As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Email Value)"
			' As with the other text fields, a missing model gives Nothing, which the Review
			' read-only check treats as empty.
			If ItemModel IsNot Nothing Then Return ItemModel.Email
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.Email
			If ChangePropertyValue(ItemModel.Email, value, NameOf(Email)) Then RaisePropertyChanged(NameOf(Email))
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(Email), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property Email_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(Email), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
			Return retv
		End Get
	End Property
	Public ReadOnly Property Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Email))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						' Under Review in read-only mode, a blank email hides the field. In update
						' and insert modes it stays visible so it can be filled in.
						If Email = "" Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property Email_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(Email))
			If retv = "" Then retv = "Enter Email"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public Property FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.FirstName
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.FirstName
			If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then RaisePropertyChanged(NameOf(FirstName))
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(FirstName), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property FirstName_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(FirstName), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
			Return retv
		End Get
	End Property
	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(FirstName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If FirstName = "" Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property FirstName_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(FirstName))
			If retv = "" Then retv = "Enter FirstName"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public Property LandLine1 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.LandLine1
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.LandLine1
			If ChangePropertyValue(ItemModel.LandLine1, value, NameOf(LandLine1)) Then RaisePropertyChanged(NameOf(LandLine1))
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(LandLine1), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property LandLine1_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(LandLine1), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(LandLine1), "Land Line 1")
			Return retv
		End Get
	End Property
	Public ReadOnly Property LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(LandLine1))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If LandLine1 = "" Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property LandLine1_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(LandLine1))
			If retv = "" Then retv = "Enter LandLine1"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public Property LastName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.LastName
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.LastName
			If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then RaisePropertyChanged(NameOf(LastName))
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(LastName), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property LastName_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(LastName), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
			Return retv
		End Get
	End Property
	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(LastName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If LastName = "" Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property LastName_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(LastName))
			If retv = "" Then retv = "Enter LastName"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public Property Mobile1 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.Mobile1
			Return Nothing
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.Mobile1
			If ChangePropertyValue(ItemModel.Mobile1, value, NameOf(Mobile1)) Then RaisePropertyChanged(NameOf(Mobile1))
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(Mobile1), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property Mobile1_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(Mobile1), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(Mobile1), "Mobile 1")
			Return retv
		End Get
	End Property
	Public ReadOnly Property Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Mobile1))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						If Mobile1 = "" Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property Mobile1_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(Mobile1))
			If retv = "" Then retv = "Enter Mobile1"
			Return retv
		End Get
	End Property
	<VSEditor("tblContact", "ZendevioContactID")>
	Public Property ZendevioContactID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				' A null ID on the model is passed through as Nothing, which keeps the nullable
				' state visible to the checkbox and visibility logic below.
				If ItemModel.ZendevioContactID Is Nothing Then
					Return Nothing
				Else
					Return ItemModel.ZendevioContactID
				End If
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing Then Return
			Dim originalValue = ItemModel.ZendevioContactID
			' ZendevioContactID_Visible is also raised, because under Review in read-only mode
			' visibility depends on whether an ID is present.
			If ChangePropertyValue(ItemModel.ZendevioContactID, value, NameOf(ZendevioContactID)) Then RaisePropertyChanged(NameOf(ZendevioContactID)) : RaisePropertyChanged(NameOf(ZendevioContactID) & "_Visible")
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Me.Modified = True
			PropertyModified(NameOf(ZendevioContactID), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property ZendevioContactID_Label As String
		Get
			Dim retv As String = ""
			If UserGetLabelDsc(NameOf(ZendevioContactID), retv) = False Then retv = XperiosLanguage.GetLanguageString(NameOf(ZendevioContactID), "Zendevio Contact ID")
			Return retv
		End Get
	End Property
	''' <summary>
	''' Backs a checkbox whose state is derived from ZendevioContactID, as the getter's own comment
	''' explains.
	''' </summary>
	Public Property ZendevioContactID_IsChecked As Boolean
		Get
			' The checkbox state is derived only from whether ZendevioContactID holds a value.
			' It stores nothing of its own.
			Return Me.ZendevioContactID.HasValue
		End Get
		Set(value As Boolean)
			' The prior checked state is recorded so that PropertyModified can report, for
			' example, True to False when the box is cleared.
			Dim originalValue = Me.ZendevioContactID.HasValue
			' Unchecking clears the ID through the ZendevioContactID setter, which also flags the
			' model and collection modified. Checking stores nothing, so the getter keeps
			' returning whether an ID already exists.
			If value = False Then Me.ZendevioContactID = Nothing
			RaisePropertyChanged(NameOf(ZendevioContactID_IsChecked))
			' Visibility is re-read after clearing, because a now-empty ID can hide the field
			' under Review in read-only mode.
			RaisePropertyChanged(NameOf(ZendevioContactID_Visible))
			PropertyModified(NameOf(ZendevioContactID_IsChecked), originalValue, True)
		End Set
	End Property
	Public ReadOnly Property ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ZendevioContactID))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Review
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
						' Nullable Guid presence is tested with Is Nothing, the nullable
						' counterpart of the empty-string test on the text fields.
						If ZendevioContactID Is Nothing Then Return False
					End If
					Return True
			End Select : Return False
		End Get
	End Property
	Public ReadOnly Property ZendevioContactID_ToolTip As String
		Get
			Dim retv = UserDefinedToolTip(NameOf(ZendevioContactID))
			If retv = "" Then retv = "Enter ZendevioContactID"
			Return retv
		End Get
	End Property
	''' <summary>
	''' Returns Nothing for an item built in design mode, where no parent collection was assigned.
	''' Otherwise it forwards the collection's own parent.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property
	''' <summary>
	''' Follows the same Nothing-when-unlinked rule as ParentUpdateableViewModel, forwarding the
	''' collection's container view model.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property
	''' <summary>
	''' Attach controls both the Attached flag and whether the item joins the collection's VmList. A
	''' detached item can still reach its collection through ParentCollection.
	''' </summary>
	Public Sub New(ParentCollection As Contact_FindExistingContactsViewModelCollection, Attach As Boolean)
		MyBase.New()
		If Bootstrapper.IsDesignMode = False Then
			' ParentListCollection must be set before the next lines: Me.ParentCollection reads
			' it, and VmList.Add would fail on Nothing.
			ParentListCollection = ParentCollection
			Me.Attached = Attach
			' With Attach False the item is not added to VmList, and its setters leave the
			' collection's Modified flag alone.
			If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		End If
		ItemTypeDsc = "Contact_FindExistingContactss"
		' InitialiseViewModel and DefineMenuToolBar run after the parent link and ItemTypeDsc are
		' set, so they can read both.
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub
	''' <summary>
	''' Gives the designer a ready instance with a fresh collection and an empty model, so bound
	''' fields have a non-Nothing ItemModel.
	''' </summary>
	Public Shared ReadOnly Property Contact_FindExistingContactsViewModel_DesignMode As Contact_FindExistingContactsViewModel
		Get
			' Attach is True here. Outside design mode the constructor would therefore add this
			' instance to the new collection's VmList; in design mode that step is skipped.
			Dim retv = New Contact_FindExistingContactsViewModel(New Contact_FindExistingContactsViewModelCollection, True)
			Dim newItemModel As New Contact_FindExistingContactsModel
			' The model is assigned after construction, so InitialiseViewModel ran while
			' ItemModelBase was still unset.
			retv.ItemModelBase = newItemModel
			Return retv
		End Get
	End Property
End Class
