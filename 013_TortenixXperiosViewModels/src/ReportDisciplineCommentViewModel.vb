' Presents one report-discipline-comment record to data binding. Each field is read from the
' loaded item model, or from the lookup view model when no model is loaded. Writes go back to the
' model, raise change notifications and mark both the item and its parent collection modified.
' Labels, tooltips and visibility first ask user-code hooks, then fall back to language strings or
' view-mode rules. The report comment field is backed by a list of report-comment lookups, owned
' by the parent collection when there is one and loaded once by LoadLookupsAsync. GetItemAsync
' fetches the record through the proxy and replaces the item model; SaveDataAsync wraps the proxy
' update in user-code hooks and then pushes the saved values to the sync store.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ReportDisciplineCommentViewModel
	Inherits ListModifyItemBaseViewModel

#Region "Public Properties"

	''' <summary>
	''' Is Nothing when the item was built without a collection, so code that uses it must check for
	''' that first; the setters check Attached before touching it.
	''' </summary>
	Public ReadOnly Property ParentCollection As ReportDisciplineCommentViewModelCollection
		Get
			Return DirectCast(Me.ParentListCollection, ReportDisciplineCommentViewModelCollection)
		End Get
	End Property

	''' <summary>
	''' Typed view of ItemModelBase. While it is Nothing, getters fall back to the lookup view model
	''' and setters do nothing at all.
	''' </summary>
	Public Property ItemModel As Models.ReportDisciplineCommentModel
		Get
			Return DirectCast(Me.ItemModelBase, Models.ReportDisciplineCommentModel)
		End Get
		Set(ByVal value As Models.ReportDisciplineCommentModel)
			Me.ItemModelBase = value
		End Set
	End Property

	<VSEditor("tblReportDisciplineComment", "Archive")>
	Public Property Archive As Boolean
		Get
			' Getter order is design mode, then loaded model, then lookup view model; Return
			' Nothing on a Boolean yields False.
			If Bootstrapper.IsDesignMode Then Return False
			If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Archive
			If (Me.LKReportDisciplineCommentViewModel IsNot Nothing) Then Return Me.LKReportDisciplineCommentViewModel.GetValue(Of Boolean)("Archive")
			Return Nothing
		End Get
		Set(ByVal Value As Boolean)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue = Me.ItemModel.Archive
				' Notifications fire only when ChangePropertyValue reports a real change, but the
				' model and item are marked modified on every assignment, even one with an
				' unchanged value.
				If Me.ChangePropertyValue(Me.ItemModel.Archive, Value, "Archive") Then
					RaisePropertyChanged("Archive")
				End If
				Me.ItemModel.MarkAsModified()

				' A detached item marks only itself as modified, so its parent collection is not
				' flagged dirty.
				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True

				' Receives the value captured before the change; the override below also raises
				' ReportCommentCategory_DisplayName.
				Me.PropertyModified("Archive", OldValue)
			End If
		End Set
	End Property
	Public ReadOnly Property Archive_Label As String
		Get
			Dim Result As String = ""
			' UserGetLabelDsc fills Result by reference when user code supplies a label; otherwise
			' the language string is used, with the English text as its default.
			If Not Me.UserGetLabelDsc("Archive", Result) Then Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
			Return Result
		End Get
	End Property
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			' User code decides first. Notspecified falls through to the view-mode rule, and any
			' other enum value hides the field.
			Select Case Me.UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Archive_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("Archive")
			' An empty user-defined tooltip means none was supplied, so the language string is
			' used instead.
			If Result = "" Then Result = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
			Return Result
		End Get
	End Property

	<VSEditor("tblReportDisciplineComment", "ReportComment")>
	Public Property ReportComment As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' A loaded model with no report comment returns Nothing here and does not fall through
			' to the lookup view model, which is read only when no model is loaded.
			If Me.ItemModel IsNot Nothing Then
				If Me.ItemModel.ReportComment.HasValue Then
					Return Me.ItemModel.ReportComment
				Else
					Return Nothing
				End If
			End If
			If (Me.LKReportDisciplineCommentViewModel IsNot Nothing) Then Return Me.LKReportDisciplineCommentViewModel.GetValue(Of Guid?)("ReportComment")
			Return Nothing
		End Get
		Set(ByVal Value As Guid?)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue = Me.ItemModel.ReportComment
				If Me.ChangePropertyValue(Me.ItemModel.ReportComment, Value, "ReportComment") Then
					RaisePropertyChanged("ReportComment")
					' Visibility depends on HasValue in DisplayOnly mode, and the selected lookup
					' entry follows this ID, so both bindings are refreshed together.
					RaisePropertyChanged("ReportComment_Visible")
					RaisePropertyChanged("ReportComment_ReportCommentLK")
				End If
				Me.ItemModel.MarkAsModified()

				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True

				Me.PropertyModified("ReportComment", OldValue)
			End If
		End Set
	End Property
	Public ReadOnly Property ReportComment_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportComment", Result) Then Result = XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
			Return Result
		End Get
	End Property

	''' <summary>
	''' Checkbox view over whether a report comment is set; it holds no state of its own.
	''' </summary>
	Public Property ReportComment_IsChecked As Boolean
		Get
			Return Me.ReportComment.HasValue
		End Get
		Set(ByVal Value As Boolean)
			Dim OldValue = Me.ReportComment.HasValue

			If Value = False Then
				' Clearing goes through the ReportComment setter, so the notifications and
				' modified flags from that setter apply here too.
				Me.ReportComment = Nothing
			Else
				' With no available entries, a message is shown and ReportComment stays unset. The
				' getter then still returns False, so the notification below makes the bound
				' checkbox clear again.
				If Me.AvailableReportCommentLK Is Nothing OrElse Me.AvailableReportCommentLK.Count = 0 Then
					Me.DisplayMessage("Select " & Me.ReportComment_Label, "No 'Report Comments' found. Please close this form and define at least one 'Report Comment' in order to select this option")
				Else
					' Picks the first available entry; for example, with three entries the one at
					' index 0 becomes the selection.
					Me.ReportComment_ReportCommentLK = Me.AvailableReportCommentLK(0)
					RaisePropertyChanged("ReportComment_ReportCommentLK")
				End If
			End If

			RaisePropertyChanged("ReportComment_IsChecked")
			RaisePropertyChanged("ReportComment_Visible")

			' The old value passed here is the earlier HasValue, not the earlier Guid.
			Me.PropertyModified("ReportComment_IsChecked", OldValue)
		End Set
	End Property

	Public ReadOnly Property ReportComment_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportComment")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						' In display-only mode an unset report comment hides the field instead of
						' showing an empty value.
						If Not Me.ReportComment.HasValue Then Return False
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ReportComment_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("ReportComment")
			If Result = "" Then Result = XperiosLanguage.GetLanguageString("ReportComment_ToolTip", "Enter Report Comment")
			Return Result
		End Get
	End Property

	<VSEditor("tblReportDisciplineComment", "ReportDiscipline")>
	Public Property ReportDiscipline As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ReportDiscipline
			If (Me.LKReportDisciplineCommentViewModel IsNot Nothing) Then Return Me.LKReportDisciplineCommentViewModel.GetValue(Of Guid)("ReportDiscipline")
			Return Nothing
		End Get
		Set(ByVal Value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue = Me.ItemModel.ReportDiscipline
				If Me.ChangePropertyValue(Me.ItemModel.ReportDiscipline, Value, "ReportDiscipline") Then
					RaisePropertyChanged("ReportDiscipline")
					' Also refreshes the bound discipline lookup selection so it follows the new
					' ID.
					RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
				End If
				Me.ItemModel.MarkAsModified()

				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True

				Me.PropertyModified("ReportDiscipline", OldValue)
			End If
		End Set
	End Property
	Public ReadOnly Property ReportDiscipline_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportDiscipline", Result) Then Result = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
			Return Result
		End Get
	End Property
	Public ReadOnly Property ReportDiscipline_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportDiscipline")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ReportDiscipline_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("ReportDiscipline")
			If Result = "" Then Result = XperiosLanguage.GetLanguageString("ReportDiscipline_ToolTip", "Enter Report Discipline")
			Return Result
		End Get
	End Property

	<VSEditor("tblReportDisciplineComment", "ReportDisciplineComment")>
	Public Property ReportDisciplineComment As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ReportDisciplineComment
			' This is the record's own ID; the lookup view model stores it under "ID", not under
			' the property name.
			If (Me.LKReportDisciplineCommentViewModel IsNot Nothing) Then Return Me.LKReportDisciplineCommentViewModel.GetValue(Of Guid)("ID")
			Return Nothing
		End Get
		Set(ByVal Value As Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue = Me.ItemModel.ReportDisciplineComment
				If Me.ChangePropertyValue(Me.ItemModel.ReportDisciplineComment, Value, "ReportDisciplineComment") Then
					RaisePropertyChanged("ReportDisciplineComment")
				End If
				Me.ItemModel.MarkAsModified()

				If Me.Attached Then Me.ParentCollection.Modified = True
				Me.Modified = True

				Me.PropertyModified("ReportDisciplineComment", OldValue)
			End If
		End Set
	End Property
	Public ReadOnly Property ReportDisciplineComment_Label As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportDisciplineComment", Result) Then Result = XperiosLanguage.GetLanguageString("ReportDisciplineComment", "Report Discipline Comment")
			Return Result
		End Get
	End Property
	Public ReadOnly Property ReportDisciplineComment_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportDisciplineComment")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ReportDisciplineComment_ToolTip As String
		Get
			Dim Result As String = Me.UserDefinedToolTip("ReportDisciplineComment")
			If Result = "" Then Result = XperiosLanguage.GetLanguageString("ReportDisciplineComment_ToolTip", "Enter Report Discipline Comment")
			Return Result
		End Get
	End Property

#End Region

#Region "Public Parent/Child Properties"
	''' <summary>
	''' Typed cast of LKViewModel. It holds whatever InitLookupViewModel or the constructor
	''' assigned, and it supplies field values when no item model is loaded.
	''' </summary>
	Public ReadOnly Property LKReportDisciplineCommentViewModel As LKReportDisciplineCommentViewModel
		Get
			Return DirectCast(Me.LKViewModel, LKReportDisciplineCommentViewModel)
		End Get
	End Property
#End Region

#Region "Constructor"
	Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
		Get
			' The root is found through the parent collection, so a standalone item has no root
			' view model.
			If Me.ParentCollection Is Nothing Then Return Nothing
			Return Me.ParentCollection.RootViewModel
		End Get
	End Property

	''' <summary>
	''' Links to the parent, model and lookup are set before attaching, and InitialiseViewModel runs
	''' last so that initialisation sees them all. Attach = True needs a non-null collection,
	''' because VmList is used without a null check.
	''' </summary>
	Public Sub New(ByVal ParentCollection As ReportDisciplineCommentViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel,
	Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)

		Me.ParentListCollection = ParentCollection
		Me.ParentViewModel = ParentCollection?.ParentViewModel

		Me.ItemModelBase = ItemModel

		Me.LKViewModel = LKViewModel

		Me.Attached = Attach
		Me.ComplexViewModel = ComplexViewModel
		If Attach Then
			Me.ParentCollection.VmList.Add(Me)
		End If

		Me.ItemTypeDsc = "ReportDisciplineComments"
		Call Me.InitialiseViewModel()
	End Sub

	Protected Overrides Sub InitLookupViewModel()
		' Replaces LKViewModel with a new lookup view model that wraps an empty lookup model.
		Dim Result = New LKReportDisciplineCommentViewModel()

		Result.LKReportDisciplineCommentModel = New Models.LKReportDisciplineCommentModel
		Me.LKViewModel = Result
	End Sub

#End Region

#Region "Lookups"
	''' <summary>
	''' Used only when there is no parent collection. With a parent, the getter returns the
	''' collection's shared list, so a value set here is stored but not read back.
	''' </summary>
	Private m_ReportCommentLK As List(Of LKReportCommentViewModel)
	Public Property ReportCommentLK As List(Of LKReportCommentViewModel)
		Get
			If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.ReportCommentLK
			Return m_ReportCommentLK
		End Get
		Set(ByVal value As List(Of LKReportCommentViewModel))
			' A real change raises ReportComment so bindings that depend on the lookup list
			' re-read it.
			If Me.ChangePropertyValue(m_ReportCommentLK, value, "") Then
				Me.RaisePropertyChanged("ReportComment")
			End If
		End Set
	End Property

	Private m_ReportComment_ReportCommentLK As LKReportCommentViewModel

	Public ReadOnly Property AvailableReportCommentLK As List(Of LKReportCommentViewModel)
		Get
			' A list from the GetAvailableLK hook wins and is copied with ToList. Otherwise
			' Nothing means the lookups are not loaded yet, and a loaded list is passed through
			' FilterLookup for this field.
			Dim AvailLKList = Me.GetAvailableLK(Of LKReportCommentViewModel)
			If AvailLKList IsNot Nothing Then Return AvailLKList.ToList
			If Me.ReportCommentLK Is Nothing Then Return Nothing
			Return Me.FilterLookup("ReportComment", Me.ReportCommentLK)
		End Get
	End Property

	<VSEditor("tblReportComment", "ReportCommentCategory")>
	Public ReadOnly Property [ReportComment_ReportCommentCategory] As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Gives the category of the selected comment entry, or Guid.Empty when no entry is
			' selected.
			Return If([ReportComment_ReportCommentLK]?.ReportCommentCategory, Guid.Empty)
		End Get
	End Property
	Public ReadOnly Property [ReportComment_ReportCommentCategory_Label] As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportComment_ReportCommentCategory", Result) Then Result = XperiosLanguage.GetLanguageString("ReportCommentCategory", "Report Comment Category")
			Return Result
		End Get
	End Property
	Public ReadOnly Property [ReportComment_ReportCommentCategory_Visible] As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportComment_ReportCommentCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblReportComment", "CommentText", MaxLength:=4000)>
	Public ReadOnly Property [ReportComment_CommentText] As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CommentText Value)"
			' Returns Nothing when no entry is selected. The DisplayOnly check below compares with
			' "", and in Visual Basic Nothing equals "", so the field is then hidden.
			Return [ReportComment_ReportCommentLK]?.CommentText
		End Get
	End Property
	Public ReadOnly Property [ReportComment_CommentText_Label] As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportComment_CommentText", Result) Then Result = XperiosLanguage.GetLanguageString("CommentText", "Comment Text")
			Return Result
		End Get
	End Property
	Public ReadOnly Property [ReportComment_CommentText_Visible] As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportComment_CommentText")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						If Me.ReportComment_CommentText = "" Then Return False
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblReportComment", "Position")>
	Public ReadOnly Property [ReportComment_Position] As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' With no entry selected, 0 is returned, which DisplayOnly
			' visibility treats as hidden.
			Return If([ReportComment_ReportCommentLK]?.Position, 0)
		End Get
	End Property
	Public ReadOnly Property [ReportComment_Position_Label] As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportComment_Position", Result) Then Result = XperiosLanguage.GetLanguageString("Position", "Position")
			Return Result
		End Get
	End Property
	Public ReadOnly Property [ReportComment_Position_Visible] As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportComment_Position")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						If Me.ReportComment_Position = 0 Then Return False
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property [ReportComment_Archive_Label] As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportComment_Archive", Result) Then Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
			Return Result
		End Get
	End Property
	Public ReadOnly Property [ReportComment_Archive_Visible] As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportComment_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property
	<VSEditor("tblReportCommentCategory", "CategoryDsc", MaxLength:=30)>
	Public ReadOnly Property ReportComment_Archive As Boolean
		Get
			' Reads False when no report comment entry is selected.
			Return If(ReportComment_ReportCommentLK?.Archive, False)
		End Get
	End Property
	Public ReadOnly Property [ReportComment_CategoryDsc] As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CategoryDsc Value)"
			Return [ReportComment_ReportCommentLK]?.CategoryDsc
		End Get
	End Property
	Public ReadOnly Property [ReportComment_CategoryDsc_Label] As String
		Get
			Dim Result As String = ""
			If Not Me.UserGetLabelDsc("ReportComment_CategoryDsc", Result) Then Result = XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
			Return Result
		End Get
	End Property
	Public ReadOnly Property [ReportComment_CategoryDsc_Visible] As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ReportComment_CategoryDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode() = TortenixCoreEnums.ModelViewMode.DisplayOnly Then
						' A Nothing category from an unselected entry compares equal to "" and so
						' hides the field in display-only mode.
						If Me.ReportComment_CategoryDsc = "" Then Return False
						Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
		' The base handling runs first; then every property change, whatever its name, refreshes
		' ReportCommentCategory_DisplayName.
		MyBase.PropertyModified(PropertyName, OldValue, SetModified)


		Me.RaisePropertyChanged("ReportCommentCategory_DisplayName")
	End Sub
#End Region
#Region "Protected Friend Model Properties"

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Makes no server call when a model is already present and returns a new reply context;
        ' otherwise it fetches with no dependants.
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await Me.GetItemAsync(0)
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current ID, which comes from the lookup view model while no item model is
        ' loaded.
        Return Await GetItemAsync(Me.ReportDisciplineComment, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before the update check and the fetch.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, the call returns a new reply without contacting the server.
        If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext
        ' Only a standalone item loads its own lookups; inside a collection the parent owns the
        ' report comment list.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim ServerResult = Await (New ReportDisciplineCommentProxy(UseMaster, False)).GetReportDisciplineCommentModelAsync(ID)
        If ServerResult.Success Then
            ' A successful call that returns no model becomes a failure with a not-found error,
            ' and the current ItemModel is kept.
            If ServerResult.Model Is Nothing Then
                ServerResult.ResultInformation = ""
                ServerResult.Success = False
                ServerResult.ErrorContext = New ErrorContext($"ReportDisciplineComment with ID {ID} not found", "", "")
                Return ServerResult.ToServerReplyContext()
            End If
            ' The new model is assigned before linked tables and the after-get hook run. Modified
            ' is cleared last, so anything those steps set does not leave the item dirty.
            Me.ItemModel = ServerResult.Model
            Await Me.LoadLinkedTablesAsync()

            Await Me.AfterGetItemAsync()
            Me.Modified = False
        End If
        Return ServerResult.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables exist for this record, so this returns a new reply right away.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a new reply right away because there are no linked tables to load.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		' Each stage stops the save on failure. For example, if the proxy update fails, that
		' failure is returned, Modified stays True and nothing is sent for sync.
		Dim ServerResult = Await Me.BeforeUpdateUserCodeAsync
		If Not ServerResult.Success Then Return ServerResult

		Dim DAO = New ReportDisciplineCommentProxy(UseMaster, False)
		ServerResult = Await DAO.UpdateReportDisciplineCommentModelAsync(Me.ItemModel)
		If Not ServerResult.Success Then Return ServerResult

		ServerResult = Await Me.AfterUpdateUserCodeAsync
		If Not ServerResult.Success Then Return ServerResult
		' Cleared only after the post-update user code succeeds.
		Me.Modified = False

		' Sync reuses the same proxy, and its outcome does not change the reply returned to the
		' caller.
		Await Me.UpdateLKDataAsync(DAO)
		Return ServerResult
	End Function

	Public Async Function UpdateLKDataAsync(ByVal ReportDisciplineCommentProxy As ReportDisciplineCommentProxy) As Task

		' Added or modified is checked before deleted. Only four fields are copied into a new
		' model for sync, a deletion sends just the ID, and an unchanged item sends nothing.
		If Me.ItemModel.WasAddedOrModified Then
			Dim Model = New Models.ReportDisciplineCommentModel With {
				.ReportDisciplineComment = Me.ReportDisciplineComment,
				.ReportDiscipline = Me.ReportDiscipline,
				.ReportComment = Me.ReportComment,
				.Archive = Me.Archive
			}
			Await ReportDisciplineCommentProxy.UpdateReportDisciplineCommentToSyncAsync(True, Model)

		ElseIf Me.ItemModel.WasDeleted Then
			Await ReportDisciplineCommentProxy.DeleteReportDisciplineCommentToSyncAsync(True, Me.ReportDisciplineComment)

		End If

	End Function



#End Region


	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' The flag is set before the first await, so a second call made while loading is under way
		' skips the load.
		If Not Me.LookupsLoaded Then
			Me.LookupsLoaded = True

			' ConfigureAwait(False) lets the rest of this method, including the property setters
			' and notifications, resume off the calling context.
			Dim LKModel = Await (New ReportCommentProxy(Me.UseMaster, False)).ReportCommentLookupAsync("").ConfigureAwait(False)
			Dim LKViewModelList = New List(Of LKReportCommentViewModel)()
			If LKModel.Success Then
				For Each ModelLK In LKModel.ModelList
					LKViewModelList.Add(New LKReportCommentViewModel() With {.LKReportCommentModel = ModelLK})
				Next
				Me.ReportCommentLK = LKViewModelList
			Else
				' A failed lookup call leaves an empty list rather than Nothing.
				' AvailableReportCommentLK then yields an empty filtered list, and checking
				' ReportComment_IsChecked shows the no-comments message.
				Me.ReportCommentLK = New List(Of LKReportCommentViewModel)
			End If

			Me.RaisePropertyChanged("AvailableReportCommentLK")
			Me.RaisePropertyChanged("ReportComment_DisplayName")
		End If
		' The completion hook runs on every call, even when the lookups were already loaded, and
		' the method always returns True.
		Await LoadLookupsCompletedAsync()
		Return True
	End Function

End Class
