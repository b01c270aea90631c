' Exposes the first and second contact columns of a booking pupil record, held in ItemModel, to
' bound UI as properties. Each column also has companion properties for a label, a tooltip and a
' visibility flag, and the nullable Guid columns add a checkbox. Setters write through
' ChangePropertyValue into ItemModel and raise change notifications only when that call returns
' True. They then mark ItemModel, this view model and, when Attached, the parent collection as
' modified before passing the old value to PropertyModified. Label and tooltip getters prefer
' user-defined text and fall back to XperiosLanguage strings. Visibility getters ask
' UserCodeCheckVisibility first and consult ViewMode only when it answers Notspecified.
Imports Tortenix.Xperios.Core

Partial Public Class BookingPupilViewModel
	Inherits ListModifyItemBaseViewModel
#Region "BaseModel Specific"
#End Region
#Region "Properties"

	''' <summary>
	''' Visibility rule shared by the _Visible properties here: Hide and Show from
	''' UserCodeCheckVisibility win outright, and any value other than the three listed gives False.
	''' Only Notspecified falls through to ViewMode.
	''' </summary>
	Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact1RelationshipType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under OnlyWhenData a nullable Guid counts as data when it has a value. A
					' null Contact1RelationshipType hides the field and any Guid shows it; every
					' other ViewMode shows it.
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							If Contact1RelationshipType Is Nothing Then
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
	''' Lookup order is user-defined text first, then the language string keyed by the field name
	''' plus "_ToolTip", with the English text as the default.
	''' </summary>
	Public ReadOnly Property Contact1RelationshipType_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact1RelationshipType")
			' VB string equality treats Nothing as equal to "", so a Nothing from
			' UserDefinedToolTip also triggers the language fallback.
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact1RelationshipType_ToolTip", "Enter Contact 1 Relationship Type")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' VSEditor ties the property to the tblBookingPupil column of the same name; Boolean columns
	''' carry no MaxLength.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact1ShareInfoAllowed")>
	Public Property Contact1ShareInfoAllowed As Boolean
		Get
			' Design mode answers before ItemModel is touched, so a designer surface never needs a
			' loaded record.
			If Bootstrapper.IsDesignMode Then Return False
			' Nothing converted to Boolean is False, so with no ItemModel this getter returns
			' False, the same as in design mode.
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact1ShareInfoAllowed
		End Get
		Set(value As Boolean)
			If ItemModel IsNot Nothing Then
				' Captured before ChangePropertyValue runs, so PropertyModified receives the value
				' as it was before this assignment.
				Dim OldValue As Boolean = ItemModel.Contact1ShareInfoAllowed
				' The notification fires only on a True result, while the flags below run either
				' way. Assigning the current value again therefore still marks the record
				' modified.
				If ChangePropertyValue(ItemModel.Contact1ShareInfoAllowed, value, "Contact1ShareInfoAllowed") Then
					RaisePropertyChanged("Contact1ShareInfoAllowed")
				End If
				' ItemModel and this view model are flagged on every call that gets past the
				' ItemModel check. The parent collection is flagged only while Attached is True.
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact1ShareInfoAllowed", OldValue, True)
			End If
		End Set
	End Property
	''' <summary>
	''' The label key is the bare field name, whereas the tooltip key carries "_ToolTip". When
	''' UserGetLabelDsc returns True, VSDescription is returned as it stands after that call.
	''' </summary>
	Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact1ShareInfoAllowed", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Boolean fields have no OnlyWhenData branch, since False is still a value. Under Notspecified
	''' the field therefore shows in every ViewMode.
	''' </summary>
	Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact1ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Contact1ShareInfoAllowed_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact1ShareInfoAllowed")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed_ToolTip", "Enter Contact 1 Share Info Allowed")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' MaxLength:=10 travels on the attribute only; the setter below neither trims nor checks the
	''' length.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact1Title", MaxLength:=10)>
	Public Property Contact1Title As String
		Get
			' Design mode returns non-empty text, which also makes Contact1Title_Visible True
			' under OnlyWhenData on a designer surface.
			If Bootstrapper.IsDesignMode Then Return "(Contact1Title Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact1Title
		End Get
		Set(value As String)
			' A Nothing assignment is dropped before any flag is set, so a binding can clear the
			' title only by assigning an empty string.
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Contact1Title
				' The Contact1Title notification depends on this result alone; the modified flags
				' and PropertyModified do not.
				If ChangePropertyValue(ItemModel.Contact1Title, value, "Contact1Title") Then
					RaisePropertyChanged("Contact1Title")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact1Title", OldValue, True)
			End If
		End Set
	End Property
	''' <summary>
	''' For example, with no user label the result is the language string for "Contact1Title",
	''' defaulting to "Contact 1 Title".
	''' </summary>
	Public ReadOnly Property Contact1Title_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact1Title", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact1Title", "Contact 1 Title")
			End If
			Return VSDescription
		End Get
	End Property
	Public ReadOnly Property Contact1Title_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact1Title")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							' String.IsNullOrEmpty treats Nothing and "" alike, so both hide the
							' field under OnlyWhenData. A single space counts as data and shows
							' it.
							If String.IsNullOrEmpty(Contact1Title) Then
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
	''' The text is rebuilt on every read, so a changed user tooltip or language applies the next
	''' time the binding asks.
	''' </summary>
	Public ReadOnly Property Contact1Title_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact1Title")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact1Title_ToolTip", "Enter Contact 1 Title")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' MaxLength:=100 is carried by the attribute only. Contact2Email is stored exactly as
	''' assigned, with no format or length check in this setter.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2Email", MaxLength:=100)>
	Public Property Contact2Email As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Contact2Email Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2Email
		End Get
		Set(value As String)
			' Nothing leaves the stored e-mail and all modified flags untouched; "" is accepted
			' and goes through the full modify path.
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Contact2Email
				If ChangePropertyValue(ItemModel.Contact2Email, value, "Contact2Email") Then
					RaisePropertyChanged("Contact2Email")
				End If
				ItemModel.MarkAsModified()
				' Attached guards the parent collection access, so a detached item only flags
				' itself and its ItemModel.
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2Email", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2Email_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2Email", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2Email", "Contact 2 Email")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Example under Notspecified with OnlyWhenData: an empty Contact2Email gives False and "x@y"
	''' gives True. With Hide the result is False whatever the data.
	''' </summary>
	Public ReadOnly Property Contact2Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							' The check reads the Contact2Email property rather than ItemModel.
							' With no ItemModel the getter yields Nothing, which hides the field
							' here.
							If String.IsNullOrEmpty(Contact2Email) Then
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
	Public ReadOnly Property Contact2Email_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2Email")
			If VSToolTip = "" Then
				' The fallback key "Contact2Email_ToolTip" differs from the label key
				' "Contact2Email", so label and tooltip translations are kept apart.
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2Email_ToolTip", "Enter Contact 2 Email")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' MaxLength:=30 matches Contact2LastName; neither setter enforces it.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2FirstName", MaxLength:=30)>
	Public Property Contact2FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Contact2FirstName Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2FirstName
		End Get
		Set(value As String)
			' The same Nothing guard as the other string fields applies, so clearing the first
			' name needs an empty string.
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Contact2FirstName
				If ChangePropertyValue(ItemModel.Contact2FirstName, value, "Contact2FirstName") Then
					RaisePropertyChanged("Contact2FirstName")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				' This view model is flagged after ItemModel and the parent collection, and before
				' PropertyModified receives the old first name.
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2FirstName", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2FirstName_Label As String
		Get
			Dim VSDescription As String = ""
			' A False result from UserGetLabelDsc replaces VSDescription entirely with the
			' language string, whatever the call left in it.
			If Not UserGetLabelDsc("Contact2FirstName", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2FirstName", "Contact 2 First Name")
			End If
			Return VSDescription
		End Get
	End Property
	Public ReadOnly Property Contact2FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							' Under OnlyWhenData a first name of "" hides the field, and a name
							' such as "Ann" shows it.
							If String.IsNullOrEmpty(Contact2FirstName) Then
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
	Public ReadOnly Property Contact2FirstName_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2FirstName")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2FirstName_ToolTip", "Enter Contact 2 First Name")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' Contact2ID is a nullable Guid, so unlike the string fields its setter accepts Nothing and
	''' uses it to clear the stored ID.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2ID")>
	Public Property Contact2ID As Guid?
		Get
			' Design mode returns a parsed Guid that has a value, so Contact2ID_IsChecked and
			' Contact2ID_Visible read True there.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			' Both branches yield either the stored value or Nothing, so the getter never returns
			' a Guid that ItemModel does not hold.
			If ItemModel.Contact2ID.HasValue Then
				Return ItemModel.Contact2ID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' There is no null guard, so assigning Nothing passes through to ChangePropertyValue
			' and clears the ID.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid? = ItemModel.Contact2ID
				If ChangePropertyValue(ItemModel.Contact2ID, value, "Contact2ID") Then
					RaisePropertyChanged("Contact2ID")
					' Contact2ID_Visible depends on this value under OnlyWhenData, so it is
					' re-notified together with the ID. Contact2ID_ContactLK is notified in the
					' same step so its bindings re-read.
					RaisePropertyChanged("Contact2ID_Visible")
					RaisePropertyChanged("Contact2ID_ContactLK")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2ID", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2ID_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2ID", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Checkbox view of Contact2ID: checked means an ID is present.
	''' </summary>
	Public Property Contact2ID_IsChecked As Boolean
		Get
			Return Contact2ID.HasValue
		End Get
		Set(value As Boolean)
			' Read before any clearing, so PropertyModified gets the prior checked state.
			Dim OldValue As Boolean = Contact2ID.HasValue
			' Only unchecking touches data: False routes through the Contact2ID setter and its
			' full modify path. True leaves Contact2ID as it is, so the getter stays False until
			' an ID is assigned. For example, with an ID present, assigning False gives an
			' OldValue of True and a Contact2ID of Nothing.
			If value = False Then
				Contact2ID = Nothing
			End If
			' These notifications and PropertyModified run on every assignment, even when the
			' checked state did not change.
			RaisePropertyChanged("Contact2ID_IsChecked")
			RaisePropertyChanged("Contact2ID_Visible")
			PropertyModified("Contact2ID_IsChecked", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property Contact2ID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2ID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							' Under OnlyWhenData a cleared ID, for example after unchecking
							' Contact2ID_IsChecked, hides the field.
							If Contact2ID Is Nothing Then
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
	Public ReadOnly Property Contact2ID_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2ID")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2ID_ToolTip", "Enter Contact 2 ID")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' Boolean column, so there is no OnlyWhenData handling and no checkbox companion; the value
	''' itself is the checkbox.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2IncludeInCorrespondence")>
	Public Property Contact2IncludeInCorrespondence As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			' With no ItemModel this returns Nothing, which VB converts to False for a Boolean.
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2IncludeInCorrespondence
		End Get
		Set(value As Boolean)
			' The setter is silent when no ItemModel is loaded: no notification, no flags and no
			' PropertyModified call.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Boolean = ItemModel.Contact2IncludeInCorrespondence
				If ChangePropertyValue(ItemModel.Contact2IncludeInCorrespondence, value, "Contact2IncludeInCorrespondence") Then
					RaisePropertyChanged("Contact2IncludeInCorrespondence")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2IncludeInCorrespondence", OldValue, True)
			End If
		End Set
	End Property
	''' <summary>
	''' The label falls back to "Contact 2 Include In Correspondence" when neither a user label nor
	''' a language string supplies one.
	''' </summary>
	Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2IncludeInCorrespondence", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Because ViewMode has only a Case Else here, Notspecified always shows this field, including
	''' under OnlyWhenData.
	''' </summary>
	Public ReadOnly Property Contact2IncludeInCorrespondence_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2IncludeInCorrespondence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Contact2IncludeInCorrespondence_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2IncludeInCorrespondence")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence_ToolTip", "Enter Contact 2 Include In Correspondence")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' MaxLength:=20 is shared with Contact2Mobile and is declared on the attribute, not checked in
	''' the setter.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2LandLine", MaxLength:=20)>
	Public Property Contact2LandLine As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Contact2LandLine Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2LandLine
		End Get
		Set(value As String)
			' Nothing is ignored, so stale bindings pushing Nothing cannot wipe the stored land
			' line.
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Contact2LandLine
				If ChangePropertyValue(ItemModel.Contact2LandLine, value, "Contact2LandLine") Then
					RaisePropertyChanged("Contact2LandLine")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2LandLine", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2LandLine_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2LandLine", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2LandLine", "Contact 2 Land Line")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' This follows the string rule: Hide and Show override the data, and Notspecified with
	''' OnlyWhenData depends on Contact2LandLine being non-empty.
	''' </summary>
	Public ReadOnly Property Contact2LandLine_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2LandLine")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							' Null and "" both hide the field here, so a cleared land line
							' disappears from OnlyWhenData views after the next visibility read.
							If String.IsNullOrEmpty(Contact2LandLine) Then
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
	Public ReadOnly Property Contact2LandLine_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2LandLine")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2LandLine_ToolTip", "Enter Contact 2 Land Line")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' MaxLength:=30 is declared for the last name; the setter stores whatever non-Nothing string
	''' arrives.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2LastName", MaxLength:=30)>
	Public Property Contact2LastName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Contact2LastName Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2LastName
		End Get
		Set(value As String)
			' Returning here skips every modified flag as well as the write.
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Contact2LastName
				If ChangePropertyValue(ItemModel.Contact2LastName, value, "Contact2LastName") Then
					RaisePropertyChanged("Contact2LastName")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2LastName", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2LastName_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2LastName", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2LastName", "Contact 2 Last Name")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Only the visibility value for Notspecified varies with ViewMode; the Hide, Show and fallback
	''' results are fixed.
	''' </summary>
	Public ReadOnly Property Contact2LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							If String.IsNullOrEmpty(Contact2LastName) Then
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
	Public ReadOnly Property Contact2LastName_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2LastName")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2LastName_ToolTip", "Enter Contact 2 Last Name")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' Mobile shares the 20-character limit of the land line and the same unchecked setter.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2Mobile", MaxLength:=20)>
	Public Property Contact2Mobile As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Contact2Mobile Value)"
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2Mobile
		End Get
		Set(value As String)
			' A Nothing assignment is ignored, and an empty string stores an empty mobile number.
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Contact2Mobile
				If ChangePropertyValue(ItemModel.Contact2Mobile, value, "Contact2Mobile") Then
					RaisePropertyChanged("Contact2Mobile")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2Mobile", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2Mobile_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2Mobile", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2Mobile", "Contact 2 Mobile")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Example: with Show the field is visible even when Contact2Mobile is empty, because ViewMode
	''' is never consulted.
	''' </summary>
	Public ReadOnly Property Contact2Mobile_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2Mobile")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							If String.IsNullOrEmpty(Contact2Mobile) Then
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
	Public ReadOnly Property Contact2Mobile_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2Mobile")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2Mobile_ToolTip", "Enter Contact 2 Mobile")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' A nullable Guid like Contact2ID, with an IsChecked companion, but its setter notifies fewer
	''' names.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2RelationshipType")>
	Public Property Contact2RelationshipType As Guid?
		Get
			' In design mode the Guid has a value, so OnlyWhenData visibility reads True on a
			' designer surface.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then Return Nothing
			If ItemModel.Contact2RelationshipType.HasValue Then
				Return ItemModel.Contact2RelationshipType
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid? = ItemModel.Contact2RelationshipType
				' Only the value and its _Visible companion are notified, since visibility under
				' OnlyWhenData changes when the Guid is set or cleared.
				If ChangePropertyValue(ItemModel.Contact2RelationshipType, value, "Contact2RelationshipType") Then
					RaisePropertyChanged("Contact2RelationshipType")
					RaisePropertyChanged("Contact2RelationshipType_Visible")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2RelationshipType", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2RelationshipType_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2RelationshipType", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Checked means a relationship type is present; the setter can clear it but cannot supply one.
	''' </summary>
	Public Property Contact2RelationshipType_IsChecked As Boolean
		Get
			Return Contact2RelationshipType.HasValue
		End Get
		Set(value As Boolean)
			Dim OldValue As Boolean = Contact2RelationshipType.HasValue
			' Unchecking assigns Nothing through the Contact2RelationshipType setter, so the
			' record and collection flags follow from that call. Checking does not alter the
			' stored value.
			If value = False Then
				Contact2RelationshipType = Nothing
			End If
			RaisePropertyChanged("Contact2RelationshipType_IsChecked")
			RaisePropertyChanged("Contact2RelationshipType_Visible")
			PropertyModified("Contact2RelationshipType_IsChecked", OldValue, True)
		End Set
	End Property
	''' <summary>
	''' For the Guid fields OnlyWhenData tests for Nothing, not for an empty string.
	''' </summary>
	Public ReadOnly Property Contact2RelationshipType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2RelationshipType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.OnlyWhenData
							' HasValue False compares equal to Nothing here, so an unset
							' relationship type hides the field.
							If Contact2RelationshipType Is Nothing Then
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
	Public ReadOnly Property Contact2RelationshipType_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2RelationshipType")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2RelationshipType_ToolTip", "Enter Contact 2 Relationship Type")
			End If
			Return VSToolTip
		End Get
	End Property

	''' <summary>
	''' Boolean sharing flag stored on tblBookingPupil, with the same write path as
	''' Contact2IncludeInCorrespondence.
	''' </summary>
	<VSEditor("tblBookingPupil", "Contact2ShareInfoAllowed")>
	Public Property Contact2ShareInfoAllowed As Boolean
		Get
			' Design mode and a missing ItemModel both produce False for this flag.
			If Bootstrapper.IsDesignMode Then Return False
			If ItemModel Is Nothing Then Return Nothing
			Return ItemModel.Contact2ShareInfoAllowed
		End Get
		Set(value As Boolean)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Boolean = ItemModel.Contact2ShareInfoAllowed
				' Only a True result raises the notification, yet the modified flags below are set
				' in either case.
				If ChangePropertyValue(ItemModel.Contact2ShareInfoAllowed, value, "Contact2ShareInfoAllowed") Then
					RaisePropertyChanged("Contact2ShareInfoAllowed")
				End If
				ItemModel.MarkAsModified()
				If Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				'### this is to replace ItemModel.Session.SetModifiedDateTime(True)
				PropertyModified("Contact2ShareInfoAllowed", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property Contact2ShareInfoAllowed_Label As String
		Get
			Dim VSDescription As String = ""
			If Not UserGetLabelDsc("Contact2ShareInfoAllowed", VSDescription) Then
				VSDescription = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
			End If
			Return VSDescription
		End Get
	End Property
	''' <summary>
	''' Because a Boolean always has a value, Notspecified shows the flag in every ViewMode, and
	''' only user code can hide it.
	''' </summary>
	Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A Select with only Case Else always returns True, whatever the ViewMode.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The default English tooltip is "Enter Contact 2 Share Info Allowed" when no user tooltip or
	''' language string is found.
	''' </summary>
	Public ReadOnly Property Contact2ShareInfoAllowed_ToolTip As String
		Get
			Dim VSToolTip As String = UserDefinedToolTip("Contact2ShareInfoAllowed")
			If VSToolTip = "" Then
				VSToolTip = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed_ToolTip", "Enter Contact 2 Share Info Allowed")
			End If
			Return VSToolTip
		End Get
	End Property

#End Region
#Region "Objects"
#End Region
#Region "Lookup Tables"
#End Region
#Region "Buttons"
#End Region
#Region "Commands"
#End Region
#Region "Tables"
#End Region
#Region "Procedures"
#End Region
#Region "Sql Fields"
#End Region
End Class
