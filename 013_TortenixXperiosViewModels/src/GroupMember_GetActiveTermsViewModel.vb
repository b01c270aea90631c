' Wraps one GroupMember_GetActiveTermsModel row that sits in a
' GroupMember_GetActiveTermsViewModelCollection, and exposes each column as a bindable property.
' Each column also gets a label, tooltip and visibility property, and where it applies a checkbox
' and a formatted text. Every value getter reads from ItemModel and returns Nothing when there is
' no model, or a fixed sample value in design mode. Every value setter passes the model's field to
' ChangePropertyValue and raises notifications only when that reports a change. It then always
' marks the model, this item and (when attached) the parent collection as modified, and reports
' the old value through PropertyModified.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

#End Region

''' <summary>
''' One list item in the parent collection; the strongly typed ParentCollection and ItemModel
''' members are views over the untyped ParentListCollection and ItemModelBase held by
''' ListItemBaseViewModel.
''' </summary>
Public Class GroupMember_GetActiveTermsViewModel
	Inherits ListItemBaseViewModel


#Region " Parent "

	''' <summary>
	''' DirectCast throws if ParentListCollection holds some other collection type; a Nothing parent
	''' passes through as Nothing.
	''' </summary>
	Public Overloads ReadOnly Property ParentCollection() As GroupMember_GetActiveTermsViewModelCollection
		Get
			Return DirectCast(ParentListCollection, GroupMember_GetActiveTermsViewModelCollection)
		End Get
	End Property

#End Region
#Region " Model "

	''' <summary>
	''' Reads and writes the same ItemModelBase slot, so assigning here replaces the model the base
	''' class works with.
	''' </summary>
	Public Overloads Property ItemModel() As GroupMember_GetActiveTermsModel
		Get
			Return DirectCast(ItemModelBase, GroupMember_GetActiveTermsModel)
		End Get
		Set(ByVal Value As GroupMember_GetActiveTermsModel)
			ItemModelBase = Value
		End Set
	End Property

#End Region
#Region " Fields "

	<VSEditor("", "ActiveTerms")>
	Public Property ActiveTerms As Integer?
		Get
			' Design surfaces get a fixed sample so bound controls show something without a model.
			If IsDesignMode Then Return CInt(1)

			If ItemModel IsNot Nothing Then
				If ItemModel.ActiveTerms IsNot Nothing Then
					Return ItemModel.ActiveTerms
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Integer?)
			If ItemModel IsNot Nothing Then
				Dim pre = ItemModel.ActiveTerms
				' Only a real change raises notifications, but the modified flags and
				' PropertyModified below still run when the same value is assigned again.
				If Me.ChangePropertyValue(ItemModel.ActiveTerms, Value, "ActiveTerms") Then
					Me.RaisePropertyChanged("ActiveTerms")
					' Visibility is raised too because in Search view mode it depends on the
					' value.
					Me.RaisePropertyChanged("ActiveTerms_Visible")
				End If
				ItemModel.MarkAsModified()
				' A detached item can be dirty without dirtying the collection it was created for.
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				' pre is read before ChangePropertyValue so PropertyModified gets the value as it
				' was before this assignment.
				PropertyModified("ActiveTerms", pre)
			End If
		End Set
	End Property

	Public ReadOnly Property ActiveTerms_Label() As String
		Get
			Dim str As String = ""
			' UserGetLabelDsc fills str through its argument when it supplies a label; on False
			' the language string for the key is used, with "Active Terms" as its fallback text.
			If UserGetLabelDsc("ActiveTerms", str) = False Then
				str = XperiosLanguage.GetLanguageString("ActiveTerms", "Active Terms")
			End If
			Return str
		End Get
	End Property

	Public Property ActiveTerms_IsChecked() As Boolean
		Get
			Return ActiveTerms.HasValue
		End Get
		Set(ByVal Value As Boolean)
			' Clearing the box sets the value to Nothing. Checking it assigns nothing, so a null
			' value stays null and the getter keeps returning False.
			Dim pre As Boolean = ActiveTerms.HasValue
			If Value = False Then
				ActiveTerms = Nothing
			End If
			' These notifications are raised even when nothing changed, so bound checkboxes
			' re-read the getter.
			Me.RaisePropertyChanged("ActiveTerms_IsChecked")
			Me.RaisePropertyChanged("ActiveTerms_Visible")
			PropertyModified("ActiveTerms_IsChecked", pre)
		End Set
	End Property

	Public ReadOnly Property ActiveTerms_Visible() As Boolean
		Get
			' User code can force the field shown or hidden; only Auto falls through to the
			' view-mode rules.
			Select Case UserCodeCheckVisibility("ActiveTerms")
				Case CheckVisibilityEnum.ForceHide : Return False
				Case CheckVisibilityEnum.ForceShow : Return True
				Case CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case ViewModeEnum.Search
							' With a nullable Integer, comparing Nothing to 0 yields Nothing,
							' which the If treats as False. So in Search view mode a null value is
							' shown, 0 is hidden and 5 is shown, unlike the other fields here,
							' which hide on Nothing.
							If ActiveTerms = 0 Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				' Any visibility result other than the three handled values hides the field.
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActiveTerms_ToolTip() As String
		Get
			Dim str As String = Me.UserDefinedToolTip("ActiveTerms")
			' An empty user tooltip falls back to the fixed English prompt.
			If str = "" Then Return "Enter ActiveTerms"
			Return str
		End Get
	End Property


	Public ReadOnly Property EarliestDate_Formatted As String
		Get
			Dim str As String = ""
			' A user-supplied formatting wins; otherwise the date is written as two-digit day,
			' abbreviated month name and two-digit year, using the current UI culture for the
			' month name, and an empty value gives an empty string.
			If UserGetFormattedValue("EarliestDate", str) = False Then
				If EarliestDate.HasValue Then
					str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EarliestDate)
				End If
			End If
			Return str
		End Get
	End Property

	<VSEditor("tblGroupMember", "EarliestDate")>
	Public Property EarliestDate As Date?
		Get
			If IsDesignMode Then Return CDate("01-Jan-2000")

			If ItemModel IsNot Nothing Then
				If ItemModel.EarliestDate IsNot Nothing Then
					Return ItemModel.EarliestDate
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Date?)
			If ItemModel IsNot Nothing Then
				Dim pre = ItemModel.EarliestDate
				If Me.ChangePropertyValue(ItemModel.EarliestDate, Value, "EarliestDate") Then
					Me.RaisePropertyChanged("EarliestDate")
					' The formatted text is derived from this value, so it is refreshed together
					' with it.
					Me.RaisePropertyChanged("EarliestDate_Formatted")
					Me.RaisePropertyChanged("EarliestDate_Visible")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("EarliestDate", pre)
			End If
		End Set
	End Property

	Public ReadOnly Property EarliestDate_Label() As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("EarliestDate", str) = False Then
				str = XperiosLanguage.GetLanguageString("EarliestDate", "Earliest Date")
			End If
			Return str
		End Get
	End Property

	Public Property EarliestDate_IsChecked() As Boolean
		Get
			Return EarliestDate.HasValue
		End Get
		Set(ByVal Value As Boolean)
			Dim pre As Boolean = EarliestDate.HasValue
			If Value = False Then
				EarliestDate = Nothing
			Else
				' Checking the box starts the field at today's date with the time part dropped.
				EarliestDate = Date.Now.Date
			End If
			Me.RaisePropertyChanged("EarliestDate_IsChecked")
			Me.RaisePropertyChanged("EarliestDate_Visible")
			PropertyModified("EarliestDate_IsChecked", pre)
		End Set
	End Property

	Public ReadOnly Property EarliestDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("EarliestDate")
				Case CheckVisibilityEnum.ForceHide : Return False
				Case CheckVisibilityEnum.ForceShow : Return True
				Case CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case ViewModeEnum.Search
							' In Search view mode an empty date is hidden and any set date is
							' shown.
							If EarliestDate Is Nothing Then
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

	Public ReadOnly Property EarliestDate_ToolTip() As String
		Get
			Dim str As String = Me.UserDefinedToolTip("EarliestDate")
			If str = "" Then Return "Enter EarliestDate"
			Return str
		End Get
	End Property


	<VSEditor("tblGroupMember", "GroupMemberID")>
	Public Property GroupMemberID As Guid
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			' The Guid is not nullable, so there is no IsChecked companion and the getter returns
			' the type's default when no model is present.
			If ItemModel IsNot Nothing Then
				Return ItemModel.GroupMemberID
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid)
			If ItemModel IsNot Nothing Then
				Dim pre = ItemModel.GroupMemberID
				If Me.ChangePropertyValue(ItemModel.GroupMemberID, Value, "GroupMemberID") Then
					Me.RaisePropertyChanged("GroupMemberID")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("GroupMemberID", pre)
			End If
		End Set
	End Property

	Public ReadOnly Property GroupMemberID_Label() As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("GroupMemberID", str) = False Then
				str = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property GroupMemberID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("GroupMemberID")
				Case CheckVisibilityEnum.ForceHide : Return False
				Case CheckVisibilityEnum.ForceShow : Return True
				Case CheckVisibilityEnum.Auto
					' Both Auto branches return True, so only user code can hide this field.
					Select Case ViewMode
						Case ViewModeEnum.Search
							Return True
						Case Else
							Return True
					End Select
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property GroupMemberID_ToolTip() As String
		Get
			Dim str As String = Me.UserDefinedToolTip("GroupMemberID")
			If str = "" Then Return "Enter GroupMemberID"
			Return str
		End Get
	End Property


	<VSEditor("tblGroupMember", "ProgressedFrom")>
	Public Property ProgressedFrom As Guid?
		Get
			If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			If ItemModel IsNot Nothing Then
				If ItemModel.ProgressedFrom IsNot Nothing Then
					Return ItemModel.ProgressedFrom
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim pre = ItemModel.ProgressedFrom
				If Me.ChangePropertyValue(ItemModel.ProgressedFrom, Value, "ProgressedFrom") Then
					Me.RaisePropertyChanged("ProgressedFrom")
					Me.RaisePropertyChanged("ProgressedFrom_Visible")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("ProgressedFrom", pre)
			End If
		End Set
	End Property

	Public ReadOnly Property ProgressedFrom_Label() As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("ProgressedFrom", str) = False Then
				str = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
			End If
			Return str
		End Get
	End Property

	Public Property ProgressedFrom_IsChecked() As Boolean
		Get
			Return ProgressedFrom.HasValue
		End Get
		Set(ByVal Value As Boolean)
			Dim pre As Boolean = ProgressedFrom.HasValue
			' Both branches clear the value, so checking the box leaves it empty and the getter
			' still reports False afterwards.
			If Value = False Then
				ProgressedFrom = Nothing
			Else
				ProgressedFrom = Nothing  'Assign a default Value, or simply return Nothing to take the default Value of the underlying type
			End If
			Me.RaisePropertyChanged("ProgressedFrom_IsChecked")
			Me.RaisePropertyChanged("ProgressedFrom_Visible")
			PropertyModified("ProgressedFrom_IsChecked", pre)
		End Set
	End Property

	Public ReadOnly Property ProgressedFrom_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom")
				Case CheckVisibilityEnum.ForceHide : Return False
				Case CheckVisibilityEnum.ForceShow : Return True
				Case CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case ViewModeEnum.Search
							' Search view mode hides the field while it has no value.
							If ProgressedFrom Is Nothing Then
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

	Public ReadOnly Property ProgressedFrom_ToolTip() As String
		Get
			Dim str As String = Me.UserDefinedToolTip("ProgressedFrom")
			If str = "" Then Return "Enter ProgressedFrom"
			Return str
		End Get
	End Property


	Public ReadOnly Property StartDate_Formatted As String
		Get
			Dim str As String = ""
			If UserGetFormattedValue("StartDate", str) = False Then
				If StartDate.HasValue Then
					' Same format and culture rules as EarliestDate_Formatted.
					str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
				End If
			End If
			Return str
		End Get
	End Property

	<VSEditor("tblGroupMember", "StartDate")>
	Public Property StartDate As Date?
		Get
			If IsDesignMode Then Return CDate("01-Jan-2000")

			If ItemModel IsNot Nothing Then
				If ItemModel.StartDate IsNot Nothing Then
					Return ItemModel.StartDate
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Date?)
			If ItemModel IsNot Nothing Then
				Dim pre = ItemModel.StartDate
				If Me.ChangePropertyValue(ItemModel.StartDate, Value, "StartDate") Then
					Me.RaisePropertyChanged("StartDate")
					Me.RaisePropertyChanged("StartDate_Formatted")
					Me.RaisePropertyChanged("StartDate_Visible")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then ParentCollection.Modified = True
				Modified = True
				PropertyModified("StartDate", pre)
			End If
		End Set
	End Property

	Public ReadOnly Property StartDate_Label() As String
		Get
			Dim str As String = ""
			If UserGetLabelDsc("StartDate", str) = False Then
				str = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			End If
			Return str
		End Get
	End Property

	Public Property StartDate_IsChecked() As Boolean
		Get
			Return StartDate.HasValue
		End Get
		Set(ByVal Value As Boolean)
			Dim pre As Boolean = StartDate.HasValue
			If Value = False Then
				StartDate = Nothing
			Else
				' As with EarliestDate, checking starts the field at today's date with no time
				' part.
				StartDate = Date.Now.Date
			End If
			Me.RaisePropertyChanged("StartDate_IsChecked")
			Me.RaisePropertyChanged("StartDate_Visible")
			PropertyModified("StartDate_IsChecked", pre)
		End Set
	End Property

	Public ReadOnly Property StartDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDate")
				Case CheckVisibilityEnum.ForceHide : Return False
				Case CheckVisibilityEnum.ForceShow : Return True
				Case CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case ViewModeEnum.Search
							If StartDate Is Nothing Then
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

	Public ReadOnly Property StartDate_ToolTip() As String
		Get
			Dim str As String = Me.UserDefinedToolTip("StartDate")
			If str = "" Then Return "Enter StartDate"
			Return str
		End Get
	End Property


#End Region
#Region " Combo Lists "

#End Region

#Region " ViewModel Refrenences "

	Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
		Get
			' Both reference properties return Nothing for an item with no parent and otherwise
			' pass the request up to the collection.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region
#Region " Constructors "

	''' <summary>
	''' Outside design mode the parent link and Attached flag are set before InitialiseViewModel and
	''' DefineMenuToolBar run. Only attached items are added to the parent's VmList, so a detached
	''' item can be built without appearing in the list.
	''' </summary>
	Public Sub New(ByVal ParentCollection As GroupMember_GetActiveTermsViewModelCollection, ByVal Attach As Boolean)
		MyBase.New()
		If IsDesignMode = False Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			If Attach Then
				Me.ParentCollection.VmList.Add(Me)
			End If
		End If
		' ItemTypeDsc is set before initialisation so InitialiseViewModel already sees it.
		Me.ItemTypeDsc = "GroupMember_GetActiveTermss"
		InitialiseViewModel()

		Me.DefineMenuToolBar()
	End Sub

	''' <summary>
	''' Builds a designer instance with a fresh collection and an empty model. Because the
	''' constructor skips parent linking in design mode, the True attach flag has no effect here.
	''' </summary>
	Public Shared ReadOnly Property GroupMember_GetActiveTermsViewModel_DesignMode() As GroupMember_GetActiveTermsViewModel
		Get
			Dim obj As New GroupMember_GetActiveTermsViewModel(New GroupMember_GetActiveTermsViewModelCollection, True)
			Dim mdl As New GroupMember_GetActiveTermsModel
			obj.ItemModelBase = mdl
			Return obj
		End Get
	End Property

#End Region
End Class
