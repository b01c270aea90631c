' Wraps a lookup activity model for binding, exposing each of its fields with a matching label and
' visibility property. Every value getter returns a placeholder in design mode and otherwise reads
' through LKActivityModel, which is stored in the base class's LKBaseModel. Label getters try a
' user-defined label before the language table, and visibility getters map the user visibility
' setting to a Boolean. EnsureItemLoadedAsync fills the model from ActivityProxy once, and every
' getter reads the shared model again on each call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKActivityViewModel
	Inherits LKBaseViewModel
	Implements ILKActivityViewModel

	''' <summary>
	''' The model is not held in a field here. Getter and setter both go through MyBase.LKBaseModel,
	''' so whatever the base class stores is what every value property below reads.
	''' </summary>
	Public Overloads Property LKActivityModel As LKActivityModel Implements ILKActivityViewModel.LKActivityModel
		Get
			Return MyBase.LKBaseModel
		End Get
		Set(value As LKActivityModel)
			MyBase.LKBaseModel = value
			' Raised after the base value is stored, so a binding that re-reads LKActivityModel
			' sees the new model and not the old one.
			RaisePropertyChanged("LKActivityModel")
		End Set
	End Property

#Region "LKBaseModel Properties"

	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode is checked before the model so the designer gets a fixed value even when
			' no model exists. Without a model, Nothing yields Guid's default value.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKActivityModel Is Nothing Then
				Return Nothing
			Else
				Return LKActivityModel.ID
			End If
		End Get
	End Property
#End Region

#Region "LKActivityModel Properties"

	Public Overloads ReadOnly Property Activity_Label As String
		Get
			Dim strLabel As String = ""
			' A user-defined label wins when UserGetLabelDsc reports one through strLabel.
			' Otherwise the language table is asked with the field key and a readable English
			' text. Every *_Label property below follows this same two-step pattern.
			If Not UserGetLabelDsc("Activity", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("Activity", "Activity")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property Activity_Visible As Boolean
		Get
			' Hide always gives False and Show always gives True. Notspecified gives True here,
			' and any value not listed gives False. The other *_Visible properties differ only in
			' what Notspecified does.
			Select Case UserCodeCheckVisibility("Activity")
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

	Public ReadOnly Property ActivityDsc As String Implements ILKActivityViewModel.ActivityDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKActivityModel Is Nothing Then
				Return "(ActivityDsc Value)"
			Else
				Return LKActivityModel.ActivityDsc
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property ActivityDsc_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ActivityDsc", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property ActivityDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified the field shows only when it has text. The VB = operator
					' treats Nothing as "", so a description of Nothing also hides it.
					If ActivityDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivityGroup As Guid Implements ILKActivityViewModel.ActivityGroup
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKActivityModel Is Nothing Then
				Return Nothing
			Else
				Return LKActivityModel.ActivityGroup
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property ActivityGroup_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ActivityGroup", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property ActivityGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityGroup")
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

	Public ReadOnly Property ResourceGroup As Guid? Implements ILKActivityViewModel.ResourceGroup
		Get
			' Design mode and a missing model both return the parsed fixed Guid, not Nothing. So
			' ResourceGroup_Visible treats either case as having a value. Nothing is returned only
			' when a loaded model has no ResourceGroup.
			If Bootstrapper.IsDesignMode OrElse LKActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKActivityModel Is Nothing AndAlso LKActivityModel.ResourceGroup IsNot Nothing Then
				Return LKActivityModel.ResourceGroup
			End If
			Return Nothing
		End Get
	End Property

	Public Overloads ReadOnly Property ResourceGroup_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ResourceGroup", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property ResourceGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ResourceGroup Is Nothing Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property RequiresSubjects As Boolean Implements ILKActivityViewModel.RequiresSubjects
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If LKActivityModel Is Nothing Then
				' Nothing converted to Boolean is False, so a missing model reads the same as a
				' model whose RequiresSubjects is False.
				Return Nothing
			Else
				Return LKActivityModel.RequiresSubjects
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property RequiresSubjects_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("RequiresSubjects", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property RequiresSubjects_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RequiresSubjects")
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

	Public ReadOnly Property ReportDiscipline As Guid? Implements ILKActivityViewModel.ReportDiscipline
		Get
			' Same rule as ResourceGroup: design mode and a missing model return the parsed Guid,
			' and only a loaded model with no ReportDiscipline yields Nothing.
			If Bootstrapper.IsDesignMode OrElse LKActivityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKActivityModel Is Nothing AndAlso LKActivityModel.ReportDiscipline IsNot Nothing Then
				Return LKActivityModel.ReportDiscipline
			End If
			Return Nothing
		End Get
	End Property

	Public Overloads ReadOnly Property ReportDiscipline_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ReportDiscipline", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property ReportDiscipline_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReportDiscipline")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ReportDiscipline Is Nothing Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property


	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If LKActivityModel Is Nothing Then
				' Returning Nothing from a Boolean property gives False, so an unloaded item never
				' reads as archived.
				Return Nothing
			Else
				Return LKActivityModel.Archive
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property Archive_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("Archive", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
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

	Public ReadOnly Property ActivityGroupDsc As String Implements ILKActivityViewModel.ActivityGroupDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKActivityModel Is Nothing Then
				Return "(ActivityGroupDsc Value)"
			Else
				Return LKActivityModel.ActivityGroupDsc
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property ActivityGroupDsc_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("ActivityGroupDsc", strLabel) Then
				' The default text here is the same as for ActivityGroup_Label. Unless a user
				' label or language entry differs, both fields show "Activity Group".
				strLabel = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property ActivityGroupDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityGroupDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ActivityGroupDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property TeacherActivityTypeDsc As String Implements ILKActivityViewModel.TeacherActivityTypeDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKActivityModel Is Nothing Then
				Return "(TeacherActivityTypeDsc Value)"
			Else
				Return LKActivityModel.TeacherActivityTypeDsc
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property TeacherActivityTypeDsc_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("TeacherActivityTypeDsc", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property TeacherActivityTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherActivityTypeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If TeacherActivityTypeDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property TeacherActivityCategory As Integer Implements ILKActivityViewModel.TeacherActivityCategory
		Get
			If Bootstrapper.IsDesignMode OrElse LKActivityModel Is Nothing Then
				' Without real data the category defaults to TuitionActivity. LookupIconColour and
				' TeacherActivityCategory_Formatted then give their tuition results in the
				' designer or before loading.
				Return CategoryType.TuitionActivity
			Else
				Return LKActivityModel.TeacherActivityCategory
			End If
		End Get
	End Property

	Public Overloads ReadOnly Property TeacherActivityCategory_Label As String
		Get
			Dim strLabel As String = ""
			If Not UserGetLabelDsc("TeacherActivityCategory", strLabel) Then
				strLabel = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
			End If
			Return strLabel
		End Get
	End Property

	Public Overloads ReadOnly Property TeacherActivityCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherActivityCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Under Notspecified a category value of 0 hides the field, and any other
					' value shows it.
					If TeacherActivityCategory = 0 Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim strRet As String = GetDisplayName()
			' The base GetDisplayName result is used when it has text. An empty or Nothing result
			' falls back to the activity description, which in design mode or without a model is
			' the "(ActivityDsc Value)" placeholder.
			If strRet = "" Then
				strRet = ActivityDsc
			End If
			Return strRet
		End Get
	End Property

	''' <summary>
	''' Theme colour slots that LookupIconColour returns as text; the numbers are the ones
	''' LKTeacherActivityTypeViewModel.LookupIconColour gives for the same categories.
	''' </summary>
	Private Enum ThemeColour
		Category0 = 16
		Category3 = 17
		Category1 = 18
		Category7 = 19
		Category2 = 20
		Category5 = 21
	End Enum

	Public ReadOnly Property LookupIconColour As String
		Get
			' Returns the chosen slot's underlying number as text, not its name. For example,
			' TuitionActivity maps to Category1 and returns "18", and PurchasedActivity maps to
			' Category5 and returns "21".
			Select Case TeacherActivityCategory
				Case CategoryType.TuitionActivity
					Return ThemeColour.Category1
				Case CategoryType.PurchasedActivity
					Return ThemeColour.Category5
				Case CategoryType.GroupMemberActivity
					Return ThemeColour.Category2
				Case CategoryType.EventActivity
					Return ThemeColour.Category7
				Case CategoryType.AuditionActivity
					Return ThemeColour.Category3
				Case CategoryType.AllowanceActivity
					' AuditionActivity and AllowanceActivity share the same slot, so both return
					' "17".
					Return ThemeColour.Category3
				Case Else
					' Any category not listed above lands here, including ExamActivity, and
					' returns "16".
					Return ThemeColour.Category0
			End Select
		End Get
	End Property

	Public ReadOnly Property TeacherActivityCategory_Formatted As String
		Get
			Dim strRet As String = ""
			' These captions are fixed English text and do not go through the label or language
			' lookups. Any category not listed returns an empty string.
			Select Case TeacherActivityCategory
				Case CategoryType.TuitionActivity
					strRet = "Tuition Activity"
				Case CategoryType.GroupMemberActivity
					strRet = "Group Member Activity"
				Case CategoryType.AuditionActivity
					strRet = "Audition Activity"
				Case CategoryType.ExamActivity
					strRet = "Exam Activity"
				Case CategoryType.PurchasedActivity
					strRet = "Purchased Activity"
				Case CategoryType.AllowanceActivity
					strRet = "Allowance Activity"
				Case CategoryType.EventActivity
					strRet = "Event Activity"
				Case Else
					strRet = ""
			End Select
			Return strRet
		End Get
	End Property

	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' Once a model is present nothing is fetched, even when the ID passed in differs from the
		' loaded model's ID. The caller gets an empty reply context, as on a successful load.
		If Not LKActivityModel Is Nothing Then Return New ServerReplyContext
		Dim restr = Await New ActivityProxy().ActivityLookupItemAsync(ID)
		' On failure the proxy's reply is converted and returned, and the model stays Nothing. A
		' later call will therefore try the lookup again.
		If Not restr.Success Then Return restr.ToServerReplyContext
		' Assigning through the property stores the model in the base class and raises the change
		' notice, so bound views pick up the loaded item.
		LKActivityModel = restr.Model
		Return New ServerReplyContext
	End Function

End Class
