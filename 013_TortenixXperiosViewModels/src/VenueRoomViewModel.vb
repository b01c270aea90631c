' Exposes one venue room to bound screens by wrapping a VenueRoomModel held in ItemModelBase, with
' the LKVenueRoomViewModel row in LKViewModel as a read fallback. The three room properties
' (RoomDsc, VenueID, VenueRoom) are writable. Each setter passes the value through
' ChangePropertyValue, marks the model, the attached collection and the item as modified, then
' reports the old value to PropertyModified. The VenueID_ value properties are read-only and read
' from VenueID_ContactLK, which EnsureVenueID_ContactLKLoadedAsync fills for the current VenueID;
' until then they return Nothing or default values. GetItemAsync fetches the model by key through
' VenueRoomProxy, and SaveDataAsync updates the server and then passes the same proxy to
' UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class VenueRoomViewModel
	Inherits ListModifyItemBaseViewModel

	''' <summary>
	''' Screen model for one venue room. The room fields read and write the loaded
	''' VenueRoomModel. The VenueID_ fields show the venue's contact, read-only, through a
	''' contact lookup. Each field has a value property plus _Label and _Visible, and some also
	''' have _ToolTip or _Formatted. In each of these, user code can override the default.
	''' </summary>
	Private m_VenueID_ContactLK As LKContactViewModel

	''' <summary>
	''' Overloads hides the base member by name, so code that holds the item as its base type still
	''' reaches the untyped ParentListCollection. The setters, RootViewModel and GetItemAsync all
	''' read the collection through this property, so the cast runs on every access.
	''' </summary>
	Public Overloads ReadOnly Property ParentCollection() As VenueRoomViewModelCollection
		Get
			' DirectCast gives Nothing when no collection is set, and throws
			' InvalidCastException if the collection is of another type.
			Return DirectCast(Me.ParentListCollection, VenueRoomViewModelCollection)
		End Get
	End Property


	''' <summary>
	''' Typed view over ItemModelBase. The getter throws InvalidCastException if a different
	''' model type was stored.
	''' </summary>
	Public Overloads Property ItemModel() As VenueRoomModel
		Get
			' The constructor writes an IBaseModel straight into ItemModelBase, so a model of the
			' wrong type is only caught when this getter first runs, usually on the first bound
			' field read. The getter runs again on each use; RoomDsc's getter, for example, calls
			' it twice.
			Return DirectCast(Me.ItemModelBase, VenueRoomModel)
		End Get
		Set(value As VenueRoomModel)
			' Writing through ItemModelBase keeps the typed and untyped views on one value, and
			' GetItemAsync stores each newly loaded model here. Setting Nothing makes all three
			' room setters drop writes until a model is set again.
			Me.ItemModelBase = value
		End Set
	End Property

	''' <summary>
	''' MaxLength is metadata for the editor; the setter itself accepts a value of any length.
	''' </summary>
	<VSEditor("tblVenueRoom", "RoomDsc", MaxLength:=30)>
	Public Property RoomDsc() As String
		Get
			' Sources are tried in order: a design-time placeholder, then the loaded model,
			' then the lookup row, then Nothing. An item that has only lookup data still shows
			' its name.
			If Bootstrapper.IsDesignMode Then Return "(RoomDsc Value)"
			' A loaded model wins over the LKVenueRoomViewModel row, even if the two hold
			' different names.
			If ItemModel IsNot Nothing Then Return ItemModel.RoomDsc
			' The row is read by the column name "RoomDsc", the same name used by the model
			' property, the editor attribute and the change notifications.
			If Me.LKVenueRoomViewModel IsNot Nothing Then Return Me.LKVenueRoomViewModel.GetValue(Of String)("RoomDsc")
			' Reached only outside design mode, with neither ItemModel nor LKVenueRoomViewModel
			' set.
			Return Nothing
		End Get
		Set(value As String)
			' A Nothing value is ignored, so the name can be set to "" but never to Nothing
			' through this property. With no ItemModel loaded, the assignment is dropped
			' without notice.
			If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
			' Read before ChangePropertyValue runs, so PropertyModified receives the value
			' from before this assignment.
			Dim OriginalValue = Me.ItemModel.RoomDsc
			' Only the Boolean result of ChangePropertyValue is used here. True raises a RoomDsc
			' notification for bindings; False raises none.
			If Me.ChangePropertyValue(Me.ItemModel.RoomDsc, value, "RoomDsc") Then RaisePropertyChanged("RoomDsc")
			' This and the lines after it run whether or not the value changed. Assigning the
			' current value again still marks the model, the collection and this item as
			' modified; only the change notification depends on a real change.
			Me.ItemModel.MarkAsModified()
			' Only an attached item touches the collection. An unattached item may have no
			' ParentCollection, and this line would then fail.
			If Me.Attached Then Me.ParentCollection.Modified = True
			' Set on the item even when it is unattached, so an item outside any collection still
			' reports its own unsaved change. SaveDataAsync clears it only after the server update
			' and the post-update user code both succeed.
			Me.Modified = True
			' PropertyModified receives the old value read above with the property name. For
			' example, changing "Hall A" to "Hall B" passes "Hall A". The third argument is True
			' in all three setters of this class.
			Me.PropertyModified("RoomDsc", OriginalValue, True)
		End Set
	End Property

	Public ReadOnly Property RoomDsc_Label() As String
		Get
			' Value starts as "" and is handed to UserGetLabelDsc to fill. When that call returns
			' False, the language lookup replaces whatever Value holds.
			Dim Value As String = ""
			' UserGetLabelDsc fills Value and returns True when user code supplies a label.
			' Otherwise the language string for "RoomDsc" is used, with "Room" as its default
			' text.
			If Not UserGetLabelDsc("RoomDsc", Value) Then Value = XperiosLanguage.GetLanguageString("RoomDsc", "Room")
			Return Value
		End Get
	End Property

	Public ReadOnly Property RoomDsc_Visible() As Boolean
		Get
			' Visibility rule for all fields: a Hide or Show from user code wins. When user
			' code says nothing, Browse mode hides an empty value and every other mode shows
			' the field. Any other result hides it.
			Select Case Me.UserCodeCheckVisibility("RoomDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' ViewMode is read only when user code gives no decision, so a Hide or Show
					' from user code applies in every mode, Browse included.
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' In VB, comparing a Nothing string with "" is True, so both a
							' missing name and an empty name hide the field in Browse.
							If Me.RoomDsc = "" Then
								Return False
							Else
								Return True
							End If


						' Example: a room whose RoomDsc is "" is hidden in Browse but shown in
						' every other view mode.
						Case Else
							Return True

					End Select


				' Any value of UserCodeCheckVisibility other than the three handled above
				' hides the field.
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property RoomDsc_ToolTip() As String
		Get
			' UserDefinedToolTip returns the text itself, not a Boolean as the label call does. An
			' empty override therefore cannot be told apart from no override, and both fall back
			' to the language string.
			Dim Value As String = UserDefinedToolTip("RoomDsc")
			' A Nothing tooltip also equals "" in VB, so the language default is used for it
			' too.
			If Value = "" Then Value = XperiosLanguage.GetLanguageString("RoomDsc_ToolTip", "Enter Room")
			Return Value
		End Get
	End Property

	''' <summary>
	''' No MaxLength is given because the value is a Guid.
	''' </summary>
	<VSEditor("tblVenueRoom", "VenueID")>
	Public Property VenueID() As System.Guid
		Get
			' Design mode returns a fixed key parsed from a literal, so the designer never touches
			' ItemModel or the lookup row.
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' A loaded model supplies the venue key directly. EnsureVenueID_ContactLKLoadedAsync
			' sends this same key when it loads the venue contact.
			If ItemModel IsNot Nothing Then Return ItemModel.VenueID
			' Without a model, the key comes from the lookup row's "VenueID" column, read as a
			' Guid.
			If Me.LKVenueRoomViewModel IsNot Nothing Then Return Me.LKVenueRoomViewModel.GetValue(Of System.Guid)("VenueID")
			' Returning Nothing from a Guid property gives Guid.Empty, not a null.
			Return Nothing
		End Get
		Set(value As System.Guid)
			' Unlike RoomDsc, there is no Nothing check: a Guid always has a value, and
			' Guid.Empty is stored like any other.
			If Me.ItemModel Is Nothing Then Return
			' Read before ChangePropertyValue so that PropertyModified can report the previous
			' venue key when a room is moved to another venue.
			Dim OriginalValue = Me.ItemModel.VenueID
			' This setter does not call EnsureVenueID_ContactLKLoadedAsync. After a venue change,
			' the VenueID_ contact properties keep reading whatever VenueID_ContactLK held until
			' that method is called again.
			If Me.ChangePropertyValue(Me.ItemModel.VenueID, value, "VenueID") Then
				RaisePropertyChanged("VenueID")
				' The venue lookup property is notified as well, so controls bound to it
				' re-read after the venue changes. Both notifications fire only when
				' ChangePropertyValue reports a change.
				RaisePropertyChanged("VenueID_VenueIDLK")
			End If
			Me.ItemModel.MarkAsModified()
			If Me.Attached Then Me.ParentCollection.Modified = True
			Me.Modified = True
			' PropertyModified gets the key from before the assignment, even when
			' ChangePropertyValue reported no change.
			Me.PropertyModified("VenueID", OriginalValue, True)
		End Set
	End Property

	Public ReadOnly Property VenueID_Label() As String
		Get
			Dim Value As String = ""
			' User code and the language strings are both asked under "VenueID". The contact
			' fields below are the ones that use a prefixed name for user code and a bare key for
			' the language string.
			If Not UserGetLabelDsc("VenueID", Value) Then Value = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				' VenueID has no empty check. When user code does not decide, it is shown in
				' every view mode, Browse included.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' This Select Case has no Case branches, so it never changes the outcome, and
					' control reaches Return True for every ViewMode.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VenueID_ToolTip() As String
		Get
			Dim Value As String = UserDefinedToolTip("VenueID")
			' Example: with no user tooltip, the text comes from the "VenueID_ToolTip" language
			' key, with "Enter Venue ID" as its default.
			If Value = "" Then Value = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
			Return Value
		End Get
	End Property

	<VSEditor("tblVenueRoom", "VenueRoom")>
	Public Property VenueRoom() As System.Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The model's own key. The parameterless GetItemAsync reloads by this value, and
			' UpdateLKDataAsync sends it in both sync calls.
			If ItemModel IsNot Nothing Then Return ItemModel.VenueRoom
			' The lookup row holds this key under "ID", not "VenueRoom".
			If Me.LKVenueRoomViewModel IsNot Nothing Then Return Me.LKVenueRoomViewModel.GetValue(Of System.Guid)("ID")
			' Gives Guid.Empty when there is neither a model nor a lookup row.
			Return Nothing
		End Get
		Set(value As System.Guid)
			' Only a loaded model can change key; without one the write is dropped, as in the
			' other two setters.
			If Me.ItemModel Is Nothing Then Return
			Dim OriginalValue = Me.ItemModel.VenueRoom
			' Unlike VenueID, a key change raises only a VenueRoom notification and nothing for
			' any related property.
			If Me.ChangePropertyValue(Me.ItemModel.VenueRoom, value, "VenueRoom") Then RaisePropertyChanged("VenueRoom")
			Me.ItemModel.MarkAsModified()
			If Me.Attached Then Me.ParentCollection.Modified = True
			Me.Modified = True
			' GetItemAsync() reads Me.VenueRoom, so after a key change here the next parameterless
			' reload fetches the room stored under the new key.
			Me.PropertyModified("VenueRoom", OriginalValue, True)
		End Set
	End Property

	Public ReadOnly Property VenueRoom_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueRoom", Value) Then Value = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueRoom_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueRoom")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' As for VenueID, this empty Select has no effect, so the key field is never
					' hidden because of its value in any mode.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VenueRoom_ToolTip() As String
		Get
			Dim Value As String = UserDefinedToolTip("VenueRoom")
			If Value = "" Then Value = XperiosLanguage.GetLanguageString("VenueRoom_ToolTip", "Enter Venue Room")
			Return Value
		End Get
	End Property


	''' <summary>
	''' InitLookupViewModel stores an LKVenueRoomViewModel, so after it runs this cast succeeds. An
	''' ILKBaseViewModel of another type passed to the constructor throws here on the first room
	''' getter that falls back to the row.
	''' </summary>
	Public ReadOnly Property LKVenueRoomViewModel() As LKVenueRoomViewModel
		Get
			' Nothing when LKViewModel is Nothing. Throws InvalidCastException if LKViewModel
			' holds a different lookup type.
			Return DirectCast(Me.LKViewModel, LKVenueRoomViewModel)
		End Get
	End Property

	''' <summary>
	''' The root is not stored on the item. It is taken from whatever ParentListCollection holds at
	''' the time of the call, through the typed ParentCollection.
	''' </summary>
	Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
		Get
			' An item built without a collection has no root.
			If Me.ParentCollection Is Nothing Then Return Nothing
			Return Me.ParentCollection.RootViewModel
		End Get
	End Property

	''' <summary>
	''' The parent collection may be Nothing only when Attach is False.
	''' </summary>
	Public Sub New(ParentCollection As VenueRoomViewModelCollection, ByVal Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
		' The base constructor runs before any of the fields below are set, so it cannot read them
		' from this item.
		MyBase.New()

		' All state is assigned before the item is added to VmList and before
		' InitialiseViewModel runs, so both see a fully set item.
		Me.ParentListCollection = ParentCollection
		' The null-conditional lets an item be built with no collection.
		Me.ParentViewModel = ParentCollection?.ParentViewModel
		' Stored without a type check; ItemModel's cast runs only on a later read. Passing Nothing
		' gives an item whose setters drop writes and whose getters fall back to LKViewModel.
		Me.ItemModelBase = ItemModel
		' Nothing is accepted. With neither a model nor a lookup, the room getters return Nothing
		' or default values.
		Me.LKViewModel = LKViewModel
		' Set before the VmList.Add below. Every setter reads Attached to decide whether to mark
		' the parent collection as modified.
		Me.Attached = Attach


		Me.ComplexViewModel = ComplexViewModel
		' Attaching with a Nothing collection throws NullReferenceException. Each attached
		' construction adds one more entry to VmList.
		If Attach Then Me.ParentCollection.VmList.Add(Me)
		' The same fixed text is set for every VenueRoomViewModel, and it is set before
		' InitialiseViewModel runs.
		Me.ItemTypeDsc = "VenueRooms"
		' Runs last, after the VmList.Add above, so an attached item is already in its
		' collection's list while it initialises.
		Me.InitialiseViewModel()
	End Sub

	''' <summary>
	''' After this runs, LKVenueRoomViewModel is no longer Nothing, so room getters without a model
	''' read from this new row instead of returning Nothing directly.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		' Whatever LKViewModel held is replaced with a new lookup view model over an empty
		' lookup model.
		Dim LkVm As LKVenueRoomViewModel = New LKVenueRoomViewModel
		' The model is set before the view model is stored in LKViewModel, so LKViewModel never
		' receives an LKVenueRoomViewModel from this method without an LKVenueRoomModel in it.
		LkVm.LKVenueRoomModel = New LKVenueRoomModel
		Me.LKViewModel = LkVm
	End Sub


	''' <summary>
	''' This property is read-only, so MaxLength only describes the contact column for the
	''' editor.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property VenueID_ContactName() As String
		Get
			' The placeholder is non-empty, so in the designer VenueID_ContactName_Visible keeps
			' the field shown in Browse.
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
			' Every VenueID_ contact property reads from the venue contact lookup. With none
			' loaded, strings come back as Nothing and value types as their defaults.
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' VenueID_ContactLK is read once into Lk, so the Nothing test and the member read use
			' the same object even if VenueID_ContactLK is replaced in between.
			Return Lk?.ContactName
		End Get
	End Property

	Public ReadOnly Property VenueID_ContactName_Label() As String
		Get
			Dim Value As String = ""
			' User code is asked with the prefixed name "VenueID_ContactName", while the language
			' string uses the bare key "ContactName". Every VenueID_ label in this class follows
			' this split.
			If Not UserGetLabelDsc("VenueID_ContactName", Value) Then Value = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_ContactName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Example in Browse: with no contact loaded the name is Nothing and
							' the field is hidden; a name of "A" shows it.
							If Me.VenueID_ContactName = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property VenueID_Individual() As Boolean
		Get
			' False here matches what a missing contact returns, so the designer shows the unset
			' state.
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' Lk?.Individual is Nothing when there is no contact, and returning it as a
			' Boolean gives False. A missing contact and a contact whose flag is False
			' therefore read the same.
			Return Lk?.Individual
		End Get
	End Property

	Public ReadOnly Property VenueID_Individual_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Individual", Value) Then Value = XperiosLanguage.GetLanguageString("Individual", "Individual")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Individual_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Individual")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					' No Browse check applies to this Boolean, so the field is shown both when the
					' flag is False and when no contact is loaded.
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength 10 is editor metadata only; this read-only property returns the contact value as
	''' it is.
	''' </summary>
	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public ReadOnly Property VenueID_Title() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Title Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Title
		End Get
	End Property

	Public ReadOnly Property VenueID_Title_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Title", Value) Then Value = XperiosLanguage.GetLanguageString("Title", "Title")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Title_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Title")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' A title of one space is not equal to "", so it keeps the field
							' visible in Browse; only Nothing or "" hides it.
							If Me.VenueID_Title = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property VenueID_FirstName() As String
		Get
			' Like every string placeholder in this class, the text is non-empty, so design-mode
			' Browse previews show the field.
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.FirstName
		End Get
	End Property

	Public ReadOnly Property VenueID_FirstName_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_FirstName", Value) Then Value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_FirstName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Each name part is tested on its own. A contact with a first name but
							' no middle name shows FirstName and hides MiddleName in Browse.
							If Me.VenueID_FirstName = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "MiddleName", MaxLength:=30)>
	Public ReadOnly Property VenueID_MiddleName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.MiddleName
		End Get
	End Property

	Public ReadOnly Property VenueID_MiddleName_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_MiddleName", Value) Then Value = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_MiddleName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_MiddleName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_MiddleName = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property VenueID_LastName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.LastName
		End Get
	End Property

	Public ReadOnly Property VenueID_LastName_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_LastName", Value) Then Value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_LastName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Same Browse rule as FirstName. A contact with only a last name shows
							' this field alone among the name parts.
							If Me.VenueID_LastName = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' KnownAs allows 100 characters in the editor metadata, while the first, middle and last names
	''' allow 30.
	''' </summary>
	<VSEditor("tblContact", "KnownAs", MaxLength:=100)>
	Public ReadOnly Property VenueID_KnownAs() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.KnownAs
		End Get
	End Property

	Public ReadOnly Property VenueID_KnownAs_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_KnownAs", Value) Then Value = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_KnownAs_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_KnownAs")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_KnownAs = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property VenueID_Email() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Email Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Email
		End Get
	End Property

	Public ReadOnly Property VenueID_Email_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Email", Value) Then Value = XperiosLanguage.GetLanguageString("Email", "Email")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Email_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Email and WorkEmail are checked separately in Browse, so either one
							' can show while the other is hidden.
							If Me.VenueID_Email = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
	Public ReadOnly Property VenueID_WorkEmail() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.WorkEmail
		End Get
	End Property

	Public ReadOnly Property VenueID_WorkEmail_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_WorkEmail", Value) Then Value = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_WorkEmail_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_WorkEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_WorkEmail = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength 256 is editor metadata; the getter returns the stored text whatever its length.
	''' </summary>
	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
	Public ReadOnly Property VenueID_WebSiteURL() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.WebSiteURL
		End Get
	End Property

	Public ReadOnly Property VenueID_WebSiteURL_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_WebSiteURL", Value) Then Value = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_WebSiteURL_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_WebSiteURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_WebSiteURL = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property VenueID_LandLine1() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.LandLine1
		End Get
	End Property

	Public ReadOnly Property VenueID_LandLine1_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_LandLine1", Value) Then Value = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_LandLine1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Example in Browse: with LandLine1 "" and LandLine2 set, the first is
							' hidden and the second is shown.
							If Me.VenueID_LandLine1 = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "LandLine2", MaxLength:=20)>
	Public ReadOnly Property VenueID_LandLine2() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.LandLine2
		End Get
	End Property

	Public ReadOnly Property VenueID_LandLine2_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_LandLine2", Value) Then Value = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_LandLine2_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_LandLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_LandLine2 = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property VenueID_Mobile1() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Mobile1
		End Get
	End Property

	Public ReadOnly Property VenueID_Mobile1_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Mobile1", Value) Then Value = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Mobile1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_Mobile1 = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
	Public ReadOnly Property VenueID_Mobile2() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Mobile2
		End Get
	End Property

	Public ReadOnly Property VenueID_Mobile2_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Mobile2", Value) Then Value = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Mobile2_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Mobile2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_Mobile2 = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property VenueID_AddressLine1() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.AddressLine1
		End Get
	End Property

	Public ReadOnly Property VenueID_AddressLine1_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_AddressLine1", Value) Then Value = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_AddressLine1_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Address lines, town, county and post code each use the same empty
							' test, so a partial address shows only its filled parts in Browse.
							If Me.VenueID_AddressLine1 = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property VenueID_AddressLine2() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.AddressLine2
		End Get
	End Property

	Public ReadOnly Property VenueID_AddressLine2_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_AddressLine2", Value) Then Value = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_AddressLine2_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_AddressLine2 = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property VenueID_Town() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Town Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Town
		End Get
	End Property

	Public ReadOnly Property VenueID_Town_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Town", Value) Then Value = XperiosLanguage.GetLanguageString("Town", "Town")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Town_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Town is shown in Browse only when non-empty; County and PostCode
							' below apply the same test to their own values.
							If Me.VenueID_Town = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property VenueID_County() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(County Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.County
		End Get
	End Property

	Public ReadOnly Property VenueID_County_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_County", Value) Then Value = XperiosLanguage.GetLanguageString("County", "County")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_County_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_County = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' PostCode is capped at 10 characters in the editor metadata, the same as Title.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property VenueID_PostCode() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.PostCode
		End Get
	End Property

	Public ReadOnly Property VenueID_PostCode_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_PostCode", Value) Then Value = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_PostCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_PostCode = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength 3 is the shortest limit among these contact fields, and it is editor metadata
	''' only.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property VenueID_CountryCode() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.CountryCode
		End Get
	End Property

	Public ReadOnly Property VenueID_CountryCode_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_CountryCode", Value) Then Value = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CountryCode_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' A country code of "" hides the field in Browse, while a code such as
							' "ABC" shows it.
							If Me.VenueID_CountryCode = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "CreatedDate")>
	Public ReadOnly Property VenueID_CreatedDate() As Date
		Get
			' Design mode returns a fixed date that is not the default Date, so the designer shows
			' the field in Browse.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' With no contact lookup, Lk?.CreatedDate is Nothing, and returning it as a Date
			' gives the default Date rather than an error. The Browse visibility check
			' compares against that same default.
			Return Lk?.CreatedDate
		End Get
	End Property

	Public ReadOnly Property VenueID_CreatedDate_Formatted() As String
		Get
			Dim Value As String = ""
			' Dates use the UI culture with "dd-MMM-yy", so the month abbreviation follows the
			' UI language and the year has two digits. A missing contact still formats,
			' because the value falls back to the default Date.
			If Not UserGetFormattedValue("VenueID_CreatedDate", Value) Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_CreatedDate)
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CreatedDate_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_CreatedDate", Value) Then Value = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CreatedDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_CreatedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' CDate(Nothing) is the default Date, the same value a missing
							' contact yields, so Browse hides both.
							If Me.VenueID_CreatedDate = CDate(Nothing) Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "ActiveToDate")>
	Public ReadOnly Property VenueID_ActiveToDate() As Date?
		Get
			' The design value is not Nothing, so the designer shows the field in Browse and gets
			' a formatted date.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' Kept as Date? so that Nothing reaches the Formatted and Visible properties, which
			' use it to give empty text and to hide the field. CreatedDate is a plain Date and has
			' no such case.
			Return Lk?.ActiveToDate
		End Get
	End Property

	Public ReadOnly Property VenueID_ActiveToDate_Formatted() As String
		Get
			Dim Value As String = ""
			If Not UserGetFormattedValue("VenueID_ActiveToDate", Value) Then
				' When there is no value, the text stays empty instead of showing a formatted
				' default date.
				If Me.VenueID_ActiveToDate.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_ActiveToDate)
			End If
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_ActiveToDate_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_ActiveToDate", Value) Then Value = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_ActiveToDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_ActiveToDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' ActiveToDate stays nullable, so a missing contact and a contact
							' with no end date both read Nothing and are hidden in Browse.
							If Me.VenueID_ActiveToDate Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "ContactCategory")>
	Public ReadOnly Property VenueID_ContactCategory() As Integer
		Get
			' In design mode the category is 0, which formats as "None" and is hidden in
			' Browse.
			If Bootstrapper.IsDesignMode Then Return CType(Nothing, Integer)
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' A missing contact gives 0 here, the same value as the "None" category.
			Return Lk?.ContactCategory
		End Get
	End Property

	''' <summary>
	''' User code gets the first chance through UserGetFormattedValue; the fixed mapping below runs
	''' only when that call returns False.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Formatted() As String
		Get
			Dim Value As String = ""
			If Not UserGetFormattedValue("VenueID_ContactCategory", Value) Then
				' Only exact single values match. A combined value such as 3 (1 plus 2) or 48
				' (16 plus 32) falls to Case Else and shows an empty string. With no contact
				' loaded, the category reads 0, so this shows "None".
				Select Case Me.VenueID_ContactCategory
					' These names are fixed text, not language strings like the labels, so they
					' stay the same whatever the UI language.
					Case 0 : Value = "None"
					' The cases are not in numeric order, but every value is distinct, so the
					' order does not change the result.
					Case 1 : Value = "User"
					Case 1024 : Value = "XperiosTeacher"
					Case 128 : Value = "Prospect"
					Case 16 : Value = "Centre"
					Case 16384 : Value = "Repairer"
					Case 2 : Value = "Debtor"
					Case 256 : Value = "ParentGuardian"
					Case 32 : Value = "Teacher"
					Case 32768 : Value = "XperiosCustomer"
					Case 4 : Value = "Creditor"
					Case 512 : Value = "Pupil"
					Case 64 : Value = "Booker"
					Case 8 : Value = "School"
					Case 8192 : Value = "XperiosUser"
					Case Else : Value = ""
				End Select
			End If
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_ContactCategory_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_ContactCategory", Value) Then Value = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_ContactCategory_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' 0 means both the "None" category and a missing contact, so
							' Browse hides both.
							If Me.VenueID_ContactCategory = CType(Nothing, Integer) Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Each category option is shown unless user code hides it. Neither the view mode nor the
	''' current category affects it.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_None_Visible() As Boolean
		Get
			'Type Description
			'Do Contact Allow No Category
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_None")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Example: a Hide from user code for "VenueID_ContactCategory_None" hides this
					' option even when the contact's category is 0.
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 1, which VenueID_ContactCategory_Formatted shows as "User". User code
	''' is asked under "VenueID_ContactCategory_User".
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_User_Visible() As Boolean
		Get
			'Type Description
			'User Account
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_User")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 1024 in the Formatted mapping. The user-code key is the field name
	''' followed by that option's name.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_XperiosTeacher_Visible() As Boolean
		Get
			'Type Description
			'Xperios Teacher
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_XperiosTeacher")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 128 ("Prospect"). Whether 128 is the current category does not affect
	''' this result.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Prospect_Visible() As Boolean
		Get
			'Type Description
			'Prospect
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Prospect")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 16 ("Centre"). Unlike the field's own Visible property, this one has no
	''' ViewMode check.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Centre_Visible() As Boolean
		Get
			'Type Description
			'Centre
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Centre")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 16384 ("Repairer"), the second-largest value in the Formatted mapping.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Repairer_Visible() As Boolean
		Get
			'Type Description
			'Repairer
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Repairer")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property



	''' <summary>
	''' Pairs with the value 2 ("Debtor"). Any user-code result other than Hide, Show or
	''' Notspecified hides the option.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Debtor_Visible() As Boolean
		Get
			'Type Description
			'Debtor Account
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 256 ("ParentGuardian"); the key asked of user code ends in
	''' "_ParentGuardian".
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_ParentGuardian_Visible() As Boolean
		Get
			'Type Description
			'Parent Guardian
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_ParentGuardian")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 32 ("Teacher"). A combined category such as 48 still leaves this option
	''' shown, since the current category is never read.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Teacher_Visible() As Boolean
		Get
			'Type Description
			'Teacher
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Teacher")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 32768, the largest value in the Formatted mapping.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_XperiosCustomer_Visible() As Boolean
		Get
			'Type Description
			'Xperios Customer
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_XperiosCustomer")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 4 ("Creditor"); only user code can hide it.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Creditor_Visible() As Boolean
		Get
			'Type Description
			'Creditor Account
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Creditor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 512 ("Pupil"); the result is the same in every view mode.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Pupil_Visible() As Boolean
		Get
			'Type Description
			'Pupil
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Pupil")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 64 ("Booker"); a contact whose category is 64 still depends on user
	''' code alone for this option.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_Booker_Visible() As Boolean
		Get
			'Type Description
			'Booker
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_Booker")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 8 ("School"); the rule is the same as for every other category option.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_School_Visible() As Boolean
		Get
			'Type Description
			'School
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_School")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pairs with the value 8192 in the Formatted mapping; the user-code key ends with this
	''' option's name.
	''' </summary>
	Public ReadOnly Property VenueID_ContactCategory_XperiosUser_Visible() As Boolean
		Get
			'Type Description
			'Xperios User
			Select Case Me.UserCodeCheckVisibility("VenueID_ContactCategory_XperiosUser")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Notes allow 10000 characters in the editor metadata, the largest limit here; the getter
	''' returns the text whole.
	''' </summary>
	<VSEditor("tblContact", "Notes", MaxLength:=10000)>
	Public ReadOnly Property VenueID_Notes() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Notes
		End Get
	End Property

	Public ReadOnly Property VenueID_Notes_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Notes", Value) Then Value = XperiosLanguage.GetLanguageString("Notes", "Notes")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Notes_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_Notes = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property VenueID_ZendevioContactID() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' A Guid? that stays Nothing both for a missing contact and for a contact with no ID
			' set, which is the case the Browse test below checks.
			Return Lk?.ZendevioContactID
		End Get
	End Property

	Public ReadOnly Property VenueID_ZendevioContactID_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_ZendevioContactID", Value) Then Value = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_ZendevioContactID_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Nothing covers both a missing contact and a contact with no
							' linked ID.
							If Me.VenueID_ZendevioContactID Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "BusinessType")>
	Public ReadOnly Property VenueID_BusinessType() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' Like the ID above, this stays Nothing for a missing contact, so the Browse check can
			' hide it.
			Return Lk?.BusinessType
		End Get
	End Property

	Public ReadOnly Property VenueID_BusinessType_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_BusinessType", Value) Then Value = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_BusinessType_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_BusinessType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Example in Browse: a contact with no business type hides the field,
							' while a contact with a stored value shows it.
							If Me.VenueID_BusinessType Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Longitude")>
	Public ReadOnly Property VenueID_Longitude() As Single
		Get
			' The design-time value is non-zero, so the designer preview passes the Browse
			' zero check.
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' A missing contact gives 0. Browse visibility treats 0 as empty, so a coordinate
			' that really is 0 is hidden in Browse as well.
			Return Lk?.Longitude
		End Get
	End Property

	Public ReadOnly Property VenueID_Longitude_Formatted() As String
		Get
			Dim Value As String = ""
			' No format provider is passed, so the number follows the current culture, not the
			' UI culture used for the dates. For example, 51.5 appears as "51,5" under a
			' culture whose decimal separator is a comma.
			If Not UserGetFormattedValue("VenueID_Longitude", Value) Then Value = String.Format("{0}", Me.VenueID_Longitude)
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Longitude_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Longitude", Value) Then Value = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Longitude_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Longitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' A value of exactly 0 is treated as empty here.
							If Me.VenueID_Longitude = 0 Then
								' Example: 51.5 shows the field in Browse and 0 hides it; -0.0
								' also hides it, because it compares equal to 0.
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Latitude")>
	Public ReadOnly Property VenueID_Latitude() As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' A missing contact gives 0 here too, so a contact loaded without coordinates hides
			' both Latitude and Longitude in Browse.
			Return Lk?.Latitude
		End Get
	End Property

	Public ReadOnly Property VenueID_Latitude_Formatted() As String
		Get
			Dim Value As String = ""
			' Same culture rule as Longitude: the current culture decides the decimal
			' separator.
			If Not UserGetFormattedValue("VenueID_Latitude", Value) Then Value = String.Format("{0}", Me.VenueID_Latitude)
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Latitude_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Latitude", Value) Then Value = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Latitude_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Latitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_Latitude = 0 Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property


	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property VenueID_BlockAllCommunication() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.BlockAllCommunication
		End Get
	End Property

	Public ReadOnly Property VenueID_BlockAllCommunication_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_BlockAllCommunication", Value) Then Value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_BlockAllCommunication_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The field is shown whenever user code is silent, so a False read here is
					' displayed rather than hidden.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Tags", MaxLength:=4000)>
	Public ReadOnly Property VenueID_Tags() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.Tags
		End Get
	End Property

	Public ReadOnly Property VenueID_Tags_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Tags", Value) Then Value = XperiosLanguage.GetLanguageString("Tags", "Tags")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Tags_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Tags are tested as one string, so any non-empty text, even a single
							' character, keeps the field shown in Browse.
							If Me.VenueID_Tags = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Both this label and the visibility rule below depend only on user code and the language
	''' strings, not on any contact value.
	''' </summary>
	Public ReadOnly Property VenueID_Archive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_Archive", Value) Then Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_Archive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' There is no value to test, so this rule has no Browse case at all.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "AnonymisedDate")>
	Public ReadOnly Property VenueID_AnonymisedDate() As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.AnonymisedDate
		End Get
	End Property

	Public ReadOnly Property VenueID_AnonymisedDate_Formatted() As String
		Get
			Dim Value As String = ""
			If Not UserGetFormattedValue("VenueID_AnonymisedDate", Value) Then
				' Same rule as ActiveToDate: an empty string when there is no date.
				If Me.VenueID_AnonymisedDate.HasValue Then Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.VenueID_AnonymisedDate)
			End If
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_AnonymisedDate_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_AnonymisedDate", Value) Then Value = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_AnonymisedDate_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_AnonymisedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' Nothing covers both a missing contact and a contact with no
							' AnonymisedDate, so Browse hides both.
							If Me.VenueID_AnonymisedDate Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The editor attribute names no table here, unlike the tblContact fields above; the value
	''' still comes from VenueID_ContactLK.
	''' </summary>
	<VSEditor("", "UserArchive")>
	Public ReadOnly Property VenueID_UserArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' A missing contact reads False, the same as an unset flag.
			Return Lk?.UserArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_UserArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_UserArchive", Value) Then Value = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_UserArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_UserArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Each archive flag from here on reads its own member of VenueID_ContactLK and is shown in
	''' every mode when user code is silent.
	''' </summary>
	<VSEditor("", "DebtorArchive")>
	Public ReadOnly Property VenueID_DebtorArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.DebtorArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_DebtorArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_DebtorArchive", Value) Then Value = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_DebtorArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_DebtorArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "SchoolArchive")>
	Public ReadOnly Property VenueID_SchoolArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.SchoolArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_SchoolArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_SchoolArchive", Value) Then Value = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_SchoolArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_SchoolArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "CentreArchive")>
	Public ReadOnly Property VenueID_CentreArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.CentreArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_CentreArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_CentreArchive", Value) Then Value = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CentreArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_CentreArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "TeacherArchive")>
	Public ReadOnly Property VenueID_TeacherArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.TeacherArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_TeacherArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_TeacherArchive", Value) Then Value = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_TeacherArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_TeacherArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "BookerArchive")>
	Public ReadOnly Property VenueID_BookerArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.BookerArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_BookerArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_BookerArchive", Value) Then Value = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_BookerArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_BookerArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "PupilArchive")>
	Public ReadOnly Property VenueID_PupilArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.PupilArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_PupilArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_PupilArchive", Value) Then Value = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_PupilArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_PupilArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "RepairerArchive")>
	Public ReadOnly Property VenueID_RepairerArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.RepairerArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_RepairerArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_RepairerArchive", Value) Then Value = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_RepairerArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_RepairerArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "CustomerArchive")>
	Public ReadOnly Property VenueID_CustomerArchive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.CustomerArchive
		End Get
	End Property

	Public ReadOnly Property VenueID_CustomerArchive_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_CustomerArchive", Value) Then Value = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CustomerArchive_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_CustomerArchive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' AccountNo is text, so its Browse test compares with "". CustomerNo below is an Integer and
	''' compares with 0.
	''' </summary>
	<VSEditor("", "AccountNo", MaxLength:=30)>
	Public ReadOnly Property VenueID_AccountNo() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.AccountNo
		End Get
	End Property

	Public ReadOnly Property VenueID_AccountNo_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_AccountNo", Value) Then Value = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_AccountNo_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_AccountNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_AccountNo = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("", "CustomerNo")>
	Public ReadOnly Property VenueID_CustomerNo() As Integer
		Get
			' Design mode returns 1 rather than 0, so the designer preview passes the Browse check
			' below.
			If Bootstrapper.IsDesignMode Then Return 1
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' Lk?.CustomerNo is Nothing for a missing contact, and it converts to 0 on return.
			Return Lk?.CustomerNo
		End Get
	End Property

	Public ReadOnly Property VenueID_CustomerNo_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_CustomerNo", Value) Then Value = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CustomerNo_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_CustomerNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							' A missing contact gives 0, so Browse hides that case along with
							' an actual 0.
							If Me.VenueID_CustomerNo = CType(Nothing, Integer) Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Read from VenueID_ContactLK even though the editor attribute names tblSchool.
	''' </summary>
	<VSEditor("tblSchool", "SchoolArea")>
	Public ReadOnly Property VenueID_SchoolArea() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			' Nothing when the contact is missing or has no school area; the Browse test below
			' hides both.
			Return Lk?.SchoolArea
		End Get
	End Property

	Public ReadOnly Property VenueID_SchoolArea_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_SchoolArea", Value) Then Value = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_SchoolArea_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_SchoolArea")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_SchoolArea Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSchool", "CentreArea")>
	Public ReadOnly Property VenueID_CentreArea() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.CentreArea
		End Get
	End Property

	Public ReadOnly Property VenueID_CentreArea_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_CentreArea", Value) Then Value = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_CentreArea_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_CentreArea")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_CentreArea Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSchool", "TeacherArea")>
	Public ReadOnly Property VenueID_TeacherArea() As System.Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.TeacherArea
		End Get
	End Property

	Public ReadOnly Property VenueID_TeacherArea_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_TeacherArea", Value) Then Value = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_TeacherArea_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_TeacherArea")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_TeacherArea Is Nothing Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' SchoolName names no table in its editor attribute and allows 100 characters.
	''' </summary>
	<VSEditor("", "SchoolName", MaxLength:=100)>
	Public ReadOnly Property VenueID_SchoolName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
			Dim Lk As LKContactViewModel = Me.VenueID_ContactLK
			Return Lk?.SchoolName
		End Get
	End Property

	Public ReadOnly Property VenueID_SchoolName_Label() As String
		Get
			Dim Value As String = ""
			If Not UserGetLabelDsc("VenueID_SchoolName", Value) Then Value = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
			Return Value
		End Get
	End Property

	Public ReadOnly Property VenueID_SchoolName_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueID_SchoolName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModes.Browse

							If Me.VenueID_SchoolName = "" Then
								Return False
							Else
								Return True
							End If


						Case Else
							Return True

					End Select


				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Overloads hides the base member. The loaded check looks only at ItemModel, so an item that
	''' holds just a lookup row is still fetched.
	''' </summary>
	Public Overloads Async Function EnsureItemLoadedAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
		' An item that is already loaded is returned as is, with an empty reply; nothing is
		' read again from the server.
		If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext

		' A mask of 0 is passed, whatever mask was used for an earlier load.
		Dim ReturnValue = Await Me.GetItemAsync(0)
		Return ReturnValue
	End Function

	''' <summary>
	''' Loads by this item's own VenueRoom key. With no ItemModel, the key comes from the lookup
	''' row's "ID"; with neither, it is Guid.Empty.
	''' </summary>
	Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
		'=============================================================
		'Not required, but is a convenient point to place a breakpoint
		'to trace the GetItem function
		'=============================================================
		Dim ReturnContext = Await Me.GetItemAsync(Me.VenueRoom, IncludeDependantsMask)
		Return ReturnContext
	End Function

	''' <summary>
	''' Overrides the base loader. The parameterless overload and EnsureItemLoadedAsync both end
	''' here.
	''' </summary>
	Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
		' Stored even when the load is then skipped.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, an empty reply is returned and ItemModel, Modified and
		' the lookups stay as they were.
		If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext

		' Only an item without a parent collection loads lookups here; items inside a
		' collection skip this step.
		If Me.ParentCollection Is Nothing Then
			' The result of LoadLookupsAsync is stored but not checked, so loading goes on even
			' when it returns False.
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		' BeforeGetItem is called without Await, after the update check and the lookups, just
		' before the server read.
		Me.BeforeGetItem()
		' A fresh proxy is built for each load with this item's UseMaster value; SaveDataAsync
		' builds its proxy the same way.
		Dim ProxyReplyCtx = Await New VenueRoomProxy(UseMaster, False).GetVenueRoomModelAsync(ID)

		' SrvReply and ProxyReplyCtx are the same reply object. SrvReply is used for the status
		' fields and ProxyReplyCtx for Model.
		Dim SrvReply = DirectCast(ProxyReplyCtx, ServerReplyContext)
		' A failed proxy call is passed back as is. ItemModel keeps its previous value.
		If Not SrvReply.Success Then Return SrvReply.ToServerReplyContext
		' A successful call with no model is turned into a failure whose message includes the
		' requested ID. ItemModel is again left unchanged.
		If ProxyReplyCtx.Model Is Nothing Then
			' Cleared so the caller sees only the not-found error, not any text the proxy placed
			' there.
			SrvReply.ResultInformation = ""
			SrvReply.Success = False
			SrvReply.ErrorContext = New ErrorContext($"VenueRoom with ID {ID} not found", "", "")

			Return SrvReply.ToServerReplyContext
		End If
		' Set before the linked-table and after-get steps run, so both work on the new model.
		Me.ItemModel = ProxyReplyCtx.Model

		' The contexts from these two steps are kept in ReturnCtx but not returned; the caller
		' receives the context of the server read.
		Dim ReturnCtx = Await Me.LoadLinkedTablesAsync()
		ReturnCtx = Await Me.AfterGetItemAsync()
		' Cleared last, after those steps, so values set while loading do not leave the item
		' marked as modified.
		Me.Modified = False
		' A successful reply therefore means the model was fetched and stored, whatever the
		' linked-table and after-get steps reported.
		Return SrvReply.ToServerReplyContext
	End Function

	''' <summary>
	''' Task.FromResult gives a task that has already finished, so the Await returns at once with
	''' the new empty context.
	''' </summary>
	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Returns an empty reply that is already complete; nothing is loaded.
		Return Await Task.FromResult(New ServerReplyContext)

	End Function
	''' <summary>
	''' GetItemAsync calls this after ItemModel is set. Returning an empty context means no linked
	''' tables are loaded for a venue room.
	''' </summary>
	Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
		'==============================
		'Override to specifiy the tables
		'that are to be 100% loaded 
		'into the data set
		'==============================
		Return Await Task.FromResult(New ServerReplyContext)
	End Function


	''' <summary>
	''' Save pipeline: user pre-update code, the server update, user post-update code, then the
	''' sync call. Each step runs only after the one before it succeeds, and the context from
	''' the last step that ran is returned.
	''' </summary>
	Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
		' A failure from the user pre-update code stops the save before any proxy is built.
		Dim retcontext = Await Me.BeforeUpdateUserCodeAsync

		If retcontext.Success Then
			' The same proxy, with the same UseMaster setting, is used for both the update and
			' the sync call.
			Dim PhpVenueRoomProxy As New VenueRoomProxy(Me.UseMaster, False)

			' The whole loaded model is sent here, while the later sync call sends only three of
			' its fields.
			retcontext = Await PhpVenueRoomProxy.UpdateVenueRoomModelAsync(Me.ItemModel)
			If retcontext.Success Then
				' Runs only after the server update succeeded, so the post-update user code
				' follows a completed update.
				retcontext = Await AfterUpdateUserCodeAsync()
				If retcontext.Success Then
					' Cleared only after both the update and the post-update code succeed. Any
					' failure leaves Modified set, so the item still counts as unsaved.
					Me.Modified = False
					' The outcome of the sync call does not change the returned context.
					Await Me.UpdateLKDataAsync(PhpVenueRoomProxy)
				End If
			End If

		End If

		' Example: if the server update fails, that failed context is returned, and
		' AfterUpdateUserCodeAsync and the sync call never run.
		Return retcontext
	End Function

	''' <summary>
	''' Public, so it can also be called apart from SaveDataAsync. It reads ItemModel's
	''' WasAddedOrModified and WasDeleted flags at the time of the call.
	''' </summary>
	Public Async Function UpdateLKDataAsync(ByVal VenueRoomProxy As VenueRoomProxy) As System.Threading.Tasks.Task
		' ItemModel must be loaded here. An added or modified item sends a new model; a
		' deleted item sends only its key; an item in neither state sends nothing.
		If Me.ItemModel.WasAddedOrModified Then
			' A new instance carries only these three fields, not the rest of ItemModel.
			Dim VenueRoomModelData = New VenueRoomModel With {.VenueRoom = Me.VenueRoom, .VenueID = Me.VenueID, .RoomDsc = Me.RoomDsc}
			' The first argument is True in both sync calls. The model sent is the three-field
			' copy built above.
			Await VenueRoomProxy.UpdateVenueRoomToSyncAsync(True, VenueRoomModelData)

		ElseIf Me.ItemModel.WasDeleted Then
			' A delete sends only the key, read through Me.VenueRoom, which here comes from
			' ItemModel.
			Await VenueRoomProxy.DeleteVenueRoomToSyncAsync(True, Me.VenueRoom)

		End If
	End Function

	''' <summary>
	''' Sets LookupsLoaded and reports success without loading anything. GetItemAsync then
	''' stores the returned True again.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
		'================================================
		'Override to specify the tables that require
		'a 100% load into the data set to provide the
		'data content for lookups
		'================================================
		Me.LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function

	Public Async Function EnsureVenueID_ContactLKLoadedAsync() As Task
		' The lookup is loaded for whatever VenueID holds at the time of the call; on an
		' unsuccessful reply the previous entry is kept.
		Dim ReturnContext = Await New ContactProxy(UseMaster, False).ContactLookupItemAsync(Me.VenueID)
		' Each successful call replaces VenueID_ContactLK with a new LKContactViewModel over the
		' reply's Model, so every VenueID_ value property reads the newly loaded contact from then
		' on.
		If ReturnContext.Success = True Then Me.VenueID_ContactLK = New LKContactViewModel With {.LKContactModel = ReturnContext.Model}
	End Function

End Class
