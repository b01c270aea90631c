' Wraps one School_SendSLAReminderNotificationsModel as a bindable list item and exposes its
' configuration, contact, school and SLA fields, each with a label, a visibility flag and a
' tooltip. Reads go straight to the model held in the base class's ItemModelBase. Writes go
' through ChangePropertyValue, raise change notification and flag the model, this item and, when
' attached, the parent collection as modified. Labels, visibility and tooltips first ask
' user-supplied hooks and fall back to defaults. The constructor must link the parent collection
' and attach state before InitialiseViewModel runs, so anything that reads fields during
' initialisation sees them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of a School_SendSLAReminderNotificationsViewModelCollection. The row has no state of its
''' own: every value lives in the model stored in ItemModelBase, and the modified flags are shared
''' with the base class and the parent collection.
''' </summary>
Public Class School_SendSLAReminderNotificationsViewModel
	Inherits ListItemBaseViewModel

	''' <summary>
	''' Typed view of the base ParentListCollection. It is Nothing when the constructor skipped
	''' linking in design mode. CType throws InvalidCastException if the base holds a collection of
	''' another type.
	''' </summary>
	Public ReadOnly Property ParentCollection() As School_SendSLAReminderNotificationsViewModelCollection
		Get
			Return CType(Me.ParentListCollection, School_SendSLAReminderNotificationsViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Shadows the base member so callers get the typed model. Code that reaches the item through
	''' its base type sees the untyped ItemModelBase instead. The setter only stores the reference
	''' and raises no notification or modified flag.
	''' </summary>
	Public Shadows Property ItemModel() As School_SendSLAReminderNotificationsModel
		Get
			Return CType(Me.ItemModelBase, School_SendSLAReminderNotificationsModel)
		End Get

		Set(ByVal value As School_SendSLAReminderNotificationsModel)
			Me.ItemModelBase = value
		End Set
	End Property

	''' <summary>
	''' The attribute ties the property to the BusinessName column of tblConfiguration with a
	''' 128-character limit. The setter below does not check that length itself.
	''' </summary>
	<VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
	Public Property BusinessName() As String
		Get
			' Gives the designer visible placeholder text without needing a model.
			If Bootstrapper.IsDesignMode Then Return "(BusinessName Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.BusinessName
			End If
		End Get
		Set(value As String)
			' A Nothing value is dropped entirely: nothing changes and no flag is set. A binding
			' can therefore clear the field only with an empty string, never with Nothing.
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.BusinessName
					' PropertyChanged is raised only when ChangePropertyValue reports a change.
					' The bookkeeping below runs either way.
					If Me.ChangePropertyValue(Me.ItemModel.BusinessName, value, "BusinessName") Then
						Me.RaisePropertyChanged("BusinessName")
					End If
					' Runs even when the value was unchanged. For example, writing "Acme" over
					' "Acme" raises no PropertyChanged but still sets Modified to True and calls
					' PropertyModified with "Acme" as the old value.
					Me.ItemModel.MarkAsModified()
					' A detached item leaves its collection's Modified flag alone, so its edits do
					' not mark the list as dirty.
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					' OldValue was captured before ChangePropertyValue ran, so PropertyModified
					' receives the value as it was before this write.
					Me.PropertyModified("BusinessName", OldValue, True)

				End If
			End If
		End Set

	End Property
	''' <summary>
	''' UserGetLabelDsc fills Label through its second argument and returns True when a user-defined
	''' label exists. Otherwise the language table is looked up by property name, with "Business
	''' Name" as the default text.
	''' </summary>
	Public ReadOnly Property BusinessName_Label As String
		Get
			Const PropertyName As String = "BusinessName"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
			End If
			Return Label
		End Get
	End Property
	''' <summary>
	''' The user-code hook wins outright. Only when it returns NotSpecified do the view mode and the
	''' value decide.
	''' </summary>
	Public ReadOnly Property BusinessName_Visible As Boolean
		Get
			Const PropertyName As String = "BusinessName"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In VB string comparison, Nothing equals "". So in Blank mode, a missing
						' model or a Nothing value hides the field just as an empty string does.
						If Me.BusinessName = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			' Reached only when UserCodeCheckVisibility returns a value other than the three cases
			' handled above.
			Return False
		End Get
	End Property
	''' <summary>
	''' An empty string or Nothing from UserDefinedToolTip both compare equal to "" here, so either
	''' falls back to the generated "Enter …" text.
	''' </summary>
	Public ReadOnly Property BusinessName_ToolTip As String
		Get
			Const PropertyName As String = "BusinessName"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter BusinessName"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' Same pattern as BusinessName, bound to the BusinessTelNo column of tblConfiguration with a
	''' 30-character limit.
	''' </summary>
	<VSEditor("tblConfiguration", "BusinessTelNo", MaxLength:=30)>
	Public Property BusinessTelNo() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.BusinessTelNo
			End If
		End Get
		Set(value As String)
			' As with BusinessName, a Nothing value is ignored rather than clearing the number.
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.BusinessTelNo
					If Me.ChangePropertyValue(Me.ItemModel.BusinessTelNo, value, "BusinessTelNo") Then
						Me.RaisePropertyChanged("BusinessTelNo")
					End If
					Me.ItemModel.MarkAsModified()
					' The collection is flagged only while this item is attached to it.
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified("BusinessTelNo", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property BusinessTelNo_Label As String
		Get
			Const PropertyName As String = "BusinessTelNo"
			Dim Label As String = ""
			' The default text "Business Tel No" is used when no user label is defined.
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property BusinessTelNo_Visible As Boolean
		Get
			Const PropertyName As String = "BusinessTelNo"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In Blank mode, a telephone number of Nothing or "" hides the field. Any
						' other text, even a single space, shows it.
						If Me.BusinessTelNo = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property BusinessTelNo_ToolTip As String
		Get
			Const PropertyName As String = "BusinessTelNo"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			' Falls back to "Enter BusinessTelNo" when no user tooltip is set.
			If ToolTip = "" Then
				ToolTip = "Enter BusinessTelNo"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' A Guid key taken from tblContact. There is no length limit because it is not text.
	''' </summary>
	<VSEditor("tblContact", "ContactID")>
	Public Property ContactID() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Me.ItemModel Is Nothing Then
				' Nothing in a Guid property yields the structure's default value, not a null, so
				' callers cannot tell "no model" from that default.
				Return Nothing
			Else
				Return Me.ItemModel.ContactID
			End If
		End Get
		Set(value As Guid)
			' A Guid is a value type, so there is no null guard: every assignment reaches the
			' model while one exists.
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Guid = Me.ItemModel.ContactID
				If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then
					Me.RaisePropertyChanged("ContactID")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				Me.PropertyModified("ContactID", OldValue, True)

			End If
		End Set
	End Property
	Public ReadOnly Property ContactID_Label As String
		Get
			Const PropertyName As String = "ContactID"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return Label
		End Get
	End Property
	''' <summary>
	''' Unlike the text fields, there is no blank test. When the hook returns NotSpecified, both
	''' branches of the view-mode Select return True, so the ID is shown in every mode.
	''' </summary>
	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			Const PropertyName As String = "ContactID"
			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Insert, TortenixCoreEnums.ViewModeEnum.Update
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' Tooltip lookup follows the same fallback rule as the other fields.
	''' </summary>
	Public ReadOnly Property ContactID_ToolTip As String
		Get
			Const PropertyName As String = "ContactID"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter ContactID"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' Bound to tblContact's ContactName column with a 100-character limit. It follows the same
	''' read, write and flag pattern as BusinessName.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public Property ContactName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.ContactName
			End If
		End Get
		Set(value As String)
			' Nothing is ignored, while an empty string is written and marks the row modified.
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.ContactName
					If Me.ChangePropertyValue(Me.ItemModel.ContactName, value, "ContactName") Then
						Me.RaisePropertyChanged("ContactName")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified("ContactName", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property ContactName_Label As String
		Get
			Const PropertyName As String = "ContactName"
			Dim Label As String = ""
			' Falls back to the language string "Contact Name".
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property ContactName_Visible As Boolean
		Get
			Const PropertyName As String = "ContactName"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In Blank mode, a ContactName of Nothing or "" hides the field.
						If Me.ContactName = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ContactName_ToolTip As String
		Get
			Const PropertyName As String = "ContactName"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter ContactName"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' Email from tblContact, limited to 100 characters. The code does no format check.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public Property Email() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Email Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.Email
			End If
		End Get
		Set(value As String)
			' A Nothing value is dropped before any modified flag is touched.
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.Email
					If Me.ChangePropertyValue(Me.ItemModel.Email, value, "Email") Then
						Me.RaisePropertyChanged("Email")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified("Email", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property Email_Label As String
		Get
			Const PropertyName As String = "Email"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property Email_Visible As Boolean
		Get
			Const PropertyName As String = "Email"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In Blank mode the email appears only when it holds text.
						If Me.Email = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Email_ToolTip As String
		Get
			Const PropertyName As String = "Email"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter Email"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' FirstName from tblContact, limited to 30 characters.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public Property FirstName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.FirstName
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.FirstName
					' The notification name must match the property name exactly, or bound
					' controls will not refresh.
					If Me.ChangePropertyValue(Me.ItemModel.FirstName, value, "FirstName") Then
						Me.RaisePropertyChanged("FirstName")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified("FirstName", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property FirstName_Label As String
		Get
			Const PropertyName As String = "FirstName"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Const PropertyName As String = "FirstName"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' Same blank-hides rule as the other text fields in Blank mode.
						If Me.FirstName = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property FirstName_ToolTip As String
		Get
			Const PropertyName As String = "FirstName"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter FirstName"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' FromEmail comes from tblConfiguration, not tblContact, with a 128-character limit like
	''' BusinessName.
	''' </summary>
	<VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
	Public Property FromEmail() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.FromEmail
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.FromEmail
					If Me.ChangePropertyValue(Me.ItemModel.FromEmail, value, "FromEmail") Then
						Me.RaisePropertyChanged("FromEmail")
					End If
					Me.ItemModel.MarkAsModified()
					' Marks the owning collection only while attached.
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified("FromEmail", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property FromEmail_Label As String
		Get
			Const PropertyName As String = "FromEmail"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property FromEmail_Visible As Boolean
		Get
			Const PropertyName As String = "FromEmail"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In Blank mode, an empty FromEmail hides the field.
						If Me.FromEmail = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property FromEmail_ToolTip As String
		Get
			Const PropertyName As String = "FromEmail"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter FromEmail"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' LastName from tblContact with a 30-character limit, matching FirstName.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public Property LastName() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.LastName
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.LastName
					If Me.ChangePropertyValue(Me.ItemModel.LastName, value, "LastName") Then
						Me.RaisePropertyChanged("LastName")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					' PropertyModified gets the old last name captured before the write.
					Me.PropertyModified("LastName", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property LastName_Label As String
		Get
			Const PropertyName As String = "LastName"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Const PropertyName As String = "LastName"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In Blank mode, a Nothing or empty LastName hides the field.
						If Me.LastName = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property LastName_ToolTip As String
		Get
			Const PropertyName As String = "LastName"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter LastName"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' ReplyEmail comes from tblConfiguration with a 128-character limit.
	''' </summary>
	<VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
	Public Property ReplyEmail() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				Return Me.ItemModel.ReplyEmail
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim OldValue As String = Me.ItemModel.ReplyEmail
					' When ChangePropertyValue reports no change, no notification goes out, but
					' the modified flags below are still set.
					If Me.ChangePropertyValue(Me.ItemModel.ReplyEmail, value, "ReplyEmail") Then
						Me.RaisePropertyChanged("ReplyEmail")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached Then Me.ParentCollection.Modified = True
					Me.Modified = True
					Me.PropertyModified("ReplyEmail", OldValue, True)

				End If
			End If
		End Set

	End Property
	Public ReadOnly Property ReplyEmail_Label As String
		Get
			Const PropertyName As String = "ReplyEmail"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			End If
			Return Label
		End Get
	End Property
	Public ReadOnly Property ReplyEmail_Visible As Boolean
		Get
			Const PropertyName As String = "ReplyEmail"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						' In Blank mode, the reply address shows only when it holds text.
						If Me.ReplyEmail = "" Then
							'Property is blank - it's only displayed in edit/insert mode
							Return False
						Else
							'Property is not blank - it's only hidden when it's value is hidden
							Return True
						End If
					Else
						'Displays in Insert or Edit modes only
						Return True
					End If
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ReplyEmail_ToolTip As String
		Get
			Const PropertyName As String = "ReplyEmail"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter ReplyEmail"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' SchoolID from tblSchool. Like ContactID, it is a non-nullable Guid with no blank test.
	''' </summary>
	<VSEditor("tblSchool", "SchoolID")>
	Public Property SchoolID() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Me.ItemModel Is Nothing Then
				' Returns the Guid default when there is no model, as ContactID does.
				Return Nothing
			Else
				Return Me.ItemModel.SchoolID
			End If
		End Get
		Set(value As Guid)
			' There is no value guard, so any Guid is written and flags the row modified.
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Guid = Me.ItemModel.SchoolID
				If Me.ChangePropertyValue(Me.ItemModel.SchoolID, value, "SchoolID") Then
					Me.RaisePropertyChanged("SchoolID")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				Me.PropertyModified("SchoolID", OldValue, True)

			End If
		End Set
	End Property
	Public ReadOnly Property SchoolID_Label As String
		Get
			Const PropertyName As String = "SchoolID"
			Dim Label As String = ""
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
			End If
			Return Label
		End Get
	End Property
	''' <summary>
	''' When the hook returns NotSpecified, both view-mode branches return True, so SchoolID shows
	''' in every mode.
	''' </summary>
	Public ReadOnly Property SchoolID_Visible As Boolean
		Get
			Const PropertyName As String = "SchoolID"
			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Insert, TortenixCoreEnums.ViewModeEnum.Update
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property SchoolID_ToolTip As String
		Get
			Const PropertyName As String = "SchoolID"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter SchoolID"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' A nullable Guid whose attribute gives no table name. Its presence or absence also drives
	''' SLA_IsChecked and SLA_Visible.
	''' </summary>
	<VSEditor("", "SLA")>
	Public Property SLA() As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Me.ItemModel Is Nothing Then
				Return Nothing
			Else
				' Both branches give the same result as returning the model value directly: a
				' value when HasValue is True, otherwise Nothing.
				If Me.ItemModel.SLA.HasValue Then
					Return Me.ItemModel.SLA
				Else
					Return Nothing
				End If
			End If

		End Get
		Set(value As Guid?)
			' Nothing is accepted here, unlike the string setters, so assigning Nothing clears the
			' SLA.
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As Guid? = Me.ItemModel.SLA
				If Me.ChangePropertyValue(Me.ItemModel.SLA, value, "SLA") Then
					Me.RaisePropertyChanged("SLA")
					' SLA_Visible is refreshed too, because in Blank mode visibility depends on
					' whether SLA has a value.
					Me.RaisePropertyChanged("SLA_Visible")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				' The old nullable value goes to PropertyModified, so a cleared SLA records the
				' Guid it held before.
				Me.PropertyModified("SLA", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property SLA_Label As String
		Get
			Const PropertyName As String = "SLA"
			Dim Label As String = ""
			' Falls back to the language string "SLA" when no user label is defined.
			If Me.UserGetLabelDsc(PropertyName, Label) = False Then
				Label = XperiosLanguage.GetLanguageString("SLA", "SLA")
			End If
			Return Label
		End Get
	End Property
	''' <summary>
	''' A checkbox view of the SLA. It is True exactly when SLA.HasValue is True, so an SLA holding
	''' a Guid reads as ticked.
	''' </summary>
	Public Property SLA_IsChecked As Boolean
		Get
			Return (Me.SLA.HasValue)
		End Get
		Set(value As Boolean)
			' The Boolean state is captured before any change, so PropertyModified records the
			' checkbox as it was.
			Dim OldValue =
			Me.SLA.HasValue

			' Unticking goes through the SLA setter, which clears the model value and runs that
			' setter's own notifications and modified flags.
			If value = False Then
				Me.SLA = Nothing
			Else
				' Ticking keeps the chosen SLA; only an empty box stays empty.
				If Not Me.SLA.HasValue Then Me.SLA = Nothing
			End If
			' Both notifications are raised on every write, even when the ticked state did not
			' change.
			Me.RaisePropertyChanged("SLA_IsChecked")
			Me.RaisePropertyChanged("SLA_Visible")

			' The change is recorded under "SLA_IsChecked" with the old Boolean, separate from the
			' "SLA" record the SLA setter may already have made.
			Me.PropertyModified("SLA_IsChecked", OldValue, True)

		End Set
	End Property
	''' <summary>
	''' Unlike the text fields, the blank test here is HasValue rather than a comparison with "".
	''' </summary>
	Public ReadOnly Property SLA_Visible As Boolean
		Get
			Const PropertyName As String = "SLA"

			Select Case Me.UserCodeCheckVisibility(PropertyName)
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
					' In Blank mode, an SLA without a value is hidden. For example, after
					' unticking SLA_IsChecked, SLA becomes Nothing and this returns False.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Blank Then
						'Only display if value is present:
						If Me.SLA.HasValue = False Then
							Return False
						Else
							Return True
						End If
					Else
						' Insert, update and any other non-Blank mode show the SLA whether or not
						' it has a value.
						Return True
					End If
			End Select

			' Reached only for a hook result outside the three handled cases.
			Return False
		End Get
	End Property
	Public ReadOnly Property SLA_ToolTip As String
		Get
			Const PropertyName As String = "SLA"
			Dim ToolTip As String

			ToolTip = Me.UserDefinedToolTip(PropertyName)
			If ToolTip = "" Then
				ToolTip = "Enter SLA"
			End If
			Return ToolTip
		End Get
	End Property
	''' <summary>
	''' Delegates to the parent collection. It returns Nothing for an item that has no collection,
	''' such as one built in design mode.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			If Me.ParentCollection Is Nothing Then Return Nothing Else Return Me.ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	''' <summary>
	''' Same delegation as ParentUpdateableViewModel, returning the collection's container view
	''' model or Nothing.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If Me.ParentCollection Is Nothing Then Return Nothing Else Return Me.ParentCollection.ParentContainerViewModel
		End Get
	End Property

	''' <summary>
	''' Attach chooses whether the item joins the collection's VmList. A detached item still keeps
	''' the collection reference but does not flag it modified on edits.
	''' </summary>
	Public Sub New(ParentCollection As School_SendSLAReminderNotificationsViewModelCollection, Attach As Boolean)

		'IMPORTANT: Set ParentList before any calls to Fields or Properties because
		'           LoadNew may need to check for CriteriaValues.
		'           If attaching ViewModels to lists, attach the ViewModel to the list
		'           before any calls to Fields or Properties so the Attached status is
		'           established Prior to calling InitialiseViewModel()
		If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
			' Set before InitialiseViewModel, as the comment above requires, so that
			' initialisation can reach the collection.
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' Only attached items are added to VmList. Constructing twice with Attach set adds two
			' separate items.
			If Attach Then Me.ParentCollection.VmList.Add(Me)
		End If
		' Set before initialisation so that InitialiseViewModel can read the item type
		' description.
		Me.ItemTypeDsc = "School_SendSLAReminderNotificationss"

		' Runs after the parent and attach state are set, and before the toolbar is defined.
		Me.InitialiseViewModel()

		' The menu toolbar is defined last, once the item is fully initialised.
		Me.DefineMenuToolBar()

	End Sub

	''' <summary>
	''' Builds a sample item for design surfaces. When IsDesignMode is True, the constructor ignores
	''' both arguments, so the new collection is never linked and ParentCollection stays Nothing.
	''' Otherwise the item is attached to that fresh collection.
	''' </summary>
	Public Shared ReadOnly Property School_SendSLAReminderNotificationsViewModel_DesignMode As School_SendSLAReminderNotificationsViewModel
		Get
			Dim VM As New School_SendSLAReminderNotificationsViewModel(New School_SendSLAReminderNotificationsViewModelCollection, True)
			Dim subitem As New School_SendSLAReminderNotificationsModel
			' The empty model is assigned straight to ItemModelBase, so no setter bookkeeping or
			' modified flag runs. In design mode the getters return their placeholders before they
			' ever read it.
			VM.ItemModelBase = subitem
			Return VM
		End Get
	End Property

End Class
