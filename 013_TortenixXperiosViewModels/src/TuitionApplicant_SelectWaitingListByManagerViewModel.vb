' Presents one applicant record model as a bindable list item. The record covers activity, rate,
' contact, debtor, hire, date, pupil, resource and subject fields, and each field is exposed as a
' data property with _Label, _Visible and _ToolTip companions. Nullable fields add an _IsChecked
' toggle, and date fields add a _Formatted string. Getters return fixed placeholders in design
' mode and otherwise read through ItemModel, the typed view of the base class's ItemModelBase.
' Setters write to the model, raise change notifications, flag the model, this item and (when
' attached) the parent collection as modified, and finally report the old value through
' PropertyModified. The companions first consult per-field user hooks and fall back to built-in
' defaults only when a hook supplies nothing.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' A list item that lives in a TuitionApplicant_SelectWaitingListByManagerViewModelCollection.
''' Members used but not declared here, such as ItemModelBase, Modified, Attached, ViewMode,
''' ChangePropertyValue and the User* hooks, come from ListItemBaseViewModel.
''' </summary>
Public Class TuitionApplicant_SelectWaitingListByManagerViewModel
	Inherits ListItemBaseViewModel

#Region "Standard Properties"
	''' <summary>
	''' Typed view of the base class's ParentListCollection. Outside design mode the constructor
	''' always assigns it, whether or not the item is attached. In design mode the assignment is
	''' skipped.
	''' </summary>
	Public ReadOnly Property ParentCollection As TuitionApplicant_SelectWaitingListByManagerViewModelCollection
		Get
			' DirectCast passes Nothing through unchanged, but it throws InvalidCastException if
			' the base slot holds a collection of another type.
			Return DirectCast(MyBase.ParentListCollection, TuitionApplicant_SelectWaitingListByManagerViewModelCollection)
		End Get
	End Property


	''' <summary>
	''' Typed access to the record model kept in ItemModelBase. Every data property below reads and
	''' writes through it. While it is Nothing, getters return the type's default or Nothing, and
	''' setters drop the assignment.
	''' </summary>
	Public Property ItemModel As TuitionApplicant_SelectWaitingListByManagerModel
		Get
			' DirectCast yields Nothing for an empty slot and throws if ItemModelBase holds a
			' different model type. Code that swaps in other models through the base property will
			' fail on the first property read.
			Return DirectCast(ItemModelBase, TuitionApplicant_SelectWaitingListByManagerModel)
		End Get
		Set(value As TuitionApplicant_SelectWaitingListByManagerModel)
			' Assigning here replaces the model behind all data properties at once, because none
			' of them cache values of their own.
			ItemModelBase = value
		End Set
	End Property
#End Region

#Region "Visual Data Bound Properties"
	''' <summary>
	''' A non-nullable Guid, so it has no _IsChecked toggle, and its visibility rule never tests the
	''' value itself.
	''' </summary>
	<VSEditor("tblActivity", "Activity")>
	Public Property Activity As Guid
		Get
			' In design mode a fixed placeholder is returned before ItemModel is touched, so
			' design surfaces render without a loaded record.
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The model is read on each access, so the value always reflects the current
			' ItemModel.
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.Activity
			' Nothing converted to Guid is the Guid default value, so a missing model reads as
			' that default instead of throwing.
			Return Nothing
		End Get
		Set(value As Guid)
			' Without a model the assignment is silently dropped: no notification, no modified
			' flags and no PropertyModified call.
			If (IsNothing(Me.ItemModel) = False) Then
				' Captured before ChangePropertyValue so that PropertyModified below receives the
				' value that was replaced, not the new one.
				Dim origValue As Guid = Me.ItemModel.Activity
				' PropertyChanged for Activity is raised only when ChangePropertyValue reports
				' that it changed something.
				If ChangePropertyValue(Of Guid)(Me.ItemModel.Activity, value, "Activity") Then RaisePropertyChanged("Activity")
				' This step and the next three run even when ChangePropertyValue returned False.
				' Writing an identical value therefore still marks the model, the collection and
				' this item as modified.
				Me.ItemModel.MarkAsModified()
				' Only attached items push the modified state up to the collection. An unattached
				' item keeps its parent reference but leaves the collection's flag untouched.
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				' Per-field change hook, given the field name and the pre-change value. Every
				' setter in this class passes True as the third argument.
				PropertyModified(Of Guid)("Activity", origValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' Label text comes from the UserGetLabelDsc hook when it reports success. Otherwise it comes
	''' from XperiosLanguage, keyed by the field name, with a readable text as the second argument.
	''' </summary>
	Public ReadOnly Property Activity_Label As String
		Get
			' Starts empty so the hook can fill it. The hook's result is kept only when the hook
			' returns True.
			Dim value As String = ""
			If (UserGetLabelDsc("Activity", value) = False) Then value = XperiosLanguage.GetLanguageString("Activity", "Activity")
			Return value
		End Get
	End Property

	''' <summary>
	''' Two-tier visibility. The user hook wins when it answers True or False. An Empty answer falls
	''' through to the built-in rule, and any other enum value hides the field.
	''' </summary>
	Public ReadOnly Property Activity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Activity")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				' For Activity the built-in rule has no mode-specific case, so an Empty hook
				' answer shows the field in every view mode.
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Tool tip: the user-defined text for the key "Activity" if one exists, otherwise a generic
	''' prompt.
	''' </summary>
	Public ReadOnly Property Activity_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Activity")
			' VB's string = treats Nothing as equal to "", so a hook that returns Nothing also
			' gets the fallback prompt.
			If (value = "") Then value = "Enter Activity"
			Return value
		End Get
	End Property

	''' <summary>
	''' String properties follow the same read-through pattern with one extra guard. A Nothing value
	''' is ignored by the setter, so bindings cannot write Nothing into the model, while an empty
	''' string is still stored.
	''' </summary>
	<VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
	Public Property ActivityDsc As String
		Get
			' Design surfaces see a bracketed placeholder naming the field instead of model data.
			If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ActivityDsc
			' Without a model the getter returns Nothing. The _Visible rule below treats that the
			' same as an empty description.
			Return Nothing
		End Get
		Set(value As String)
			' Unlike the Guid, date and integer setters, a Nothing here leaves the model, the
			' notifications and every modified flag exactly as they were.
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ActivityDsc
					If ChangePropertyValue(Of String)(Me.ItemModel.ActivityDsc, value, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ActivityDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' The label fallback text "Activity" is the same one the Activity label uses, so the two
	''' fields look alike unless a hook distinguishes them.
	''' </summary>
	Public ReadOnly Property ActivityDsc_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ActivityDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
			Return value
		End Get
	End Property

	''' <summary>
	''' Follows the shared two-tier rule. The built-in tier depends on the current ViewMode.
	''' </summary>
	Public ReadOnly Property ActivityDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						' In SingleExecute mode an empty description is hidden, and because =
						' treats Nothing as "", a Nothing value or a missing model hides it too.
						' All other modes show the field regardless of content.
						Case ViewModeEnum.SingleExecute
							If ActivityDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The fallback prompt names the property, so a user-defined tool tip must be registered under
	''' "ActivityDsc" to replace it.
	''' </summary>
	Public ReadOnly Property ActivityDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ActivityDsc")
			If (value = "") Then value = "Enter ActivityDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' The attribute declares MaxLength 1, but the setter itself does not check length or content.
	''' Any string, including a longer one, reaches the model unchanged.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
	Public Property ActivityPlanType As String
		Get
			' The design-mode placeholder is longer than the declared one-character limit. It is
			' only displayed, never written to the model.
			If Bootstrapper.IsDesignMode Then Return "(ActivityPlanType Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ActivityPlanType
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ActivityPlanType
					' Only ActivityPlanType itself is notified when the code changes.
					If ChangePropertyValue(Of String)(Me.ItemModel.ActivityPlanType, value, "ActivityPlanType") Then RaisePropertyChanged("ActivityPlanType")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ActivityPlanType", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityPlanType_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ActivityPlanType", value) = False) Then value = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
			Return value
		End Get
	End Property

	Public ReadOnly Property ActivityPlanType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlanType")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty code hides the field and any
							' non-empty code shows it.
							If ActivityPlanType = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The tool tip hook key matches the property name, so per-field text is configured under
	''' "ActivityPlanType".
	''' </summary>
	Public ReadOnly Property ActivityPlanType_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ActivityPlanType")
			If (value = "") Then value = "Enter ActivityPlanType"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable Guid. HasValue separates "no rate chosen" from a chosen rate, and both
	''' ActivityRate_IsChecked and ActivityRate_Visible read that flag.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ActivityRate")>
	Public Property ActivityRate As Guid?
		Get
			' The design-mode placeholder always has a value, so ActivityRate_IsChecked reads True
			' on design surfaces.
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then
				' An empty model value comes back as Nothing and a filled one as the stored Guid,
				' so the getter never invents a value.
				If Me.ItemModel.ActivityRate.HasValue Then
					Return Me.ItemModel.ActivityRate
				Else
					Return Nothing
				End If
			End If
			' Reached only without a model, so callers cannot tell a missing model from an unset
			' rate.
			Return Nothing
		End Get
		Set(value As Guid?)
			' Unlike the string setters, Nothing is accepted here. It clears the rate and is
			' treated as an ordinary change.
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid? = Me.ItemModel.ActivityRate
				' ActivityRate_Visible is re-notified together with the value because, in
				' SingleExecute mode, visibility depends on HasValue.
				If ChangePropertyValue(Of Guid?)(Me.ItemModel.ActivityRate, value, "ActivityRate") Then RaisePropertyChanged("ActivityRate") : RaisePropertyChanged("ActivityRate_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid?)("ActivityRate", origValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' Label lookup keyed by "ActivityRate". The same fallback text is used by
	''' ActivityRateDsc_Label.
	''' </summary>
	Public ReadOnly Property ActivityRate_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ActivityRate", value) = False) Then value = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			Return value
		End Get
	End Property

	''' <summary>
	''' Checkbox view of whether ActivityRate has a value. It is recomputed from ActivityRate on
	''' every read rather than stored.
	''' </summary>
	Public Property ActivityRate_IsChecked As Boolean
		Get
			Return ActivityRate.HasValue
		End Get
		Set(value As Boolean)
			' The old HasValue is taken before any assignment so that PropertyModified can report
			' the checkbox's prior state.
			Dim origValue As Boolean = ActivityRate.HasValue
			If (value = False) Then
				' Assigning goes through the ActivityRate setter, so its full modified chain runs
				' before the checkbox notifications below.
				ActivityRate = Nothing
			Else
				ActivityRate = Nothing
			End If
			' These notifications and the PropertyModified call run unconditionally, even when the
			' checkbox state did not change.
			RaisePropertyChanged("ActivityRate_IsChecked")
			RaisePropertyChanged("ActivityRate_Visible")
			PropertyModified(Of Boolean)("ActivityRate_IsChecked", origValue, True)
		End Set
	End Property

	''' <summary>
	''' The built-in tier of this rule tests HasValue, which is why the value setter and the
	''' checkbox setter both re-notify it.
	''' </summary>
	Public ReadOnly Property ActivityRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the field is hidden while no rate is set and
							' shown once one is.
							If Not ActivityRate.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The tool tip fallback prompt names ActivityRate. A hook result of Nothing or "" yields the
	''' prompt.
	''' </summary>
	Public ReadOnly Property ActivityRate_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ActivityRate")
			If (value = "") Then value = "Enter ActivityRate"
			Return value
		End Get
	End Property

	''' <summary>
	''' Descriptive text of up to 500 characters per the attribute. The setter notifies both the
	''' value and its _Visible companion when ChangePropertyValue reports a change.
	''' </summary>
	<VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
	Public Property ActivityRateDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ActivityRateDsc
			Return Nothing
		End Get
		Set(value As String)
			' A Nothing assignment is ignored entirely, so it cannot be used to clear the
			' description. An empty string can.
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ActivityRateDsc
					' ActivityRateDsc_Visible is re-notified because, in SingleExecute mode, an
					' empty description hides the field.
					If ChangePropertyValue(Of String)(Me.ItemModel.ActivityRateDsc, value, "ActivityRateDsc") Then RaisePropertyChanged("ActivityRateDsc") : RaisePropertyChanged("ActivityRateDsc_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ActivityRateDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ActivityRateDsc_Label As String
		Get
			Dim value As String = ""
			' This shares the label fallback text of ActivityRate, so on screen the Guid field and
			' the description carry the same label by default.
			If (UserGetLabelDsc("ActivityRateDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
			Return value
		End Get
	End Property

	Public ReadOnly Property ActivityRateDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRateDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' Nothing and "" are both hidden in SingleExecute mode, because VB's =
							' compares a Nothing string as empty.
							If ActivityRateDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityRateDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ActivityRateDsc")
			If (value = "") Then value = "Enter ActivityRateDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable integer whose attribute gives an empty source name. It supports an _IsChecked
	''' toggle like the other nullable fields.
	''' </summary>
	<VSEditor("", "Age")>
	Public Property Age As Integer?
		Get
			' Design mode shows 1, so the design-mode checkbox reads as checked.
			If Bootstrapper.IsDesignMode Then Return 1
			If (IsNothing(Me.ItemModel) = False) Then
				' An empty model value is passed through as Nothing rather than 0, keeping
				' "unknown age" distinct from zero.
				If Me.ItemModel.Age.HasValue Then
					Return Me.ItemModel.Age
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Integer?)
			' Nothing is accepted and clears the stored age. It is then handled like any other
			' change.
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Integer? = Me.ItemModel.Age
				' Age_Visible is re-notified along with the value because its SingleExecute rule
				' compares the age with zero.
				If ChangePropertyValue(Of Integer?)(Me.ItemModel.Age, value, "Age") Then RaisePropertyChanged("Age") : RaisePropertyChanged("Age_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Integer?)("Age", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Age_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("Age", value) = False) Then value = XperiosLanguage.GetLanguageString("Age", "Age")
			Return value
		End Get
	End Property

	''' <summary>
	''' Reflects Age.HasValue and is recomputed on each read.
	''' </summary>
	Public Property Age_IsChecked As Boolean
		Get
			Return Age.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = Age.HasValue
			' Unchecking clears Age through its own property, so the model, item and collection
			' modified flags are set before the checkbox notifications.
			If (value = False) Then
				Age = Nothing
			End If
			' Both notifications are raised whether or not the state actually changed.
			RaisePropertyChanged("Age_IsChecked")
			RaisePropertyChanged("Age_Visible")
			PropertyModified(Of Boolean)("Age_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property Age_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Age")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an age of 0 hides the field and any non-zero
							' age shows it.
							If Age = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The fallback prompt names Age. A hook returning Nothing or "" falls through to it.
	''' </summary>
	Public ReadOnly Property Age_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Age")
			If (value = "") Then value = "Enter Age"
			Return value
		End Get
	End Property

	''' <summary>
	''' Display string for ApplicationDateTime. A user formatting hook is tried first. Otherwise the
	''' value is rendered in the current UI culture with the dd-MMM-yy pattern: two-digit day,
	''' abbreviated month name and two-digit year, joined by hyphens.
	''' </summary>
	Public ReadOnly Property ApplicationDateTime_Formatted As String
		Get
			Dim value As String = ""
			' There is no HasValue test here because the field is not nullable, so a missing model
			' formats the DateTime default value instead of producing an empty string.
			If (UserGetFormattedValue("ApplicationDateTime", value) = False) Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
			Return value
		End Get
	End Property
	''' <summary>
	''' A non-nullable DateTime, so it has no _IsChecked toggle.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
	Public Property ApplicationDateTime As DateTime
		Get
			' In design mode a fixed placeholder date, parsed with CDate under the current
			' culture, is returned instead of reading the model.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ApplicationDateTime
			' Nothing converted to DateTime is the DateTime default value. That value is what
			' _Formatted and _Visible then see.
			Return Nothing
		End Get
		Set(value As DateTime)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As DateTime = Me.ItemModel.ApplicationDateTime
				' ApplicationDateTime_Formatted is re-notified so bound display text follows the
				' raw value.
				If ChangePropertyValue(Of DateTime)(Me.ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then RaisePropertyChanged("ApplicationDateTime") : RaisePropertyChanged("ApplicationDateTime_Formatted")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of DateTime)("ApplicationDateTime", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ApplicationDateTime_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ApplicationDateTime", value) = False) Then value = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
			Return value
		End Get
	End Property

	''' <summary>
	''' Follows the shared two-tier rule. Its built-in SingleExecute case compares against the
	''' default date.
	''' </summary>
	Public ReadOnly Property ApplicationDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationDateTime")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' Nothing here compares against the DateTime default value, so only an
							' unset value (or a missing model) hides the field in SingleExecute
							' mode.
							If ApplicationDateTime = Nothing Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ApplicationDateTime_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ApplicationDateTime")
			If (value = "") Then value = "Enter ApplicationDateTime"
			Return value
		End Get
	End Property

	''' <summary>
	''' A string of at most 9 characters per the attribute, with an empty source name. The setter
	''' does not enforce the limit.
	''' </summary>
	<VSEditor("", "ApplicationType", MaxLength:=9)>
	Public Property ApplicationType As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ApplicationType Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ApplicationType
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ApplicationType
					' Only the value is notified. ApplicationType_Visible is not raised by this
					' setter.
					If ChangePropertyValue(Of String)(Me.ItemModel.ApplicationType, value, "ApplicationType") Then RaisePropertyChanged("ApplicationType")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ApplicationType", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ApplicationType_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ApplicationType", value) = False) Then value = XperiosLanguage.GetLanguageString("ApplicationType", "Application Type")
			Return value
		End Get
	End Property

	Public ReadOnly Property ApplicationType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationType")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty type hides the field in SingleExecute mode. Other view
							' modes show it even when empty.
							If ApplicationType = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ApplicationType_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ApplicationType")
			If (value = "") Then value = "Enter ApplicationType"
			Return value
		End Get
	End Property

	''' <summary>
	''' A contact name of up to 100 characters. A Nothing assignment is ignored, so bindings can
	''' clear it only with an empty string.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public Property ContactName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ContactName
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ContactName
					' The change notification depends on ChangePropertyValue's result, but the
					' modified flags below are set either way.
					If ChangePropertyValue(Of String)(Me.ItemModel.ContactName, value, "ContactName") Then RaisePropertyChanged("ContactName")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ContactName", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ContactName_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ContactName", value) = False) Then value = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			Return value
		End Get
	End Property

	Public ReadOnly Property ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactName")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty or Nothing contact name hides the
							' field.
							If ContactName = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ContactName_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ContactName")
			If (value = "") Then value = "Enter ContactName"
			Return value
		End Get
	End Property

	''' <summary>
	''' Free text of up to 500 characters per the attribute. The same guarded string setter pattern
	''' applies.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
	Public Property CurrentLevel As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.CurrentLevel
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.CurrentLevel
					' Only CurrentLevel is notified. Its visibility companion is not re-raised
					' here.
					If ChangePropertyValue(Of String)(Me.ItemModel.CurrentLevel, value, "CurrentLevel") Then RaisePropertyChanged("CurrentLevel")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("CurrentLevel", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property CurrentLevel_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("CurrentLevel", value) = False) Then value = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
			Return value
		End Get
	End Property

	Public ReadOnly Property CurrentLevel_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CurrentLevel")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty current level hides the field in SingleExecute mode. Any
							' other mode shows it.
							If CurrentLevel = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property CurrentLevel_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("CurrentLevel")
			If (value = "") Then value = "Enter CurrentLevel"
			Return value
		End Get
	End Property

	''' <summary>
	''' Debtor e-mail string stored in ItemModel.DebtorEmail. The design-mode placeholder and the
	''' tool tip use the key "Email" rather than the property name.
	''' </summary>
	<VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
	Public Property DebtorEmail As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Email Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.DebtorEmail
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.DebtorEmail
					' The model's DebtorEmail is updated and notified under the name
					' "DebtorEmail". The PropertyModified key below matches that name.
					If ChangePropertyValue(Of String)(Me.ItemModel.DebtorEmail, value, "DebtorEmail") Then RaisePropertyChanged("DebtorEmail")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("DebtorEmail", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorEmail_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("DebtorEmail", value) = False) Then value = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
			Return value
		End Get
	End Property

	Public ReadOnly Property DebtorEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorEmail")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty e-mail hides the field.
							If DebtorEmail = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The tool tip hook is queried with the key "Email", not "DebtorEmail". A user-defined tool
	''' tip must therefore be registered under "Email", and the fallback prompt says "Enter Email".
	''' </summary>
	Public ReadOnly Property DebtorEmail_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Email")
			If (value = "") Then value = "Enter Email"
			Return value
		End Get
	End Property

	''' <summary>
	''' Debtor landline string of up to 20 characters. The value, label and visibility keys use
	''' "DebtorLandline", while the tool tip uses "LandLine1".
	''' </summary>
	<VSEditor("tblContact", "DebtorLandline", MaxLength:=20)>
	Public Property DebtorLandline As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.DebtorLandline
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.DebtorLandline
					If ChangePropertyValue(Of String)(Me.ItemModel.DebtorLandline, value, "DebtorLandline") Then RaisePropertyChanged("DebtorLandline")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("DebtorLandline", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorLandline_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("DebtorLandline", value) = False) Then value = XperiosLanguage.GetLanguageString("DebtorLandline", "Debtor Landline")
			Return value
		End Get
	End Property

	Public ReadOnly Property DebtorLandline_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorLandline")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the landline is hidden when empty.
							If DebtorLandline = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property DebtorLandline_ToolTip As String
		Get
			' The tool tip is looked up under "LandLine1". Renaming the property would not change
			' this key, which is kept separate from the label key.
			Dim value As String = Me.UserDefinedToolTip("LandLine1")
			If (value = "") Then value = "Enter LandLine1"
			Return value
		End Get
	End Property

	''' <summary>
	''' Debtor mobile number of up to 20 characters. The data, label and visibility keys use
	''' "DebtorMobileNo", while the tool tip uses "Mobile1".
	''' </summary>
	<VSEditor("tblContact", "DebtorMobileNo", MaxLength:=20)>
	Public Property DebtorMobileNo As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.DebtorMobileNo
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.DebtorMobileNo
					If ChangePropertyValue(Of String)(Me.ItemModel.DebtorMobileNo, value, "DebtorMobileNo") Then RaisePropertyChanged("DebtorMobileNo")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("DebtorMobileNo", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorMobileNo_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("DebtorMobileNo", value) = False) Then value = XperiosLanguage.GetLanguageString("DebtorMobileNo", "Debtor Mobile No")
			Return value
		End Get
	End Property

	Public ReadOnly Property DebtorMobileNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorMobileNo")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty mobile number hides the field in SingleExecute mode.
							If DebtorMobileNo = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property DebtorMobileNo_ToolTip As String
		Get
			' The tool tip is looked up under "Mobile1", with the fallback prompt using the same
			' word.
			Dim value As String = Me.UserDefinedToolTip("Mobile1")
			If (value = "") Then value = "Enter Mobile1"
			Return value
		End Get
	End Property

	''' <summary>
	''' The attribute gives an empty source name and MaxLength 61. The view model stores whatever
	''' non-Nothing string it receives.
	''' </summary>
	<VSEditor("", "DebtorName", MaxLength:=61)>
	Public Property DebtorName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DebtorName Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.DebtorName
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.DebtorName
					If ChangePropertyValue(Of String)(Me.ItemModel.DebtorName, value, "DebtorName") Then RaisePropertyChanged("DebtorName")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("DebtorName", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property DebtorName_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("DebtorName", value) = False) Then value = XperiosLanguage.GetLanguageString("DebtorName", "Debtor Name")
			Return value
		End Get
	End Property

	Public ReadOnly Property DebtorName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorName")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty debtor name hides the field.
							If DebtorName = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property DebtorName_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("DebtorName")
			If (value = "") Then value = "Enter DebtorName"
			Return value
		End Get
	End Property

	''' <summary>
	''' Long descriptive text, up to 4000 characters per the attribute. The setter also re-notifies
	''' DescriptionDetail_Visible.
	''' </summary>
	<VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
	Public Property DescriptionDetail As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DescriptionDetail Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.DescriptionDetail
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.DescriptionDetail
					' Visibility is re-notified alongside the value because an empty detail is
					' hidden in SingleExecute mode.
					If ChangePropertyValue(Of String)(Me.ItemModel.DescriptionDetail, value, "DescriptionDetail") Then RaisePropertyChanged("DescriptionDetail") : RaisePropertyChanged("DescriptionDetail_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("DescriptionDetail", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property DescriptionDetail_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("DescriptionDetail", value) = False) Then value = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
			Return value
		End Get
	End Property

	Public ReadOnly Property DescriptionDetail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DescriptionDetail")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' A Nothing or empty detail hides the field in SingleExecute mode.
							If DescriptionDetail = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property DescriptionDetail_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("DescriptionDetail")
			If (value = "") Then value = "Enter DescriptionDetail"
			Return value
		End Get
	End Property

	''' <summary>
	''' A non-nullable integer with an empty source name. Zero doubles as "no duration" in the
	''' visibility rule.
	''' </summary>
	<VSEditor("", "Duration")>
	Public Property Duration As Integer
		Get
			' Design mode shows 1, so the field is visible in a SingleExecute preview.
			If Bootstrapper.IsDesignMode Then Return 1
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.Duration
			' Nothing converted to Integer is 0, so a missing model reads as a zero duration.
			Return Nothing
		End Get
		Set(value As Integer)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Integer = Me.ItemModel.Duration
				' Only Duration itself is notified. Duration_Visible is not re-raised by this
				' setter.
				If ChangePropertyValue(Of Integer)(Me.ItemModel.Duration, value, "Duration") Then RaisePropertyChanged("Duration")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Integer)("Duration", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Duration_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("Duration", value) = False) Then value = XperiosLanguage.GetLanguageString("Duration", "Duration")
			Return value
		End Get
	End Property

	Public ReadOnly Property Duration_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Duration")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode a duration of 0 hides the field. This also
							' covers the case of no model at all, because the getter then returns
							' 0.
							If Duration = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Duration_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Duration")
			If (value = "") Then value = "Enter Duration"
			Return value
		End Get
	End Property

	''' <summary>
	''' A first name of up to 30 characters per the attribute. Nothing assignments are ignored.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public Property FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.FirstName
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.FirstName
					If ChangePropertyValue(Of String)(Me.ItemModel.FirstName, value, "FirstName") Then RaisePropertyChanged("FirstName")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("FirstName", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property FirstName_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("FirstName", value) = False) Then value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			Return value
		End Get
	End Property

	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FirstName")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty first name hides the field in SingleExecute mode.
							If FirstName = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property FirstName_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("FirstName")
			If (value = "") Then value = "Enter FirstName"
			Return value
		End Get
	End Property

	''' <summary>
	''' An integer with an empty source name. Zero is treated as empty for visibility.
	''' </summary>
	<VSEditor("", "HasHire")>
	Public Property HasHire As Integer
		Get
			' Design mode returns 1, so the field shows in design previews regardless of view
			' mode.
			If Bootstrapper.IsDesignMode Then Return 1
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.HasHire
			' Without a model, Nothing converts to 0, which the SingleExecute visibility rule
			' treats as hidden.
			Return Nothing
		End Get
		Set(value As Integer)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Integer = Me.ItemModel.HasHire
				If ChangePropertyValue(Of Integer)(Me.ItemModel.HasHire, value, "HasHire") Then RaisePropertyChanged("HasHire")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Integer)("HasHire", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property HasHire_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("HasHire", value) = False) Then value = XperiosLanguage.GetLanguageString("HasHire", "Has Hire")
			Return value
		End Get
	End Property

	Public ReadOnly Property HasHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HasHire")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode a HasHire of 0 hides the field and any other
							' number shows it.
							If HasHire = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property HasHire_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("HasHire")
			If (value = "") Then value = "Enter HasHire"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable Guid. HireID_IsChecked and HireID_Visible both key off HasValue.
	''' </summary>
	<VSEditor("tblHire", "HireID")>
	Public Property HireID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then
				' An empty model value is returned as Nothing, preserving the difference between
				' no hire and a selected hire.
				If Me.ItemModel.HireID.HasValue Then
					Return Me.ItemModel.HireID
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			' Nothing is accepted as a real assignment here and clears the stored ID.
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid? = Me.ItemModel.HireID
				' HireID_Visible is re-notified because its SingleExecute rule depends on
				' HasValue.
				If ChangePropertyValue(Of Guid?)(Me.ItemModel.HireID, value, "HireID") Then RaisePropertyChanged("HireID") : RaisePropertyChanged("HireID_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid?)("HireID", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property HireID_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("HireID", value) = False) Then value = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
			Return value
		End Get
	End Property

	''' <summary>
	''' Checkbox state derived from HireID.HasValue on each read.
	''' </summary>
	Public Property HireID_IsChecked As Boolean
		Get
			Return HireID.HasValue
		End Get
		Set(value As Boolean)
			' The prior HasValue is captured so PropertyModified can report the checkbox's old
			' state.
			Dim origValue As Boolean = HireID.HasValue
			If (value = False) Then
				HireID = Nothing
			Else
				HireID = Nothing
			End If
			' Raised unconditionally after the HireID assignment, which has already run its own
			' notifications and flags.
			RaisePropertyChanged("HireID_IsChecked")
			RaisePropertyChanged("HireID_Visible")
			PropertyModified(Of Boolean)("HireID_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property HireID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the field is hidden while HireID is empty.
							If Not HireID.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property HireID_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("HireID")
			If (value = "") Then value = "Enter HireID"
			Return value
		End Get
	End Property

	''' <summary>
	''' A non-nullable Boolean. A missing model reads as False, because Nothing converts to False.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "HireRequired")>
	Public Property HireRequired As Boolean
		Get
			' Design mode returns False, so previews show an unticked value.
			If Bootstrapper.IsDesignMode Then Return False
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.HireRequired
			Return Nothing
		End Get
		Set(value As Boolean)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Boolean = Me.ItemModel.HireRequired
				' Only HireRequired is notified. There is no visibility dependency to refresh,
				' because its visibility never tests the value.
				If ChangePropertyValue(Of Boolean)(Me.ItemModel.HireRequired, value, "HireRequired") Then RaisePropertyChanged("HireRequired")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Boolean)("HireRequired", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property HireRequired_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("HireRequired", value) = False) Then value = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
			Return value
		End Get
	End Property

	Public ReadOnly Property HireRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireRequired")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					' No mode-specific case exists, so with an Empty hook answer the field is
					' shown in every mode, whether the flag is True or False.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property HireRequired_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("HireRequired")
			If (value = "") Then value = "Enter HireRequired"
			Return value
		End Get
	End Property

	''' <summary>
	''' A last name of up to 30 characters. The guarded string setter ignores Nothing.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public Property LastName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.LastName
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.LastName
					If ChangePropertyValue(Of String)(Me.ItemModel.LastName, value, "LastName") Then RaisePropertyChanged("LastName")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("LastName", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property LastName_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("LastName", value) = False) Then value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			Return value
		End Get
	End Property

	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LastName")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty last name hides the field.
							If LastName = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LastName_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("LastName")
			If (value = "") Then value = "Enter LastName"
			Return value
		End Get
	End Property

	''' <summary>
	''' Display string for LeaveRequestDate. The user formatting hook is tried first, then the
	''' dd-MMM-yy pattern in the current UI culture, and the result is left as "" when no date is
	''' set.
	''' </summary>
	Public ReadOnly Property LeaveRequestDate_Formatted As String
		Get
			Dim value As String = ""
			If (UserGetFormattedValue("LeaveRequestDate", value) = False) Then
				' The HasValue test means an unset date or a missing model yields an empty string
				' rather than a formatted default.
				If LeaveRequestDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' A nullable date with both an _IsChecked toggle and a _Formatted companion.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
	Public Property LeaveRequestDate As Date?
		Get
			' The design-mode placeholder always has a value, so the checkbox and formatted text
			' are populated in previews.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If (IsNothing(Me.ItemModel) = False) Then
				If Me.ItemModel.LeaveRequestDate.HasValue Then
					Return Me.ItemModel.LeaveRequestDate
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Date?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Date? = Me.ItemModel.LeaveRequestDate
				' Three notifications follow a real change: the value, its formatted text and its
				' SingleExecute visibility.
				If ChangePropertyValue(Of Date?)(Me.ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then RaisePropertyChanged("LeaveRequestDate") : RaisePropertyChanged("LeaveRequestDate_Formatted") : RaisePropertyChanged("LeaveRequestDate_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Date?)("LeaveRequestDate", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property LeaveRequestDate_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("LeaveRequestDate", value) = False) Then value = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
			Return value
		End Get
	End Property

	''' <summary>
	''' Checkbox view of LeaveRequestDate.HasValue, recomputed on every read.
	''' </summary>
	Public Property LeaveRequestDate_IsChecked As Boolean
		Get
			Return LeaveRequestDate.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = LeaveRequestDate.HasValue
			If (value = False) Then
				' Unchecking clears the date through its setter, which also re-notifies the
				' formatted and visibility companions.
				LeaveRequestDate = Nothing
			Else
				' Checking stamps today's date with the time part removed (Date.Now.Date). The
				' assignment goes through the setter, so the model and collection are flagged
				' modified.
				LeaveRequestDate = Date.Now.Date
			End If
			' Raised after the date setter has already notified LeaveRequestDate_Visible, so that
			' visibility notification fires twice on a change.
			RaisePropertyChanged("LeaveRequestDate_IsChecked")
			RaisePropertyChanged("LeaveRequestDate_Visible")
			PropertyModified(Of Boolean)("LeaveRequestDate_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property LeaveRequestDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestDate")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' Hidden in SingleExecute mode while no leave request date is set.
							If Not LeaveRequestDate.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LeaveRequestDate_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("LeaveRequestDate")
			If (value = "") Then value = "Enter LeaveRequestDate"
			Return value
		End Get
	End Property

	''' <summary>
	''' Free text of up to 1000 characters per the attribute. The guarded string setter ignores
	''' Nothing.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
	Public Property LeaveRequestInfo As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.LeaveRequestInfo
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.LeaveRequestInfo
					If ChangePropertyValue(Of String)(Me.ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then RaisePropertyChanged("LeaveRequestInfo")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("LeaveRequestInfo", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property LeaveRequestInfo_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("LeaveRequestInfo", value) = False) Then value = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
			Return value
		End Get
	End Property

	Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestInfo")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty leave request note hides the field in SingleExecute mode.
							If LeaveRequestInfo = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property LeaveRequestInfo_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("LeaveRequestInfo")
			If (value = "") Then value = "Enter LeaveRequestInfo"
			Return value
		End Get
	End Property

	''' <summary>
	''' Same scheme as the other nullable dates. A hook can supply the text; otherwise a set date is
	''' formatted as dd-MMM-yy in the current UI culture and an unset one gives "".
	''' </summary>
	Public ReadOnly Property OfferDate_Formatted As String
		Get
			Dim value As String = ""
			If (UserGetFormattedValue("OfferDate", value) = False) Then
				' Without a value, value stays "", so bound text is blank rather than showing a
				' default date.
				If OfferDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' A nullable offer date with checkbox and formatted companions.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "OfferDate")>
	Public Property OfferDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If (IsNothing(Me.ItemModel) = False) Then
				If Me.ItemModel.OfferDate.HasValue Then
					Return Me.ItemModel.OfferDate
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Date?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Date? = Me.ItemModel.OfferDate
				' Notifies OfferDate, OfferDate_Formatted and OfferDate_Visible together, so all
				' three bound displays refresh after a change.
				If ChangePropertyValue(Of Date?)(Me.ItemModel.OfferDate, value, "OfferDate") Then RaisePropertyChanged("OfferDate") : RaisePropertyChanged("OfferDate_Formatted") : RaisePropertyChanged("OfferDate_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Date?)("OfferDate", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property OfferDate_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("OfferDate", value) = False) Then value = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
			Return value
		End Get
	End Property

	''' <summary>
	''' Reads OfferDate.HasValue each time rather than holding state.
	''' </summary>
	Public Property OfferDate_IsChecked As Boolean
		Get
			Return OfferDate.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = OfferDate.HasValue
			If (value = False) Then
				OfferDate = Nothing
			Else
				' Checking sets today's date at midnight through the OfferDate setter. If there is
				' no model, that assignment is dropped and the checkbox stays unchecked on the
				' next read.
				OfferDate = Date.Now.Date
			End If
			RaisePropertyChanged("OfferDate_IsChecked")
			RaisePropertyChanged("OfferDate_Visible")
			PropertyModified(Of Boolean)("OfferDate_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property OfferDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OfferDate")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the field is hidden while no offer date
							' exists.
							If Not OfferDate.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property OfferDate_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("OfferDate")
			If (value = "") Then value = "Enter OfferDate"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable Guid with an _IsChecked toggle. The value and visibility companions are notified
	''' together on change.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ProspectusItem")>
	Public Property ProspectusItem As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then
				' An empty stored value comes back as Nothing, so HasValue-based companions see
				' "not set".
				If Me.ItemModel.ProspectusItem.HasValue Then
					Return Me.ItemModel.ProspectusItem
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid? = Me.ItemModel.ProspectusItem
				' ProspectusItem_Visible is re-notified because the SingleExecute rule tests
				' HasValue.
				If ChangePropertyValue(Of Guid?)(Me.ItemModel.ProspectusItem, value, "ProspectusItem") Then RaisePropertyChanged("ProspectusItem") : RaisePropertyChanged("ProspectusItem_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid?)("ProspectusItem", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ProspectusItem_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ProspectusItem", value) = False) Then value = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
			Return value
		End Get
	End Property

	''' <summary>
	''' Derived from ProspectusItem.HasValue on each read.
	''' </summary>
	Public Property ProspectusItem_IsChecked As Boolean
		Get
			Return ProspectusItem.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = ProspectusItem.HasValue
			If (value = False) Then
				ProspectusItem = Nothing
			Else
				ProspectusItem = Nothing
			End If
			' Both notifications and the PropertyModified call run regardless of whether the state
			' changed.
			RaisePropertyChanged("ProspectusItem_IsChecked")
			RaisePropertyChanged("ProspectusItem_Visible")
			PropertyModified(Of Boolean)("ProspectusItem_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property ProspectusItem_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProspectusItem")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the field is hidden when no item is set.
							If Not ProspectusItem.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ProspectusItem_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ProspectusItem")
			If (value = "") Then value = "Enter ProspectusItem"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable Guid whose value, _IsChecked and _Visible members all depend on HasValue.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "PupilID")>
	Public Property PupilID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then
				If Me.ItemModel.PupilID.HasValue Then
					Return Me.ItemModel.PupilID
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid? = Me.ItemModel.PupilID
				' Re-notifies PupilID_Visible with the value because SingleExecute visibility
				' depends on it.
				If ChangePropertyValue(Of Guid?)(Me.ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID") : RaisePropertyChanged("PupilID_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid?)("PupilID", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PupilID_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("PupilID", value) = False) Then value = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			Return value
		End Get
	End Property

	''' <summary>
	''' Checkbox state recomputed from PupilID.HasValue on every read.
	''' </summary>
	Public Property PupilID_IsChecked As Boolean
		Get
			Return PupilID.HasValue
		End Get
		Set(value As Boolean)
			' The old HasValue is captured before the assignment and later reported to
			' PropertyModified.
			Dim origValue As Boolean = PupilID.HasValue
			If (value = False) Then
				PupilID = Nothing
			Else
				PupilID = Nothing
			End If
			RaisePropertyChanged("PupilID_IsChecked")
			RaisePropertyChanged("PupilID_Visible")
			PropertyModified(Of Boolean)("PupilID_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' Hidden in SingleExecute mode while PupilID has no value.
							If Not PupilID.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PupilID_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("PupilID")
			If (value = "") Then value = "Enter PupilID"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable integer with an empty source name. Its toggle clears it, and its visibility rule
	''' compares it with zero.
	''' </summary>
	<VSEditor("", "PupilSchoolYear")>
	Public Property PupilSchoolYear As Integer?
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If (IsNothing(Me.ItemModel) = False) Then
				If Me.ItemModel.PupilSchoolYear.HasValue Then
					Return Me.ItemModel.PupilSchoolYear
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Integer?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Integer? = Me.ItemModel.PupilSchoolYear
				' PupilSchoolYear_Visible is re-notified because a zero year hides the field in
				' SingleExecute mode.
				If ChangePropertyValue(Of Integer?)(Me.ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then RaisePropertyChanged("PupilSchoolYear") : RaisePropertyChanged("PupilSchoolYear_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Integer?)("PupilSchoolYear", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property PupilSchoolYear_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("PupilSchoolYear", value) = False) Then value = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
			Return value
		End Get
	End Property

	''' <summary>
	''' Checkbox view of PupilSchoolYear.HasValue.
	''' </summary>
	Public Property PupilSchoolYear_IsChecked As Boolean
		Get
			Return PupilSchoolYear.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = PupilSchoolYear.HasValue
			If (value = False) Then
				' Unchecking clears the year through its property, so the full modified chain runs
				' before the notifications below.
				PupilSchoolYear = Nothing
			End If
			RaisePropertyChanged("PupilSchoolYear_IsChecked")
			RaisePropertyChanged("PupilSchoolYear_Visible")
			PropertyModified(Of Boolean)("PupilSchoolYear_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property PupilSchoolYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilSchoolYear")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode a school year of 0 hides the field, and any
							' non-zero year shows it.
							If PupilSchoolYear = 0 Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PupilSchoolYear_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("PupilSchoolYear")
			If (value = "") Then value = "Enter PupilSchoolYear"
			Return value
		End Get
	End Property

	''' <summary>
	''' Text form of the school year, up to 20 characters per the attribute, with an empty source
	''' name.
	''' </summary>
	<VSEditor("", "PupilSchoolYearDsc", MaxLength:=20)>
	Public Property PupilSchoolYearDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(PupilSchoolYearDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.PupilSchoolYearDsc
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.PupilSchoolYearDsc
					' Both the value and its visibility companion are re-notified after a real
					' change.
					If ChangePropertyValue(Of String)(Me.ItemModel.PupilSchoolYearDsc, value, "PupilSchoolYearDsc") Then RaisePropertyChanged("PupilSchoolYearDsc") : RaisePropertyChanged("PupilSchoolYearDsc_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("PupilSchoolYearDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property PupilSchoolYearDsc_Label As String
		Get
			Dim value As String = ""
			' The label fallback is the same text PupilSchoolYear_Label uses, so both fields carry
			' the same default label.
			If (UserGetLabelDsc("PupilSchoolYearDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
			Return value
		End Get
	End Property

	Public ReadOnly Property PupilSchoolYearDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilSchoolYearDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty description hides the field in SingleExecute mode.
							If PupilSchoolYearDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property PupilSchoolYearDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("PupilSchoolYearDsc")
			If (value = "") Then value = "Enter PupilSchoolYearDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' A reference string of up to 20 characters. The setter also re-notifies RefID_Visible.
	''' </summary>
	<VSEditor("tblResource", "RefID", MaxLength:=20)>
	Public Property RefID As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(RefID Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.RefID
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.RefID
					' RefID_Visible depends on whether RefID is empty in SingleExecute mode, hence
					' the second notification.
					If ChangePropertyValue(Of String)(Me.ItemModel.RefID, value, "RefID") Then RaisePropertyChanged("RefID") : RaisePropertyChanged("RefID_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("RefID", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property RefID_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("RefID", value) = False) Then value = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
			Return value
		End Get
	End Property

	Public ReadOnly Property RefID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RefID")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty reference hides the field.
							If RefID = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property RefID_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("RefID")
			If (value = "") Then value = "Enter RefID"
			Return value
		End Get
	End Property

	''' <summary>
	''' A remission description of up to 50 characters. Value and visibility are notified together.
	''' </summary>
	<VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
	Public Property RemissionDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.RemissionDsc
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.RemissionDsc
					' Visibility is re-notified because emptiness controls it in SingleExecute
					' mode.
					If ChangePropertyValue(Of String)(Me.ItemModel.RemissionDsc, value, "RemissionDsc") Then RaisePropertyChanged("RemissionDsc") : RaisePropertyChanged("RemissionDsc_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("RemissionDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property RemissionDsc_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("RemissionDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
			Return value
		End Get
	End Property

	Public ReadOnly Property RemissionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RemissionDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty remission text hides the field.
							If RemissionDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property RemissionDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("RemissionDsc")
			If (value = "") Then value = "Enter RemissionDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' A resource description of up to 100 characters, with the usual guarded setter.
	''' </summary>
	<VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
	Public Property ResourceDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ResourceDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ResourceDsc
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ResourceDsc
					' ResourceDsc_Visible is raised with the value so SingleExecute views react
					' when the text becomes empty or filled.
					If ChangePropertyValue(Of String)(Me.ItemModel.ResourceDsc, value, "ResourceDsc") Then RaisePropertyChanged("ResourceDsc") : RaisePropertyChanged("ResourceDsc_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ResourceDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ResourceDsc_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ResourceDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
			Return value
		End Get
	End Property

	Public ReadOnly Property ResourceDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty resource description hides the field in SingleExecute mode.
							If ResourceDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ResourceDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ResourceDsc")
			If (value = "") Then value = "Enter ResourceDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' A resource group description of up to 100 characters.
	''' </summary>
	<VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
	Public Property ResourceGroupDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ResourceGroupDsc
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.ResourceGroupDsc
					' Both the value and its visibility companion are re-notified on change.
					If ChangePropertyValue(Of String)(Me.ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then RaisePropertyChanged("ResourceGroupDsc") : RaisePropertyChanged("ResourceGroupDsc_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("ResourceGroupDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ResourceGroupDsc_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ResourceGroupDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
			Return value
		End Get
	End Property

	Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroupDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty group description hides the field.
							If ResourceGroupDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ResourceGroupDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ResourceGroupDsc")
			If (value = "") Then value = "Enter ResourceGroupDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' A non-nullable Guid. A missing model reads as the Guid default, and there is no checkbox
	''' companion.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ServiceType")>
	Public Property ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.ServiceType
			Return Nothing
		End Get
		Set(value As Guid)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid = Me.ItemModel.ServiceType
				' Only ServiceType is notified, which is enough because its visibility does not
				' depend on the value.
				If ChangePropertyValue(Of Guid)(Me.ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid)("ServiceType", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("ServiceType", value) = False) Then value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			Return value
		End Get
	End Property

	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					' No mode-specific case exists, so an Empty hook answer shows the field in all
					' modes.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ServiceType_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("ServiceType")
			If (value = "") Then value = "Enter ServiceType"
			Return value
		End Get
	End Property

	''' <summary>
	''' Display string for StartDate. A hook supplies it first; otherwise a set date is rendered as
	''' dd-MMM-yy in the current UI culture, and an unset one stays "".
	''' </summary>
	Public ReadOnly Property StartDate_Formatted As String
		Get
			Dim value As String = ""
			If (UserGetFormattedValue("StartDate", value) = False) Then
				' Formatting happens only for a set date, so a missing model or a cleared date
				' leaves the text blank.
				If StartDate.HasValue Then value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If
			Return value
		End Get
	End Property
	''' <summary>
	''' A nullable start date with checkbox, formatted and visibility companions.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "StartDate")>
	Public Property StartDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If (IsNothing(Me.ItemModel) = False) Then
				If Me.ItemModel.StartDate.HasValue Then
					Return Me.ItemModel.StartDate
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Date?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Date? = Me.ItemModel.StartDate
				' A real change re-notifies the raw value, its formatted text and its
				' SingleExecute visibility together.
				If ChangePropertyValue(Of Date?)(Me.ItemModel.StartDate, value, "StartDate") Then RaisePropertyChanged("StartDate") : RaisePropertyChanged("StartDate_Formatted") : RaisePropertyChanged("StartDate_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Date?)("StartDate", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property StartDate_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("StartDate", value) = False) Then value = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			Return value
		End Get
	End Property

	''' <summary>
	''' Checkbox state recomputed from StartDate.HasValue.
	''' </summary>
	Public Property StartDate_IsChecked As Boolean
		Get
			Return StartDate.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = StartDate.HasValue
			If (value = False) Then
				StartDate = Nothing
			Else
				' Checking assigns today's date with no time part. Like unchecking, this goes
				' through the setter, so modified flags and companion notifications follow.
				StartDate = Date.Now.Date
			End If
			RaisePropertyChanged("StartDate_IsChecked")
			RaisePropertyChanged("StartDate_Visible")
			PropertyModified(Of Boolean)("StartDate_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDate")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' Hidden in SingleExecute mode while no start date is set.
							If Not StartDate.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property StartDate_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("StartDate")
			If (value = "") Then value = "Enter StartDate"
			Return value
		End Get
	End Property

	''' <summary>
	''' A one-character status per the attribute's MaxLength. The setter does not check length or
	''' allowed values.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
	Public Property Status As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Status Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.Status
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.Status
					' Only Status is notified. Status_Visible is not re-raised by this setter.
					If ChangePropertyValue(Of String)(Me.ItemModel.Status, value, "Status") Then RaisePropertyChanged("Status")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("Status", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Status_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("Status", value) = False) Then value = XperiosLanguage.GetLanguageString("Status", "Status")
			Return value
		End Get
	End Property

	Public ReadOnly Property Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Status")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode an empty status hides the field.
							If Status = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Status")
			If (value = "") Then value = "Enter Status"
			Return value
		End Get
	End Property

	''' <summary>
	''' A nullable Guid. Value, checkbox and visibility all depend on HasValue.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Subject")>
	Public Property Subject As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then
				If Me.ItemModel.Subject.HasValue Then
					Return Me.ItemModel.Subject
				Else
					Return Nothing
				End If
			End If
			Return Nothing
		End Get
		Set(value As Guid?)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid? = Me.ItemModel.Subject
				' Subject_Visible is re-notified because its SingleExecute rule tests HasValue.
				If ChangePropertyValue(Of Guid?)(Me.ItemModel.Subject, value, "Subject") Then RaisePropertyChanged("Subject") : RaisePropertyChanged("Subject_Visible")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid?)("Subject", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Subject_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("Subject", value) = False) Then value = XperiosLanguage.GetLanguageString("Subject", "Subject")
			Return value
		End Get
	End Property

	''' <summary>
	''' Derived from Subject.HasValue on each read.
	''' </summary>
	Public Property Subject_IsChecked As Boolean
		Get
			Return Subject.HasValue
		End Get
		Set(value As Boolean)
			Dim origValue As Boolean = Subject.HasValue
			If (value = False) Then
				Subject = Nothing
			Else
				Subject = Nothing
			End If
			' Raised unconditionally after the Subject assignment, which has already run its own
			' notifications.
			RaisePropertyChanged("Subject_IsChecked")
			RaisePropertyChanged("Subject_Visible")
			PropertyModified(Of Boolean)("Subject_IsChecked", origValue, True)
		End Set
	End Property

	Public ReadOnly Property Subject_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the field is hidden while no subject is set.
							If Not Subject.HasValue Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Subject_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Subject")
			If (value = "") Then value = "Enter Subject"
			Return value
		End Get
	End Property

	''' <summary>
	''' A subject description of up to 30 characters, with value and visibility notified together.
	''' </summary>
	<VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
	Public Property SubjectDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.SubjectDsc
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.SubjectDsc
					If ChangePropertyValue(Of String)(Me.ItemModel.SubjectDsc, value, "SubjectDsc") Then RaisePropertyChanged("SubjectDsc") : RaisePropertyChanged("SubjectDsc_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("SubjectDsc", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property SubjectDsc_Label As String
		Get
			Dim value As String = ""
			' The label fallback text is the same as Subject_Label's, so the ID and its
			' description share a default label.
			If (UserGetLabelDsc("SubjectDsc", value) = False) Then value = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
			Return value
		End Get
	End Property

	Public ReadOnly Property SubjectDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SubjectDsc")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty subject description hides the field in SingleExecute mode.
							If SubjectDsc = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property SubjectDsc_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("SubjectDsc")
			If (value = "") Then value = "Enter SubjectDsc"
			Return value
		End Get
	End Property

	''' <summary>
	''' The attribute gives an empty source name and MaxLength 61. The setter stores any non-Nothing
	''' string.
	''' </summary>
	<VSEditor("", "TeacherName", MaxLength:=61)>
	Public Property TeacherName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(TeacherName Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.TeacherName
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.TeacherName
					' TeacherName_Visible is re-notified because an empty name hides the field in
					' SingleExecute mode.
					If ChangePropertyValue(Of String)(Me.ItemModel.TeacherName, value, "TeacherName") Then RaisePropertyChanged("TeacherName") : RaisePropertyChanged("TeacherName_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("TeacherName", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property TeacherName_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("TeacherName", value) = False) Then value = XperiosLanguage.GetLanguageString("TeacherName", "Teacher Name")
			Return value
		End Get
	End Property

	Public ReadOnly Property TeacherName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherName")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' In SingleExecute mode the field is hidden when the teacher name is
							' empty.
							If TeacherName = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TeacherName_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("TeacherName")
			If (value = "") Then value = "Enter TeacherName"
			Return value
		End Get
	End Property

	''' <summary>
	''' A title of up to 200 characters per the attribute, with value and visibility notified
	''' together.
	''' </summary>
	<VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
	Public Property Title As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Title Value)"
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.Title
			Return Nothing
		End Get
		Set(value As String)
			If (value IsNot Nothing) Then
				If (IsNothing(Me.ItemModel) = False) Then
					Dim origValue As String = Me.ItemModel.Title
					' Title_Visible follows the value because emptiness decides visibility in
					' SingleExecute mode.
					If ChangePropertyValue(Of String)(Me.ItemModel.Title, value, "Title") Then RaisePropertyChanged("Title") : RaisePropertyChanged("Title_Visible")
					Me.ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
					MyBase.Modified = True
					PropertyModified(Of String)("Title", origValue, True)
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Title_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("Title", value) = False) Then value = XperiosLanguage.GetLanguageString("Title", "Title")
			Return value
		End Get
	End Property

	Public ReadOnly Property Title_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Title")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					Select Case Me.ViewMode
						Case ViewModeEnum.SingleExecute
							' An empty title hides the field in SingleExecute mode.
							If Title = "" Then Return False Else Return True
						Case Else : Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Title_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("Title")
			If (value = "") Then value = "Enter Title"
			Return value
		End Get
	End Property

	''' <summary>
	''' A non-nullable Guid for the record's own identifier field. Its setter follows the same
	''' pattern as the other fields and does not guard against changing it.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "TuitionApplicant")>
	Public Property TuitionApplicant As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.TuitionApplicant
			Return Nothing
		End Get
		Set(value As Guid)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid = Me.ItemModel.TuitionApplicant
				' Only TuitionApplicant is notified. Visibility here never depends on the value.
				If ChangePropertyValue(Of Guid)(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then RaisePropertyChanged("TuitionApplicant")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid)("TuitionApplicant", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property TuitionApplicant_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("TuitionApplicant", value) = False) Then value = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
			Return value
		End Get
	End Property

	Public ReadOnly Property TuitionApplicant_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionApplicant")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					' With an Empty hook answer the field is shown in every mode, because no
					' mode-specific case exists.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionApplicant_ToolTip As String
		Get
			Dim value As String = Me.UserDefinedToolTip("TuitionApplicant")
			If (value = "") Then value = "Enter TuitionApplicant"
			Return value
		End Get
	End Property

	''' <summary>
	''' A non-nullable Guid. The data, label and visibility keys use "VenueID", while the tool tip
	''' uses "ContactID".
	''' </summary>
	<VSEditor("tblContact", "VenueID")>
	Public Property VenueID As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If (IsNothing(Me.ItemModel) = False) Then Return Me.ItemModel.VenueID
			Return Nothing
		End Get
		Set(value As Guid)
			If (IsNothing(Me.ItemModel) = False) Then
				Dim origValue As Guid = Me.ItemModel.VenueID
				' Only VenueID is notified. The modified flags are still set even when the value
				' is unchanged.
				If ChangePropertyValue(Of Guid)(Me.ItemModel.VenueID, value, "VenueID") Then RaisePropertyChanged("VenueID")
				Me.ItemModel.MarkAsModified()
				If Attached Then ParentCollection.Modified = True
				MyBase.Modified = True
				PropertyModified(Of Guid)("VenueID", origValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property VenueID_Label As String
		Get
			Dim value As String = ""
			If (UserGetLabelDsc("VenueID", value) = False) Then value = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
			Return value
		End Get
	End Property

	Public ReadOnly Property VenueID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VenueID")
				Case CheckVisibilityEnum.False : Return False
				Case CheckVisibilityEnum.True : Return True
				Case CheckVisibilityEnum.Empty
					' No mode-specific case exists, so an Empty hook answer always shows the
					' field.
					Select Case Me.ViewMode
					End Select
					Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VenueID_ToolTip As String
		Get
			' The tool tip hook is queried with "ContactID" and the fallback prompt names
			' ContactID. Custom tool tips for this field must use that key.
			Dim value As String = Me.UserDefinedToolTip("ContactID")
			If (value = "") Then value = "Enter ContactID"
			Return value
		End Get
	End Property
#End Region

#Region "Parent View Models"
	''' <summary>
	''' Passes the parent collection's updateable view model through to this item. It returns
	''' Nothing when there is no parent collection, as in design mode.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			' The guard prevents a NullReferenceException for items built without a parent
			' collection.
			If (Me.ParentCollection Is Nothing) Then Return Nothing
			Return Me.ParentCollection.ParentUpdateableViewModel
		End Get
	End Property
	''' <summary>
	''' Passes the parent collection's container view model through, with the same Nothing guard as
	''' ParentUpdateableViewModel.
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If (Me.ParentCollection Is Nothing) Then Return Nothing
			Return Me.ParentCollection.ParentContainerViewModel
		End Get
	End Property
#End Region

#Region "Constructors"
	''' <summary>
	''' Creates an item for a given collection. Attach decides whether the item registers itself in
	''' the collection's VmList and whether later edits set the collection's Modified flag.
	''' </summary>
	Public Sub New(ParentCollection As TuitionApplicant_SelectWaitingListByManagerViewModelCollection, Attach As Boolean)
		MyBase.New()

		' In design mode the parent, the Attached flag and the list registration are all skipped.
		' Such an instance has no parent collection even when one is passed in.
		If (Bootstrapper.IsDesignMode = False) Then
			' The parent reference is stored for both attached and unattached items, so
			' ParentCollection is available to both.
			MyBase.ParentListCollection = ParentCollection
			' Recorded so that the property setters know whether to mark the collection as
			' modified.
			Me.Attached = Attach
			' With Attach True the item adds itself to VmList here. Code that creates attached
			' items should not add them to the list a second time.
			If (Attach = True) Then Me.ParentCollection.VmList.Add(Me)
		End If

		' The item type description is set in both modes, before InitialiseViewModel and
		' DefineMenuToolBar run.
		Me.ItemTypeDsc = "TuitionApplicant_SelectWaitingListByManagers"
		' Runs after the parent wiring above, in design mode as well as at run time.
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' Shared factory for design surfaces. It returns a new item built with a fresh, empty
	''' collection and a blank model.
	''' </summary>
	Public Shared ReadOnly Property TuitionApplicant_SelectWaitingListByManagerViewModel_DesignMode() As TuitionApplicant_SelectWaitingListByManagerViewModel
		Get
			' Attach True has no effect in design mode, because the constructor skips the wiring
			' there. Outside design mode this call would add the item to the new collection's
			' VmList.
			Dim RetValue = New TuitionApplicant_SelectWaitingListByManagerViewModel(New TuitionApplicant_SelectWaitingListByManagerViewModelCollection, True)

			' A fresh model, so ItemModel is not Nothing for code that reads it directly.
			Dim newItem As New TuitionApplicant_SelectWaitingListByManagerModel

			' The model is assigned after construction. While design mode is on, the data getters
			' still return their placeholders instead of this model's values.
			RetValue.ItemModelBase = newItem

			Return RetValue
		End Get
	End Property
#End Region

End Class
