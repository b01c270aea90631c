' Lookup view models for campaigns: a collection loads campaign lookup models through
' CampaignProxy, wraps each in an LKCampaignViewModel linked back to the collection, and exposes a
' filtered, size-limited list for binding. Each load replaces VMLK outright, may auto-select a
' match for the current filter, and then announces VMFilteredLK, which is rebuilt on every read
' from VMLK, LKFilter and the archive and take settings. Item view models read their values from
' the model held in the base class, and resolve labels and visibility through user overrides with
' language-string fallbacks.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class LKCampaignViewModelCollection
	Inherits LKBaseViewModelCollection


	Public Property VMLK As ObservableCollection(Of LKCampaignViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKCampaignViewModel))
			' The handler is detached from the old list before the swap, so a list that has been
			' replaced no longer calls ListChanged on this collection.
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
			End If

			m_vmLK = value

			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
			End If

			RaisePropertyChanged("VMLK")
		End Set
	End Property
	Private m_vmLK As ObservableCollection(Of LKCampaignViewModel)

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		If Me.VMLK Is Nothing Then Return
		' Only the first item with this ID is refreshed; when the list is missing or nothing
		' matches, nothing happens.
		Dim lkvm = (From itm In Me.VMLK
				   Where itm.ID = ID).FirstOrDefault
		If lkvm IsNot Nothing Then lkvm.LookupChanged("")
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim proxy = New CampaignProxy()
		Dim context = Await proxy.CampaignLookupAsync(Predicate)

		If Not context.Success Then
			' On failure the list is still replaced with an empty collection, so bindings show no
			' items instead of the results of an earlier lookup.
			Me.VMLK = New ObservableCollection(Of LKCampaignViewModel)()
		Else
			Me.VMLK = New ObservableCollection(Of LKCampaignViewModel)()

			For Each modelitem In context.ModelList
				' ParentCollection links each item back to this collection.
				Me.VMLK.Add(New LKCampaignViewModel() With {.LKCampaignModel = CType(modelitem, LKCampaignModel), .ParentCollection = Me})
			Next

		End If
		If AutoSelect Then
			If Me.VMLK.Count > 0 Then
				' With an index of -1, SetSelectedAsync picks the first filtered item whose
				' description starts with the filter.
				Await SetSelectedAsync(-1)
			End If
		End If

		' VMFilteredLK has no backing field, so its change is raised here after VMLK has been
		' rebuilt.
		RaisePropertyChanged("VMFilteredLK")
		Return context
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
			' The prefix match ignores case, so a filter of "sum" matches "Summer Sale"; with no
			' match, Nothing is passed on.
			Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.CampaignDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).FirstOrDefault)
		Else
			Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
		End If

	End Function


	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCampaignViewModel)
		Get

			' A filter of 36 characters with a hyphen at offset 8 has the shape of GUID text; for
			' it, the prefix match runs on VMLK directly, without the archive rule or the take
			' limit.
			If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
				Return Me.VMLK.Where(Function(x) x.CampaignDsc.ToLower.StartsWith(Me.LKFilter.ToLower))

			End If
			Try
				If Me.VMLK Is Nothing Then Return Nothing

				Dim filteredlist = CType(Me.GetFilteredLKList(), IEnumerable(Of LKCampaignViewModel))


				If filteredlist IsNot Nothing Then
					If XperiosViewModel.IncludeArchive Then
						' Take keeps the first LookupTakeNo items in list order; with a limit of
						' 50 and 120 matches, only the first 50 are returned.
						Return filteredlist.Take(XperiosViewModel.LookupTakeNo)
					Else
						' Archived items are removed before Take, so the limit counts only
						' non-archived items.
						Return filteredlist.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
					End If
				Else
					If XperiosViewModel.IncludeArchive Then
						Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
					Else
						Return Me.VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
					End If
				End If

			Catch ex As Exception
				' Any error while filtering gives Nothing instead of throwing into the binding.
				Return Nothing
			End Try

		End Get
	End Property


End Class


Public Class LKCampaignViewModel
	Inherits LKBaseViewModel
	Implements ILKCampaignViewModel

	Public Property LKCampaignModel As LKCampaignModel Implements ILKCampaignViewModel.LKCampaignModel
		Get
			' The model is stored in the base class's LKBaseModel and cast back on read.
			Return MyBase.LKBaseModel
		End Get
		Set(value As LKCampaignModel)
			MyBase.LKBaseModel = value
			RaisePropertyChanged("LKCampaignModel")
		End Set
	End Property

	Public Overrides ReadOnly Property ID As Guid
		Get
			If Bootstrapper.IsDesignMode OrElse LKCampaignModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKCampaignModel.ID
			End If
		End Get
	End Property

	Public ReadOnly Property Campaign_Label As String
		Get
			Dim outstr As String = ""
			If Not Me.UserGetLabelDsc("Campaign", outstr) Then
				outstr = XperiosLanguage.GetLanguageString("Campaign", "Campaign")
			End If
			Return outstr
		End Get
	End Property

	Public ReadOnly Property Campaign_Visible As Boolean
		Get
			' Hide maps to False, Show and Notspecified map to True, and any other value maps to
			' False.
			Select Case Me.UserCodeCheckVisibility("Campaign")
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

	Public ReadOnly Property CampaignDsc As String Implements ILKCampaignViewModel.CampaignDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKCampaignModel Is Nothing Then
				Return "(CampaignDsc Value)"
			Else
				Return LKCampaignModel.CampaignDsc
			End If

		End Get
	End Property

	Public ReadOnly Property CampaignDsc_Label As String
		Get
			Dim outstr As String = ""
			If Not Me.UserGetLabelDsc("CampaignDsc", outstr) Then
				outstr = XperiosLanguage.GetLanguageString("CampaignDsc", "Campaign")
			End If
			Return outstr
		End Get
	End Property

	Public ReadOnly Property CampaignDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("CampaignDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no explicit setting, the field is hidden when the description is empty.
					If Me.CampaignDsc = "" Then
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
			If Bootstrapper.IsDesignMode OrElse LKCampaignModel Is Nothing Then
				Return False
			Else
				Return LKCampaignModel.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim outstr As String = ""
			If Not Me.UserGetLabelDsc("Archive", outstr) Then
				outstr = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return outstr
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Archive")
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

	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim dn As String = Me.GetDisplayName()
			' GetDisplayName takes precedence, and the campaign description is used only when it
			' returns an empty string.
			If dn = "" Then
				Return CampaignDsc
			Else
				Return dn
			End If
		End Get
	End Property

	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' When a model is already present, a new reply is returned without calling the server.
		If Me.LKCampaignModel IsNot Nothing Then Return New ServerReplyContext()
		Dim result = Await New CampaignProxy() _
		.CampaignLookupItemAsync(ID)

		' On failure the server reply is converted and returned, and LKCampaignModel is left
		' unchanged.
		If Not result.Success Then Return result.ToServerReplyContext()

		Me.LKCampaignModel = result.Model
		Return New ServerReplyContext()
	End Function

End Class
