' Wraps one row of unconfirmed-lesson reminder data as a bindable list item, exposing the row's
' contact, teacher, venue, school, diary and sender-configuration fields from a
' School_SendUnconfirmedLessonRemindersModel. Each field has a value property that reads from and
' writes to the model, plus _Label, _Visible and _ToolTip companions that ask the base class for
' user overrides and otherwise fall back to built-in text or rules. Every setter follows the same
' order: remember the old value, change the model through ChangePropertyValue, raise
' PropertyChanged if that reports a change, then flag the model, the parent collection (only when
' attached) and the row as modified and report the old value through PropertyModified. The
' constructor wires the row to its parent collection outside design mode, and the shared
' design-mode property builds a row over an empty model for designers.
Imports System.Collections.ObjectModel
Imports System.Linq
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' School_SendUnconfirmedLessonRemindersViewModel Class of type <see cref="ListItemBaseViewModel"/>
''' </summary>
Public Class School_SendUnconfirmedLessonRemindersViewModel
	Inherits ListItemBaseViewModel

	''' <summary>
	''' Gets the parent <see cref="School_SendUnconfirmedLessonRemindersViewModelCollection"/> associated with this <see cref="School_SendUnconfirmedLessonRemindersViewModel"/>
	''' </summary>
	Public ReadOnly Property ParentCollection As School_SendUnconfirmedLessonRemindersViewModelCollection
		Get
			' Casts the base list collection to the concrete collection type, so this yields
			' Nothing when no parent was assigned (as in design mode) and fails with a cast error
			' if the base holds a different collection type.
			Return CType(Me.ParentListCollection, School_SendUnconfirmedLessonRemindersViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Gets or sets the Model associated with this ViewModel
	''' </summary>
	Public Property ItemModel As School_SendUnconfirmedLessonRemindersModel
		Get
			' The model is stored only in the base ItemModelBase, so this cast and the setter
			' below share that one slot; a model of another type stored there makes this getter
			' throw.
			Return CType(Me.ItemModelBase, School_SendUnconfirmedLessonRemindersModel)
		End Get
		Set(value As School_SendUnconfirmedLessonRemindersModel)
			' Assigning the model raises no property notifications here, so bound fields do not
			' refresh from this line alone.
			Me.ItemModelBase = value
		End Set
	End Property

	''' <summary>
	''' ActivityPlanDsc is the first of the string fields, and every string field below repeats this
	''' getter and setter shape; the MaxLength in the attribute is not checked anywhere in the
	''' setter.
	''' </summary>
	<VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
	Public Property ActivityPlanDsc As String
		Get
			' In design mode a fixed placeholder is shown so designers see text without any model
			' being loaded.
			If Bootstrapper.IsDesignMode = True Then
				Return "(ActivityPlanDsc Value)"
			Else
				' With no model attached the property reads as Nothing, which the _Visible check
				' treats the same as an empty string.
				If Me.ItemModel IsNot Nothing Then
					Dim _ActivityPlanDsc As String = Me.ItemModel.ActivityPlanDsc

					Return _ActivityPlanDsc
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored completely: the model keeps its text and no modified
			' flags or notifications are raised, so clearing a field requires assigning an empty
			' string instead.
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					' The previous text is captured before ChangePropertyValue runs so
					' PropertyModified at the end can be handed the value from before the change.
					Dim oldValue As String = Me.ItemModel.ActivityPlanDsc

					' ChangePropertyValue receives the model property, the new value and the
					' property name; its True result is the only thing that triggers the
					' PropertyChanged notification for bound controls.
					If Me.ChangePropertyValue(Of String)(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
						Me.RaisePropertyChanged("ActivityPlanDsc")
					End If

					' This runs whether or not ChangePropertyValue reported a change, so assigning
					' the same text still marks the model, the collection and the row as modified.
					Me.ItemModel.MarkAsModified()

					' The parent collection is flagged only for attached rows; a detached row
					' stays modified on its own without touching the collection's state.
					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					' Reported last, after all modified flags are set, with the old value captured
					' above and the property name used in the other calls.
					Me.PropertyModified("ActivityPlanDsc", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property ActivityPlanDsc_Label As String
		Get
			Dim label As String = ""
			' A user-defined label found by UserGetLabelDsc wins; only when that lookup returns
			' False is the language string fetched by the property name, with the English caption
			' passed as the second argument.
			If Not UserGetLabelDsc("ActivityPlanDsc", label) Then
				label = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
		Get
			' Visibility is decided in two layers: the user visibility setting first, and only for
			' ShowAuto does the current view mode matter.
			Select Case UserCodeCheckVisibility("ActivityPlanDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							' In VB a Nothing string compares equal to "", so in View mode the
							' field hides both when the model text is empty and when there is no
							' model; in any other view mode it is shown even when empty.
							If Me.ActivityPlanDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				' Any visibility setting other than the three handled values hides the field.
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityPlanDsc_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("ActivityPlanDsc")
			' Because VB treats Nothing as equal to "", a missing user tooltip falls back to the
			' fixed prompt text in the same way an empty one does.
			If toolTip = "" Then toolTip = "Enter ActivityPlanDsc"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' BusinessName follows the ActivityPlanDsc pattern but is tied to tblConfiguration with a
	''' limit of 128 characters; its label, visibility and tooltip keys all use the name
	''' BusinessName.
	''' </summary>
	<VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
	Public Property BusinessName As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(BusinessName Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _BusinessName As String = Me.ItemModel.BusinessName

					Return _BusinessName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.BusinessName

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.BusinessName, value, "BusinessName") Then
						Me.RaisePropertyChanged("BusinessName")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("BusinessName", oldValue, True)
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' The caption passed to the language lookup is the spaced form "Business Name".
	''' </summary>
	Public ReadOnly Property BusinessName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("BusinessName", label) Then
				label = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
			End If
			Return label
		End Get
	End Property
	''' <summary>
	''' Like the other text fields, this is hidden in View mode under ShowAuto whenever the name is
	''' empty or Nothing.
	''' </summary>
	Public ReadOnly Property BusinessName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BusinessName")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.BusinessName = "" Then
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
	Public ReadOnly Property BusinessName_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("BusinessName")
			If toolTip = "" Then toolTip = "Enter BusinessName"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' BusinessTelNo uses NameOf for its property-name strings instead of literals, which yields
	''' the same text "BusinessTelNo" while following renames of the property.
	''' </summary>
	<VSEditor("tblConfiguration", "BusinessTelNo", MaxLength:=30)>
	Public Property BusinessTelNo As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(EnquiryTelNo Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					' The getter returns the model's BusinessTelNo through a local; outside design
					' mode the placeholder text above is never returned.
					Dim _ContactName As String = Me.ItemModel.BusinessTelNo

					Return _ContactName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.BusinessTelNo

					' NameOf(Me.BusinessTelNo) evaluates at compile time to the plain string
					' "BusinessTelNo", so ChangePropertyValue, RaisePropertyChanged and
					' PropertyModified receive the same name as in the literal-string properties.
					If Me.ChangePropertyValue(Of String)(Me.ItemModel.BusinessTelNo, value, NameOf(Me.BusinessTelNo)) Then
						Me.RaisePropertyChanged(NameOf(Me.BusinessTelNo))
					End If

					Me.ItemModel.MarkAsModified()

					' Comparing Attached with True gives the same result as the bare test used by
					' the other setters.
					If MyBase.Attached = True Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified(NameOf(Me.BusinessTelNo), oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property BusinessTelNo_Label As String
		Get
			Dim label As String = ""
			' Testing UserGetLabelDsc against False is equivalent to the Not form used in the
			' other label properties.
			If UserGetLabelDsc(NameOf(Me.BusinessTelNo), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(Me.BusinessTelNo), "Business Tel No")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property BusinessTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Me.BusinessTelNo))
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.BusinessTelNo = "" Then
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
	Public ReadOnly Property BusinessTelNo_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("EnquiryTelNo")
			If toolTip = "" Then toolTip = "Enter EnquiryTelNo"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' ContactID is a Guid key field from tblContact; Guid fields follow the same setter order as
	''' strings but differ in their null handling and visibility rule.
	''' </summary>
	<VSEditor("tblContact", "ContactID")>
	Public Property ContactID As Guid
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _ContactID As Guid = Me.ItemModel.ContactID

					Return _ContactID
				Else
					' Returning Nothing from a Guid property yields the default Guid value, so
					' callers cannot tell a missing model apart from a model whose key holds that
					' default value.
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			' A Guid cannot be Nothing, so unlike the string setters there is no value check and
			' every assignment reaches the model when one is attached.
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue As Guid = Me.ItemModel.ContactID

				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ContactID, value, "ContactID") Then
					Me.RaisePropertyChanged("ContactID")
				End If

				Me.ItemModel.MarkAsModified()

				If MyBase.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Me.Modified = True

				Me.PropertyModified("ContactID", oldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property ContactID_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("ContactID", label) Then
				label = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					' ID fields under ShowAuto are shown in every view mode, including View,
					' because the inner Select has only a Case Else.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ContactID_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("ContactID")
			If toolTip = "" Then toolTip = "Enter ContactID"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Email is read from tblContact with a 100-character limit and follows the standard string
	''' pattern, including ignoring Nothing on assignment.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public Property Email As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(Email Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _EmailDsc As String = Me.ItemModel.Email

					Return _EmailDsc
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.Email

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.Email, value, "Email") Then
						Me.RaisePropertyChanged("Email")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("Email", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property Email_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("Email", label) Then
				label = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.Email = "" Then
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
	Public ReadOnly Property Email_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("Email")
			If toolTip = "" Then toolTip = "Enter Email"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' FirstName is the contact's first name from tblContact, limited to 30 characters, and is
	''' distinct from TeacherFirstName further down.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public Property FirstName As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(FirstName Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _FirstName As String = Me.ItemModel.FirstName

					Return _FirstName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.FirstName

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.FirstName, value, "FirstName") Then
						Me.RaisePropertyChanged("FirstName")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("FirstName", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property FirstName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("FirstName", label) Then
				label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.FirstName = "" Then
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
	Public ReadOnly Property FirstName_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("FirstName")
			If toolTip = "" Then toolTip = "Enter FirstName"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' FromEmail is a configuration field from tblConfiguration with a 128-character limit and
	''' otherwise behaves like the other string fields.
	''' </summary>
	<VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
	Public Property FromEmail As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(FromEmail Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _FromEmail As String = Me.ItemModel.FromEmail

					Return _FromEmail
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.FromEmail

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.FromEmail, value, "FromEmail") Then
						Me.RaisePropertyChanged("FromEmail")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("FromEmail", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property FromEmail_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("FromEmail", label) Then
				label = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property FromEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FromEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.FromEmail = "" Then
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
	Public ReadOnly Property FromEmail_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("FromEmail")
			If toolTip = "" Then toolTip = "Enter FromEmail"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' LastName is the contact's surname, limited to 30 characters, with its own label, visibility
	''' and tooltip keys.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public Property LastName As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(LastName Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _LastName As String = Me.ItemModel.LastName

					Return _LastName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.LastName

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.LastName, value, "LastName") Then
						Me.RaisePropertyChanged("LastName")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("LastName", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property LastName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("LastName", label) Then
				label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.LastName = "" Then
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
	Public ReadOnly Property LastName_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("LastName")
			If toolTip = "" Then toolTip = "Enter LastName"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' ReplyEmail, like FromEmail and BusinessName, comes from tblConfiguration, so the same
	''' configuration text is repeated on each row that carries it.
	''' </summary>
	<VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
	Public Property ReplyEmail As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(ReplyEmail Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _ReplyEmail As String = Me.ItemModel.ReplyEmail

					Return _ReplyEmail
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.ReplyEmail

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.ReplyEmail, value, "ReplyEmail") Then
						Me.RaisePropertyChanged("ReplyEmail")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("ReplyEmail", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property ReplyEmail_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("ReplyEmail", label) Then
				label = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property ReplyEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReplyEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.ReplyEmail = "" Then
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
	Public ReadOnly Property ReplyEmail_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("ReplyEmail")
			If toolTip = "" Then toolTip = "Enter ReplyEmail"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' SchoolID is a Guid key from tblSchool and shares the ContactID rules: no value check on
	''' assignment and always visible under ShowAuto.
	''' </summary>
	<VSEditor("tblSchool", "SchoolID")>
	Public Property SchoolID As Guid
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _SchoolID As Guid = Me.ItemModel.SchoolID

					Return _SchoolID
				Else
					' As with ContactID, a row with no model reports the default Guid value here.
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue As Guid = Me.ItemModel.SchoolID

				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.SchoolID, value, "SchoolID") Then
					Me.RaisePropertyChanged("SchoolID")
				End If

				Me.ItemModel.MarkAsModified()

				If MyBase.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Me.Modified = True

				Me.PropertyModified("SchoolID", oldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property SchoolID_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("SchoolID", label) Then
				label = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property SchoolID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SchoolID_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("SchoolID")
			If toolTip = "" Then toolTip = "Enter SchoolID"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' The formatted text depends on StartDateTime, which is why the StartDateTime setter raises a
	''' change notification for this property too.
	''' </summary>
	Public ReadOnly Property StartDateTime_Formatted As String
		Get
			Dim formattedValue As String = ""
			' A user formatter found by UserGetFormattedValue takes priority; otherwise the
			' built-in pattern below applies.
			If Not UserGetFormattedValue("StartDateTime", formattedValue) Then
				' The pattern gives a two-digit day, the abbreviated month name and a two-digit
				' year joined by hyphens, using the current UI culture, so month abbreviations
				' change with the user's language.
				formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
			End If
			Return formattedValue
		End Get
	End Property
	''' <summary>
	''' StartDateTime exposes a non-nullable Date while the model holds a nullable Date, so this
	''' property converts in both directions.
	''' </summary>
	<VSEditor("tblDiary", "StartDateTime")>
	Public Property StartDateTime As Date
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				If Me.ItemModel IsNot Nothing Then
					' When the model's StartDateTime is Nothing, the row reports Date.MinValue,
					' which StartDateTime_Visible treats as empty.
					Dim _StartDateTime As Date = Me.ItemModel.StartDateTime.GetValueOrDefault()

					Return _StartDateTime
				Else
					' With no model the property returns Date.MinValue, the same value an empty
					' model date produces, so both cases look identical to callers.
					Return Date.MinValue
				End If
			End If
		End Get
		Set(value As Date)
			If Me.ItemModel IsNot Nothing Then
				' The old value is flattened with GetValueOrDefault, so PropertyModified receives
				' Date.MinValue when the model had no date before the change.
				Dim oldValue As Date = Me.ItemModel.StartDateTime.GetValueOrDefault()

				' The getter and this line both read StartDateTime with GetValueOrDefault, so an
				' empty model StartDateTime is reported as Date.MinValue.
				If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.StartDateTime, value, "StartDateTime") Then
					' Both notifications are raised together so bindings to the raw date and to
					' the formatted text refresh at the same time.
					Me.RaisePropertyChanged("StartDateTime")
					Me.RaisePropertyChanged("StartDateTime_Formatted")
				End If

				' The row is marked modified even when ChangePropertyValue found the date
				' unchanged, matching every other setter.
				Me.ItemModel.MarkAsModified()

				If MyBase.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Me.Modified = True

				Me.PropertyModified("StartDateTime", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property StartDateTime_Label As String
		Get
			Dim label As String = ""
			' The label lookup is written on one line here but follows the same
			' override-then-language-string order as the other labels.
			If Not UserGetLabelDsc("StartDateTime", label) Then label = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
			Return label
		End Get
	End Property

	Public ReadOnly Property StartDateTime_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							' Date.MinValue stands for an empty date, so in View mode under
							' ShowAuto the field hides both when the model date has no value and
							' when no model is attached.
							If Me.StartDateTime = Date.MinValue Then
								Return False
							Else
								Return True
							End If
						' In edit and other view modes the date field is shown even when it holds
						' Date.MinValue.
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property StartDateTime_ToolTip() As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("StartDateTime")
			If toolTip = "" Then toolTip = "Enter StartDateTime"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' TeacherDiaryID is a Guid from tblDiary with the Guid-field rules: no value check on
	''' assignment and visible in every view mode under ShowAuto.
	''' </summary>
	<VSEditor("tblDiary", "TeacherDiaryID")>
	Public Property TeacherDiaryID As Guid
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _TeacherDiaryID As Guid = Me.ItemModel.TeacherDiaryID

					Return _TeacherDiaryID
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue As Guid = Me.ItemModel.TeacherDiaryID

				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TeacherDiaryID, value, "TeacherDiaryID") Then
					Me.RaisePropertyChanged("TeacherDiaryID")
				End If

				Me.ItemModel.MarkAsModified()

				If MyBase.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Me.Modified = True

				Me.PropertyModified("TeacherDiaryID", oldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property TeacherDiaryID_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("TeacherDiaryID", label) Then
				label = XperiosLanguage.GetLanguageString("TeacherDiaryID", "Teacher Diary ID")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property TeacherDiaryID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherDiaryID")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TeacherDiaryID_ToolTip As String
		Get
			' The tooltip lookup key here is the string "DiaryID", and the same key and fallback
			' text are used by VenueDiaryID_ToolTip, so one user tooltip entry serves both fields.
			Dim toolTip As String = Me.UserDefinedToolTip("DiaryID")
			If toolTip = "" Then toolTip = "Enter DiaryID"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' TeacherFirstName reads the model's TeacherFirstName, separate from the contact's FirstName,
	''' though its design-mode placeholder and tooltip key reuse the FirstName wording.
	''' </summary>
	<VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
	Public Property TeacherFirstName As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(FirstName Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _FirstName As String = Me.ItemModel.TeacherFirstName

					Return _FirstName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.TeacherFirstName

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
						Me.RaisePropertyChanged("TeacherFirstName")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("TeacherFirstName", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property TeacherFirstName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("TeacherFirstName", label) Then
				label = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property TeacherFirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherFirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.TeacherFirstName = "" Then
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
	Public ReadOnly Property TeacherFirstName_ToolTip As String
		Get
			' The lookup key "FirstName" is shared with FirstName_ToolTip, so a user tooltip set
			' for that key appears on both fields.
			Dim toolTip As String = Me.UserDefinedToolTip("FirstName")
			If toolTip = "" Then toolTip = "Enter FirstName"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' TeacherLastName mirrors TeacherFirstName, reading the model's TeacherLastName and limited to
	''' 30 characters.
	''' </summary>
	<VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
	Public Property TeacherLastName As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(LastName Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _LastName As String = Me.ItemModel.TeacherLastName

					Return _LastName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.TeacherLastName

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.TeacherLastName, value, "TeacherLastName") Then
						Me.RaisePropertyChanged("TeacherLastName")
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified("TeacherLastName", oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property TeacherLastName_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("TeacherLastName", label) Then
				label = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property TeacherLastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherLastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.TeacherLastName = "" Then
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
	Public ReadOnly Property TeacherLastName_ToolTip As String
		Get
			' The lookup key "LastName" is shared with LastName_ToolTip, so both fields show the
			' same user tooltip when one is set.
			Dim toolTip As String = Me.UserDefinedToolTip("LastName")
			If toolTip = "" Then toolTip = "Enter LastName"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' VenueDiaryID is the diary key for the venue side of the lesson and follows the same
	''' Guid-field rules as TeacherDiaryID.
	''' </summary>
	<VSEditor("tblDiary", "VenueDiaryID")>
	Public Property VenueDiaryID As Guid
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _VenueDiaryID As Guid = Me.ItemModel.VenueDiaryID

					Return _VenueDiaryID
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue As Guid = Me.ItemModel.VenueDiaryID

				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VenueDiaryID, value, "VenueDiaryID") Then
					Me.RaisePropertyChanged("VenueDiaryID")
				End If

				Me.ItemModel.MarkAsModified()

				If MyBase.Attached Then
					Me.ParentCollection.Modified = True
				End If

				Me.Modified = True

				Me.PropertyModified("VenueDiaryID", oldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VenueDiaryID_Label As String
		Get
			Dim label As String = ""
			If Not UserGetLabelDsc("VenueDiaryID", label) Then
				label = XperiosLanguage.GetLanguageString("VenueDiaryID", "Venue Diary ID")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property VenueDiaryID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VenueDiaryID")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VenueDiaryID_ToolTip As String
		Get
			Dim toolTip As String = Me.UserDefinedToolTip("DiaryID")
			If toolTip = "" Then toolTip = "Enter DiaryID"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' VenueName reads the model's VenueName with a 100-character limit and, like BusinessTelNo,
	''' uses NameOf for its property-name strings.
	''' </summary>
	<VSEditor("tblContact", "VenueName", MaxLength:=100)>
	Public Property VenueName As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(ContactName Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Dim _ContactName As String = Me.ItemModel.VenueName

					Return _ContactName
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue As String = Me.ItemModel.VenueName

					If Me.ChangePropertyValue(Of String)(Me.ItemModel.VenueName, value, NameOf(Me.VenueName)) Then
						Me.RaisePropertyChanged(NameOf(Me.VenueName))
					End If

					Me.ItemModel.MarkAsModified()

					If MyBase.Attached = True Then
						Me.ParentCollection.Modified = True
					End If

					Me.Modified = True

					Me.PropertyModified(NameOf(Me.VenueName), oldValue, True)
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property VenueName_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(Me.VenueName), label) = False Then
				label = XperiosLanguage.GetLanguageString(NameOf(Me.VenueName), "Venue Name")
			End If
			Return label
		End Get
	End Property
	Public ReadOnly Property VenueName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Me.VenueName))
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAuto
					Select Case Me.ViewMode
						Case TortenixCoreEnums.ViewModeEnum.View
							If Me.VenueName = "" Then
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
	Public ReadOnly Property VenueName_ToolTip As String
		Get
			' The user tooltip is looked up under the key "ContactName", so a tooltip for this
			' field must be stored under that key rather than under VenueName.
			Dim toolTip As String = Me.UserDefinedToolTip("ContactName")
			If toolTip = "" Then toolTip = "Enter ContactName"
			Return toolTip
		End Get
	End Property

	''' <summary>
	''' Returns Nothing when the row has no parent collection, such as a row built in design mode;
	''' otherwise it forwards to the collection's own parent.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			If Me.ParentCollection Is Nothing Then
				Return Nothing
			End If

			Return Me.ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	''' <summary>
	''' Follows the same rule as ParentUpdateableViewModel: Nothing without a parent collection,
	''' otherwise the collection's container.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If Me.ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return Me.ParentCollection.ParentContainerViewModel
		End Get
	End Property

	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="ParentCollection">Parent <see cref="School_SendUnconfirmedLessonRemindersViewModelCollection"/> used to house collection of <see cref="School_SendUnconfirmedLessonRemindersViewModel"/></param>
	''' <param name="Attach"><see cref="Boolean"/> indicating whether the <see cref="School_SendUnconfirmedLessonRemindersViewModel"/> should be attached to its parent
	''' <see cref="School_SendUnconfirmedLessonRemindersViewModelCollection"/> or not.</param>
	Public Sub New(ByVal ParentCollection As School_SendUnconfirmedLessonRemindersViewModelCollection, ByVal Attach As Boolean)
		' Base construction runs first, so everything below works on an initialised base view
		' model.
		MyBase.New()

		' In design mode no parent is stored and Attached is not set, so ParentCollection and the
		' two parent-forwarding properties return Nothing for such rows.
		If Bootstrapper.IsDesignMode() = False Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach

			' Add ViewModel to collection
			If Attach = True Then
				' Only attached rows add themselves to the collection's VmList; detached rows keep
				' a reference to the parent without appearing in its list.
				CType(Me.ParentListCollection, School_SendUnconfirmedLessonRemindersViewModelCollection).VmList.Add(Me)
			End If
		End If

		' The item type text is set before InitialiseViewModel runs, so that initialisation
		' already sees it.
		Me.ItemTypeDsc = "School_SendUnconfirmedLessonReminderss"

		' Initialisation runs before any model is assigned, because the model is supplied
		' afterwards through ItemModel or ItemModelBase.
		Me.InitialiseViewModel()

		' The menu toolbar is defined last, after the parent, attachment, item type and
		' initialisation steps are all complete.
		Me.DefineMenuToolBar()
	End Sub

	Public Shared ReadOnly Property School_SendUnconfirmedLessonRemindersViewModel_DesignMode() As School_SendUnconfirmedLessonRemindersViewModel
		Get
			' Each read of this shared property builds a new collection and a new row, so results
			' are never shared between callers.
			Dim parentVM As New School_SendUnconfirmedLessonRemindersViewModelCollection

			' The empty model's StartDateTime may have no value, and reading StartDateTime through
			' this row outside design mode would then report Date.MinValue.
			Dim vm As New School_SendUnconfirmedLessonRemindersViewModel(parentVM, True)
			' The model is created after the row, so the row's constructor and initialisation run
			' while no model is attached.
			Dim model As New School_SendUnconfirmedLessonRemindersModel

			' The model is placed straight into ItemModelBase, the same slot the ItemModel
			' property reads and writes.
			vm.ItemModelBase = model

			Return vm
		End Get
	End Property

End Class
