''' <summary>
''' Fetches outstanding task results for a given ContactID through the diary data proxy and wraps
''' each returned model in an item view model that exposes ContactID, DiaryID, SessionNo,
''' StartDateTime and Subject for binding. GetItemsAsync fetches the server reply, LoadListAsync
''' rebuilds VmList from it, and each item joins the list from its own constructor when it is
''' created attached. Items read and write their values straight through the wrapped model, and each
''' setter flags the model, the item and, when attached, the parent collection as modified. Each
''' field also has label, visibility and tooltip properties that consult user overrides before
''' falling back to defaults.
''' </summary>
Public Class Diary_SelectOutstandingTaskResultsByTeacherViewModelCollection
	Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.Diary_SelectOutstandingTaskResultsByTeacherViewModel)

	Public Sub New()
	End Sub

	''' <summary>
	''' Used when the list hangs directly off a container: both updateable parents are cleared and
	''' the collection is marked as not being a dependency view model. The parents are assigned
	''' before InitialiseViewModel so initialisation can see them.
	''' </summary>
	Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
	End Sub

	''' <summary>
	''' ParentViewModel defaults to ParentUpdateableViewModel when omitted, so both parent
	''' references point at the same object unless a distinct one is passed.
	''' </summary>
	Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
	End Sub

	Public Function Add(Diary_SelectOutstandingTaskResultsByTeacherModel As Tortenix.Xperios.Models.Diary_SelectOutstandingTaskResultsByTeacherModel) As Tortenix.Xperios.ViewModels.Diary_SelectOutstandingTaskResultsByTeacherViewModel
		' The item constructor with Attach = True already adds the new item to VmList, so the
		' returned item is in the list before the With initializer assigns its model. Unlike
		' LoadListAsync, this path does not call InitialiseDataloadAsync.
		Return New Diary_SelectOutstandingTaskResultsByTeacherViewModel(Me, True) With {.ItemModel = Diary_SelectOutstandingTaskResultsByTeacherModel}
	End Function

	''' <summary>
	''' The whole server reply is returned rather than just the list so the caller can inspect
	''' Success and any other reply details after the list has been loaded.
	''' </summary>
	Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectOutstandingTaskResultsByTeacherModel))
		Dim proxy As New Tortenix.Xperios.DataProxy.DiaryProxy(UseMaster, False)
		Dim ServerReply = Await proxy.SelectOutstandingTaskResultsByTeacherAsync(ContactID)

		Await LoadListAsync(ServerReply)

		Return ServerReply
	End Function


	''' <summary>
	''' On success, VmList is cleared and refilled in the order of ModelList; an empty ModelList
	''' leaves an empty list. On failure the existing items are kept untouched. In both cases
	''' RefreshCollectionList runs so the current record is reset to the first item.
	''' </summary>
	Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectOutstandingTaskResultsByTeacherModel)) As Task
		If ServerReply.Success = True Then
			Me.VmList.Clear()

			For Each Diary_SelectOutstandingTaskResultsByTeacherModel In ServerReply.ModelList
				' Constructing with Attach = True adds the item to VmList, which is why the loop
				' has no explicit Add call.
				Dim m = New Diary_SelectOutstandingTaskResultsByTeacherViewModel(Me, True) With {.ItemModel = Diary_SelectOutstandingTaskResultsByTeacherModel}
				' Items are initialised one at a time, so each item's data load finishes before
				' the next item is created.
				Await m.InitialiseDataloadAsync
			Next
			RaisePropertyChanged("VmList")
		End If
		RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
	End Function


End Class

Public Class Diary_SelectOutstandingTaskResultsByTeacherViewModel
	Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

	''' <summary>
	''' DirectCast gives Nothing when the item has no parent collection, and throws if
	''' ParentListCollection holds any other collection type.
	''' </summary>
	Public Shadows ReadOnly Property ParentCollection() As Tortenix.Xperios.ViewModels.Diary_SelectOutstandingTaskResultsByTeacherViewModelCollection
		Get
			Return DirectCast(ParentListCollection, Tortenix.Xperios.ViewModels.Diary_SelectOutstandingTaskResultsByTeacherViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' The model is stored in the base class's ItemModelBase, so this property and the base class
	''' always see the same object.
	''' </summary>
	Public Shadows Property ItemModel() As Tortenix.Xperios.Models.Diary_SelectOutstandingTaskResultsByTeacherModel
		Get
			Return DirectCast(ItemModelBase, Tortenix.Xperios.Models.Diary_SelectOutstandingTaskResultsByTeacherModel)
		End Get
		Set(ByVal value As Tortenix.Xperios.Models.Diary_SelectOutstandingTaskResultsByTeacherModel)
			ItemModelBase = value
		End Set
	End Property

	<Tortenix.Core.VSEditor("tblDiary", "ContactID")>
	Public Property ContactID() As Guid
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then Return ItemModel.ContactID
				Return Nothing
			End If
		End Get
		Set(ByVal ContactID_Value As Guid)
			' With no model, assignments are silently ignored. Once a model exists, the modified
			' flags and PropertyModified run even when ChangePropertyValue reports that the value
			' did not change.
			If ItemModel IsNot Nothing Then
				Dim PreviousValue = ItemModel.ContactID
				If ChangePropertyValue(ItemModel.ContactID, ContactID_Value, "ContactID") Then
					RaisePropertyChanged("ContactID")
				End If
				ItemModel.MarkAsModified()
				' Only attached items mark their collection as modified; a detached item changes
				' only itself.
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("ContactID", PreviousValue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property ContactID_Label() As String
		Get
			Dim s As String = ""
			' UserGetLabelDsc fills s and returns True when a user-defined label exists; otherwise
			' the language lookup is used with the English text as its default.
			If UserGetLabelDsc("ContactID", s) = False Then
				Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return s
		End Get
	End Property

	Public ReadOnly Property ContactID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Never
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
					' In Auto mode this field has no view-mode rule, so it is always visible.
					Select Case ViewMode
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ContactID_ToolTip() As String
		Get
			Dim ToolTipStr As String = UserDefinedToolTip("Owner")
			If ToolTipStr = "" Then
				ToolTipStr = ""
			End If
			Return ToolTipStr
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblDiary", "DiaryID")>
	Public Property DiaryID() As Guid
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then Return ItemModel.DiaryID
				Return Nothing
			End If
		End Get
		Set(ByVal DiaryID_Value As Guid)
			If ItemModel IsNot Nothing Then
				Dim PreviousValue = ItemModel.DiaryID
				If ChangePropertyValue(ItemModel.DiaryID, DiaryID_Value, "DiaryID") Then
					RaisePropertyChanged("DiaryID")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("DiaryID", PreviousValue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property DiaryID_Label() As String
		Get
			Dim s As String = ""
			If UserGetLabelDsc("DiaryID", s) = False Then
				Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
			End If
			Return s
		End Get
	End Property

	Public ReadOnly Property DiaryID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiaryID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Never
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
					Select Case ViewMode
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property DiaryID_ToolTip() As String
		Get
			Dim ToolTipStr As String = UserDefinedToolTip("DiaryID")
			If ToolTipStr = "" Then
				ToolTipStr = ""
			End If
			Return ToolTipStr
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblDiary", "SessionNo")>
	Public Property SessionNo() As System.Int32
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' Without a model, Nothing converts to 0 for Int32, and SessionNo_Visible then
				' hides the field in View mode.
				If ItemModel IsNot Nothing Then Return ItemModel.SessionNo
				Return Nothing
			End If
		End Get
		Set(ByVal SessionNo_Value As System.Int32)
			If ItemModel IsNot Nothing Then
				Dim PreviousValue = ItemModel.SessionNo
				If ChangePropertyValue(ItemModel.SessionNo, SessionNo_Value, "SessionNo") Then
					RaisePropertyChanged("SessionNo")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("SessionNo", PreviousValue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property SessionNo_Label() As String
		Get
			Dim s As String = ""
			If UserGetLabelDsc("SessionNo", s) = False Then
				Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("SessionNo", "Session No")
			End If
			Return s
		End Get
	End Property

	Public ReadOnly Property SessionNo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SessionNo")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Never
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
							' In View mode a session number of 0, including the 0 returned when
							' there is no model, hides the field.
							If SessionNo = 0 Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property SessionNo_ToolTip() As String
		Get
			Dim ToolTipStr As String = UserDefinedToolTip("SessionNo")
			If ToolTipStr = "" Then
				ToolTipStr = ""
			End If
			Return ToolTipStr
		End Get
	End Property

	Public ReadOnly Property StartDateTime_Formatted As String
		Get
			Dim ReturnStr As String = ""
			' A user-supplied format wins; otherwise a value is shown as day, abbreviated month
			' name and two-digit year joined by hyphens, using the current UI culture for the
			' month name. A missing date yields an empty string.
			If UserGetFormattedValue("StartDateTime", ReturnStr) = False Then
				If StartDateTime.HasValue Then
					ReturnStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
				End If
			End If
			Return ReturnStr
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblDiary", "StartDateTime")>
	Public Property StartDateTime() As Date?
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				If ItemModel IsNot Nothing Then
					If ItemModel.StartDateTime.HasValue Then
						Return ItemModel.StartDateTime
					Else
						Return Nothing
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(ByVal StartDateTime_Value As Date?)
			If ItemModel IsNot Nothing Then
				Dim PreviousValue = ItemModel.StartDateTime
				If ChangePropertyValue(ItemModel.StartDateTime, StartDateTime_Value, "StartDateTime") Then
					RaisePropertyChanged("StartDateTime")
					' The formatted text and the visibility both depend on this value, so they are
					' notified along with it.
					RaisePropertyChanged("StartDateTime_Formatted")
					RaisePropertyChanged("StartDateTime_Visible")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("StartDateTime", PreviousValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property StartDateTime_Label() As String
		Get
			Dim s As String = ""
			If UserGetLabelDsc("StartDateTime", s) = False Then
				Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
			End If
			Return s
		End Get
	End Property

	''' <summary>
	''' Drives a checkbox over the nullable date. Checking sets the date to today at midnight, and
	''' unchecking clears it. Without a model the underlying setter does nothing, yet both
	''' notifications still fire.
	''' </summary>
	Public Property StartDateTime_IsChecked() As Boolean
		Get
			Return StartDateTime.HasValue
		End Get
		Set(Value As Boolean)
			Dim PreviousValue = StartDateTime.HasValue
			If Value = True Then
				StartDateTime = Date.Now.Date
			Else
				StartDateTime = Nothing
			End If
			RaisePropertyChanged("StartDateTime_IsChecked")
			RaisePropertyChanged("StartDateTime_Visible")
			PropertyModified("StartDateTime_IsChecked", PreviousValue, True)
		End Set
	End Property

	Public ReadOnly Property StartDateTime_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDateTime")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Never
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
							' In View mode an empty date hides the field.
							If Not StartDateTime.HasValue Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property StartDateTime_ToolTip() As String
		Get
			Dim ToolTipStr As String = UserDefinedToolTip("StartDateTime")
			If ToolTipStr = "" Then
				ToolTipStr = ""
			End If
			Return ToolTipStr
		End Get
	End Property

	<Tortenix.Core.VSEditor("tblDiary", "Subject", MaxLength:=250)>
	Public Property Subject() As System.String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
				Return "(Subject Value)"
			Else
				If ItemModel IsNot Nothing Then Return ItemModel.Subject
				Return Nothing
			End If
		End Get
		Set(ByVal Subject_Value As System.String)
			' A Nothing assignment is ignored, so Subject can be set to an empty string but never
			' back to Nothing through this property.
			If Subject_Value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim PreviousValue = ItemModel.Subject
				If ChangePropertyValue(ItemModel.Subject, Subject_Value, "Subject") Then
					RaisePropertyChanged("Subject")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True
				PropertyModified("Subject", PreviousValue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property Subject_Label() As String
		Get
			Dim s As String = ""
			If UserGetLabelDsc("Subject", s) = False Then
				Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Subject", "Subject")
			End If
			Return s
		End Get
	End Property

	Public ReadOnly Property Subject_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Never
					Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
					Select Case ViewMode
						Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View
							' In VB a Nothing string compares equal to "", so a missing Subject is
							' hidden in View mode as well as an empty one.
							If Subject = "" Then Return False
					End Select
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Subject_ToolTip() As String
		Get
			Dim ToolTipStr As String = UserDefinedToolTip("Subject")
			If ToolTipStr = "" Then
				ToolTipStr = ""
			End If
			Return ToolTipStr
		End Get
	End Property


	''' <summary>
	''' Forwarded from the parent collection; returns Nothing for an item with no collection,
	''' including items built in design mode.
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel() As Tortenix.Core.ViewModels.IUpdateableViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
		Get
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property


	Public Sub New(ParentCollection As Tortenix.Xperios.ViewModels.Diary_SelectOutstandingTaskResultsByTeacherViewModelCollection, Attach As Boolean)
		' In design mode the parent is never recorded and the item is not added to any list, so
		' ParentCollection and the forwarded parent properties return Nothing.
		If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach
			' Attaching here means every attached item is in VmList before its caller sets
			' ItemModel through a With initializer.
			If Attach Then Me.ParentCollection.VmList.Add(Me)
		End If
		Me.ItemTypeDsc = "Diary_SelectOutstandingTaskResultsByTeachers"
		InitialiseViewModel()
	End Sub

End Class
