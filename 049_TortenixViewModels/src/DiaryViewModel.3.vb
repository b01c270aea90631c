' Builds the per-row view model for one diary entry. The constructor can register the instance in
' its parent DiaryViewModelCollection, then sets defaults and the toolbar. Lookup lists for venue
' rooms, task results and register keys come from the parent collection when there is one, and
' from this instance's own fields otherwise; the Available... properties narrow those lists for
' pickers. Owner details are read-only pass-throughs of a cached LKContactViewModel, which
' Owner_ContactLK loads on a background task when Owner changes. Each shown field has _Label and
' _Visible companions that check user settings first and only then fall back to default text or
' view-mode rules.
Imports System.Collections.ObjectModel
Imports System.CodeDom
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports System.ComponentModel

Partial Public Class DiaryViewModel
	Inherits ListModifyItemBaseViewModel

#Region " Constructors "

	''' <summary>
	''' Creates the row view model. When Attach is True the instance is appended to
	''' ParentCollection.vmList, so ParentCollection must not be Nothing in that case. With Attach
	''' False the instance stays out of the list and later flags its own Modified instead of the
	''' collection's.
	''' </summary>
	Public Sub New(ByVal ParentCollection As DiaryViewModelCollection, ByVal Attach As Boolean)

		MyBase.New()

		Me.ParentCollection = ParentCollection
		' Attached is stored here because Owner_ContactLK reads it later to decide which object
		' gets the Modified flag.
		Me.Attached = Attach
		If (Attach = True) Then Me.ParentCollection.vmList.Add(Me)

		' Runs last, once ParentCollection and Attached are already in place.
		ViewModelInitialisation()

	End sub

	''' <summary>
	''' Resets to the first tab and sets the item type text. The toolbar is built only at run time,
	''' because design mode skips DefineMenuToolBar.
	''' </summary>
	Private Sub ViewModelInitialisation()

		Me.SelectedTabIndex = 0

		ItemTypeDsc = "Diarys"

		If Not Bootstrapper.isDesignMode Then
			DefineMenuToolBar()
		End If

	End Sub

#Region "Load Data"

	''' <summary>
	''' Empty override, so this view model loads no linked tables itself. Its lookup lists are
	''' reached through ParentCollection or through the m_ fields behind the LK properties.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()

	End Sub

	''' <summary>
	''' Supplies the lookup view model that the base class holds in LKViewModel. It is an
	''' LKDiaryViewModel with a new LKDiaryModel, which is the type the LKDiaryViewModel property
	''' casts back to.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		Dim result As New LKDiaryViewModel
		result.LKDiaryModel = New LKDiaryModel
		LKViewModel = result
	End Sub

#End Region

#End Region

#Region " Properties "

	Private Property vmLK As ObservableCollection(Of ILKDiaryViewModel)

	''' <summary>
	''' The decision runs in a fixed order. A user result of Hidden or Shown wins outright.
	''' CheckDefault hides the field in Browse only when RegisterKey has no value, and shows it in
	''' every other mode. Any other result hides it. Example: in Browse with RegisterKey = Nothing
	''' this returns False, while the same record in an edit mode shows the field.
	''' </summary>
	Public ReadOnly Property RegisterKey_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RegisterKey")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Not RegisterKey.HasValue Then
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
	''' The user-defined tooltip is used when it is non-empty. An empty result, or Nothing (which
	''' VB's = treats as equal to ""), falls back to the fixed prompt.
	''' </summary>
	Public ReadOnly Property RegisterKey_ToolTip As String
		Get
			Dim result As String = UserDefinedToolTip("RegisterKey")
			If result = "" Then result = "Enter RegisterKey"
			Return result
		End Get
	End Property

	''' <summary>
	''' The user width is used only when it is positive; zero or a negative value gives the default.
	''' Example: UserGetFormWidth() = 0 returns 800, and 1024 returns 1024. The user method is
	''' called twice on the positive path.
	''' </summary>
	Public ReadOnly Property FormWidth As Integer
		Get
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property

	''' <summary>
	''' Same rule as FormWidth, with a default of 770. A user height of 600 returns 600, and 0
	''' returns 770.
	''' </summary>
	Public ReadOnly Property FormHeight As Integer
		Get
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			Else
				Return 770
			End If
		End Get
	End Property

	''' <summary>
	''' Both parent properties delegate to ParentCollection and return Nothing for an instance
	''' without a collection, so callers must handle Nothing.
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentRecordCardViewModel
			End If
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			Else
				Return ParentCollection.ParentContainerViewModel
			End If
		End Get
	End Property

	''' <summary>
	''' While ParentCollection is set, the getter returns the collection's shared list. A value
	''' stored through the setter into m_VenueRoomLK is therefore read back only on an instance with
	''' no parent collection. The setter raises its notification only when ChangePropertyValue
	''' reports that the field actually changed.
	''' </summary>
	Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.VenueRoomLK
			Else
				Return m_VenueRoomLK
			End If
		End Get
		Set(ByVal value As List(Of LKVenueRoomViewModel))
			If (MyBase.ChangePropertyValue(Of List (Of LKVenueRoomViewModel))(Me.m_VenueRoomLK, value)) Then
				Me.RaisePropertyChanged("VenueRoom")
			End If
		End Set
	End Property

	''' <summary>
	''' GetAvailableLK's result takes precedence and is copied with ToList. Failing that, the full
	''' VenueRoomLK list is used with archived rooms filtered out. If neither source exists the
	''' result is Nothing. Each read builds a new list.
	''' </summary>
	Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
		Get

			Dim result = GetAvailableLK(Of LKVenueRoomViewModel)()
			If result IsNot Nothing Then
				Return result.ToList
			ElseIf VenueRoomLK IsNot Nothing Then
				Return VenueRoomLK.Where(Function(x) x.Archive = False).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property
		
	''' <summary>
	''' Follows the same parent-first rule as VenueRoomLK: the collection's TaskResultLK is returned
	''' whenever ParentCollection is set, and m_TaskResultLK only for an instance without a parent.
	''' </summary>
	Public Property TaskResultLK As List(Of LKTaskResultViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.TaskResultLK
			Else
				Return m_TaskResultLK
			End If
		End Get
		Set(ByVal value As List(Of LKTaskResultViewModel))
			If (MyBase.ChangePropertyValue(Of List (Of LKTaskResultViewModel))(Me.m_TaskResultLK, value)) Then
				Me.RaisePropertyChanged("TaskResult")
			End If
		End Set
	End Property

	Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
		Get

			' A list from GetAvailableLK is copied with ToList, so changes to the returned list do
			' not reach the source. When neither source yields a list, bound pickers receive
			' Nothing.
			Dim result = GetAvailableLK(Of LKTaskResultViewModel)()
			If result IsNot Nothing Then
				Return result.ToList
			ElseIf TaskResultLK IsNot Nothing Then
				' Archived results are left out. This filter runs only when GetAvailableLK returns
				' Nothing.
				Return TaskResultLK.Where(Function(x) Not x.Archive).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property
		
	''' <summary>
	''' Also parent-first. The setter raises "RegisterKey" only when ChangePropertyValue reports a
	''' change.
	''' </summary>
	Public Property RegisterKeyLK As List(Of LKRegisterKeyViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.RegisterKeyLK
			Else
				Return m_RegisterKeyLK
			End If
		End Get
		Set(ByVal value As List(Of LKRegisterKeyViewModel))
			If (MyBase.ChangePropertyValue(Of List (Of LKRegisterKeyViewModel))(Me.m_RegisterKeyLK, value)) Then
				Me.RaisePropertyChanged("RegisterKey")
			End If
		End Set
	End Property

	Public ReadOnly Property AvailableRegisterKeyLK As List(Of LKRegisterKeyViewModel)
		Get

			' Mirrors AvailableTaskResultLK over RegisterKeyLK, and likewise returns Nothing when
			' there is no source list.
			Dim result = GetAvailableLK(Of LKRegisterKeyViewModel)()
			If result IsNot Nothing Then
				Return result.ToList
			ElseIf RegisterKeyLK IsNot Nothing Then
				' Archived register keys are left out. This filter runs only when GetAvailableLK
				' returns Nothing.
				Return RegisterKeyLK.Where(Function(x) Not x.Archive).ToList
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' The getter starts a load through EnsureOwner_ContactLKLoaded on a background task when Owner
	''' is set and the cached contact is missing or has a different ID. It then returns the current
	''' cache at once, so the first read after Owner changes can be Nothing or the previous contact.
	''' Every read made while the cache is stale starts another task.
	''' </summary>
	Public Property Owner_ContactLK As LKContactViewModel
		Get
			If (Owner <> Nothing) Then
				If m_Owner_ContactLK Is Nothing OrElse
				   m_Owner_ContactLK.ID <> Owner Then
					Task.Run(Function() EnsureOwner_ContactLKLoaded())
				End If
			End If
			Return m_Owner_ContactLK
		End Get
		Set(value As LKContactViewModel)
			' The cache is replaced even by Nothing, but Owner changes only for a non-Nothing
			' contact whose ID differs. Example: with Owner = 5, assigning a contact with ID 7
			' sets Owner to 7 and marks the record modified; assigning the contact with ID 5
			' changes nothing else.
			m_Owner_ContactLK = value
			If m_Owner_ContactLK IsNot Nothing Then
				If Owner <> m_Owner_ContactLK.ID Then
					Owner = m_Owner_ContactLK.ID
					' An attached row reports the change through its collection's Modified flag; a
					' detached row sets its own.
					If Attached Then
						ParentCollection.Modified = True
					Else
						Modified = True
					End If
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' The Owner_ pass-throughs return placeholder text in design mode. Otherwise they read the
	''' cached contact through ?., so each returns Nothing until the contact has loaded.
	''' </summary>
	Public ReadOnly Property Owner_DisplayName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DisplayName)"
			Else
				Return Owner_ContactLK?.DisplayName
			End If
		End Get
	End Property

	''' <summary>
	''' VSEditor records the source table and column, and a MaxLength for text columns. The value is
	''' read-only here and changes only when Owner points to another contact.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property Owner_ContactName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(ContactName Value)"
			Else
				Return Owner_ContactLK?.ContactName
			End If
		End Get
	End Property

	''' <summary>
	''' A label from UserGetLabelDsc wins. When that call returns False, the text comes from
	''' EnsembleViewModel.GetTextString with the column key and a default caption.
	''' </summary>
	Public ReadOnly Property Owner_ContactName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_ContactName", result) Then
				result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Uses the same order as RegisterKey_Visible, but the Browse test is on the text. Because VB's
	''' = treats Nothing as "", a contact that has not loaded yet hides the field in Browse, just as
	''' an empty name does.
	''' </summary>
	Public ReadOnly Property Owner_ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_ContactName")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_ContactName = "" Then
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
	''' A typed view of the base LKViewModel. CType throws InvalidCastException if LKViewModel holds
	''' another type, and gives Nothing if it is Nothing.
	''' </summary>
	Public ReadOnly Property LKDiaryViewModel As LKDiaryViewModel
		Get
			Return CType(MyBase.LKViewModel, LKDiaryViewModel)
		End Get
	End Property

	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property Owner_Individual As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				' If() turns the nullable result of ?. into False, so an unloaded contact reads as
				' False rather than Nothing.
				Return If(Owner_ContactLK?.Individual, False)
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_Individual_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_Individual", result) Then
				result = EnsembleViewModel.GetTextString("Individual", "Individual")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Unlike the text fields, CheckDefault returns True in Browse and in every other mode, since a
	''' Boolean has no empty value to test. Only a Hidden result or an unrecognised user result
	''' hides it.
	''' </summary>
	Public ReadOnly Property Owner_Individual_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_Individual")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public ReadOnly Property Owner_Title As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Title Value)"
			Else
				Return Owner_ContactLK?.Title
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_Title_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_Title", result) Then
				result = EnsembleViewModel.GetTextString("Title", "Title")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' In Browse a blank title hides the row. Example: Owner_Title = "" gives False in Browse and
	''' True in any other mode.
	''' </summary>
	Public ReadOnly Property Owner_Title_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_Title")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_Title = "" Then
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
	''' MaxLength in the attribute limits the editor only. The value shown is whatever the loaded
	''' contact holds.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property Owner_FirstName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(FirstName Value)"
			Else
				Return Owner_ContactLK?.FirstName
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_FirstName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_FirstName", result) Then
				result = EnsembleViewModel.GetTextString("FirstName", "First Name")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' As with the title, Browse hides an empty first name, while edit modes keep the row visible
	''' even when it is blank.
	''' </summary>
	Public ReadOnly Property Owner_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_FirstName")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_FirstName = "" Then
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

	<VSEditor("tblContact", "MiddleName", MaxLength:=30)>
	Public ReadOnly Property Owner_MiddleName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(MiddleName Value)"
			Else
				Return Owner_ContactLK?.MiddleName
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_MiddleName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_MiddleName", result) Then
				result = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' A middle name is often blank, so in Browse this row commonly resolves to False through the
	''' CheckDefault branch unless the user setting says Shown.
	''' </summary>
	Public ReadOnly Property Owner_MiddleName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_MiddleName")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_MiddleName = "" Then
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

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property Owner_LastName As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(LastName Value)"
			Else
				Return Owner_ContactLK?.LastName
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_LastName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_LastName", result) Then
				result = EnsembleViewModel.GetTextString("LastName", "Last Name")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Example: UserCodeCheckVisibility returns CheckDefault, ViewMode is Browse and Owner_LastName
	''' is Nothing because the load is still running. The row is hidden until a later re-evaluation
	''' sees the loaded name.
	''' </summary>
	Public ReadOnly Property Owner_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_LastName")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_LastName = "" Then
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

	<VSEditor("tblContact", "KnownAs", MaxLength:=100)>
	Public ReadOnly Property Owner_KnownAs As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(KnownAs Value)"
			Else
				Return Owner_ContactLK?.KnownAs
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_KnownAs_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_KnownAs", result) Then
				result = EnsembleViewModel.GetTextString("KnownAs", "Known As")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' A user setting of Shown displays the known-as row even in Browse with an empty value,
	''' because that branch never checks the text.
	''' </summary>
	Public ReadOnly Property Owner_KnownAs_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_KnownAs")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_KnownAs = "" Then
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

	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property Owner_Email As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Email Value)"
			Else
				Return Owner_ContactLK?.Email
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_Email_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_Email", result) Then
				result = EnsembleViewModel.GetTextString("Email", "Email")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Personal and work email each have their own user setting key, so hiding one does not affect
	''' the other.
	''' </summary>
	Public ReadOnly Property Owner_Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_Email")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_Email = "" Then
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

	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
	Public ReadOnly Property Owner_WorkEmail As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(WorkEmail Value)"
			Else
				Return Owner_ContactLK?.WorkEmail
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_WorkEmail_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_WorkEmail", result) Then
				result = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Mirrors Owner_Email_Visible using the WorkEmail value and the "Owner_WorkEmail" setting key.
	''' </summary>
	Public ReadOnly Property Owner_WorkEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_WorkEmail")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_WorkEmail = "" Then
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

	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
	Public ReadOnly Property Owner_WebSiteURL As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(WebSiteURL Value)"
			Else
				Return Owner_ContactLK?.WebSiteURL
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_WebSiteURL_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_WebSiteURL", result) Then
				result = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Browse hides an empty web address. The 256 limit in the attribute is wider than the other
	''' contact columns but does not change this rule.
	''' </summary>
	Public ReadOnly Property Owner_WebSiteURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_WebSiteURL")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_WebSiteURL = "" Then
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

	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property Owner_LandLine1 As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(LandLine1 Value)"
			Else
				Return Owner_ContactLK?.LandLine1
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_LandLine1_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_LandLine1", result) Then
				result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Land line, mobile and address rows all follow the text rule: in Browse they are shown only
	''' when the loaded contact has a non-empty value.
	''' </summary>
	Public ReadOnly Property Owner_LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_LandLine1")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_LandLine1 = "" Then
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

	<VSEditor("tblContact", "LandLine2", MaxLength:=20)>
	Public ReadOnly Property Owner_LandLine2 As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(LandLine2 Value)"
			Else
				Return Owner_ContactLK?.LandLine2
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_LandLine2_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_LandLine2", result) Then
				result = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' The second land line is checked separately from the first, so in Browse either one can be
	''' hidden on its own.
	''' </summary>
	Public ReadOnly Property Owner_LandLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_LandLine2")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_LandLine2 = "" Then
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

	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property Owner_Mobile1 As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Mobile1 Value)"
			Else
				Return Owner_ContactLK?.Mobile1
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_Mobile1_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_Mobile1", result) Then
				result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Example: in Browse with Owner_Mobile1 = "07..." the row shows; after Owner changes, it can
	''' hide briefly while the new contact is loading.
	''' </summary>
	Public ReadOnly Property Owner_Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_Mobile1")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_Mobile1 = "" Then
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

	<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
	Public ReadOnly Property Owner_Mobile2 As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Mobile2 Value)"
			Else
				Return Owner_ContactLK?.Mobile2
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_Mobile2_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_Mobile2", result) Then
				result = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Uses the same decision order as Owner_Mobile1_Visible with the "Owner_Mobile2" key.
	''' </summary>
	Public ReadOnly Property Owner_Mobile2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_Mobile2")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_Mobile2 = "" Then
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

	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property Owner_AddressLine1 As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(AddressLine1 Value)"
			Else
				Return Owner_ContactLK?.AddressLine1
			End If
		End Get
	End Property

	Public ReadOnly Property Owner_AddressLine1_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Owner_AddressLine1", result) Then
				result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Last of the owner rows. Any result from UserCodeCheckVisibility other than Hidden, Shown or
	''' CheckDefault falls to Case Else and hides the field.
	''' </summary>
	Public ReadOnly Property Owner_AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Owner_AddressLine1")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Shown
					Return True
				Case CheckVisibilityEnum.CheckDefault
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Browse
							If Owner_AddressLine1 = "" Then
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

#End Region

End Class ' DiaryViewModel
