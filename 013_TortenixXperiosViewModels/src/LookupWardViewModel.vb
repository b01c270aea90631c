' Ward lookups for the UI: a collection loads ward models through WardProxy, wraps each one in an
' item view model that points back to the collection, and exposes a filtered and capped sequence
' for binding. LoadLookupItemsAsync replaces VMLK, can auto-select the first filtered item, then
' announces VMFilteredLK, which is rebuilt on every read from LKFilter,
' XperiosViewModel.IncludeArchive and LookupTakeNo. Each item exposes ward fields with a per-field
' label, taken from user configuration or else from language strings, and a per-field visibility
' flag.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Public Class LKWardViewModelCollection
	Inherits LKBaseViewModelCollection

	''' <summary>
	''' Backing field for VMLK; the setter moves the CollectionChanged subscription whenever it is
	''' replaced.
	''' </summary>
	Private m_vmLK As ObservableCollection(Of LKWardViewModel)

	Public Sub New()
	End Sub

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKWardViewModel)
		Get

			' A 36-character filter with a hyphen at index 8 is read as Guid text and matched
			' exactly against ID.ToString. This branch applies neither the archive filter nor the
			' LookupTakeNo cap.
			If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
				Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
			Else
				Try
					If VMLK Is Nothing Then Return Nothing

					' When GetFilteredLKList yields Nothing, the code falls back to a
					' case-insensitive prefix match on WardDsc.
					Dim vmFiltered As IEnumerable(Of LKWardViewModel) = GetFilteredLKList()
					If vmFiltered IsNot Nothing Then
						If XperiosViewModel.IncludeArchive Then
							Return vmFiltered.Take(XperiosViewModel.LookupTakeNo)
						Else
							' Archived items are dropped before Take, so they never use up any of
							' the LookupTakeNo slots.
							Return vmFiltered.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					Else

						If XperiosViewModel.IncludeArchive Then
							' A filter of "no" matches "North Ward" but not "Upper North", because
							' this is StartsWith and not Contains.
							Return VMLK.Where(Function(x) x.WardDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
						Else
							Return VMLK.Where(Function(x) x.WardDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					End If

				Catch ex As Exception
					' Where and Take are deferred, so only exceptions raised while building the
					' query arrive here. Exceptions raised during enumeration reach whoever
					' enumerates.
					Return Nothing
				End Try
			End If

		End Get
	End Property

	Public Property VMLK As ObservableCollection(Of LKWardViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKWardViewModel))
			' The handler is detached from the outgoing collection so that it no longer calls
			' ListChanged after the swap.
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			m_vmLK = value
			If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			RaisePropertyChanged("VMLK")
		End Set
	End Property
	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' Looks up the item by ID; if there is no match, the null-conditional call does nothing.
		Dim lkItem = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
		lkItem?.LookupChanged("")
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim proxy As New WardProxy
		Dim response = Await proxy.WardLookupAsync(Predicate)
		' On failure an empty collection replaces the old one, so bound lists clear instead of
		' keeping stale items. The caller still receives the failed response.
		If Not response.Success Then
			VMLK = New ObservableCollection(Of LKWardViewModel)
		Else
			VMLK = New ObservableCollection(Of LKWardViewModel)
			For Each vm In response.ModelList
				' ParentCollection gives each item a back-reference to this collection.
				VMLK.Add(New LKWardViewModel With {.LKWardModel = vm, .ParentCollection = Me})

			Next
		End If

		If AutoSelect Then
			If VMLK.Count > 0 Then
				' An index of -1 asks for the first non-null item in the filtered sequence, not in
				' VMLK.
				Await SetSelectedAsync(-1)
			End If
		End If
		' VMFilteredLK has no setter, so a change must be raised explicitly after VMLK is
		' replaced.
		RaisePropertyChanged("VMFilteredLK")
		Return response
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

		If Index = -1 Then
			Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x IsNot Nothing).FirstOrDefault)
		Else
			' Index counts positions in the filtered sequence, not in VMLK.
			Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
		End If


	End Function

End Class

Public Class LKWardViewModel
	Inherits LKBaseViewModel
	Implements ILKWardViewModel


	''' <summary>
	''' Typed access to the model stored in the base LKBaseModel.
	''' </summary>
	Public Property LKWardModel As LKWardModel Implements ILKWardViewModel.LKWardModel
		Get
			Return LKBaseModel
		End Get
		Set(value As LKWardModel)
			LKBaseModel = value
			RaisePropertyChanged("LKWardModel")
		End Set
	End Property


	Public Overrides ReadOnly Property ID As Guid
		Get
			' In design mode, or when no model is loaded, the result is Guid.Empty.
			If Bootstrapper.IsDesignMode OrElse LKWardModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			Return LKWardModel.ID
		End Get
	End Property
	Public ReadOnly Property Ward_Label As String
		Get
			Dim returnLabel As String = ""

			' A user-configured label takes precedence; otherwise the language string is used,
			' with "Ward" as its default.
			If Not UserGetLabelDsc("Ward", returnLabel) Then
				returnLabel = XperiosLanguage.GetLanguageString("Ward", "Ward")
			End If

			Return returnLabel
		End Get
	End Property

	Public ReadOnly Property Ward_Visible As Boolean
		Get
			' Hide gives False, Show and Notspecified give True, and any other value gives False.
			Select Case UserCodeCheckVisibility("Ward")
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

	Public ReadOnly Property WardDsc As String Implements ILKWardViewModel.WardDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKWardModel Is Nothing Then Return "(WardDsc Value)"

			Return LKWardModel.WardDsc
		End Get
	End Property


	Public ReadOnly Property WardDsc_Label As String
		Get
			Dim returnLabel As String = ""

			If Not UserGetLabelDsc(NameOf(WardDsc), returnLabel) Then
				returnLabel = XperiosLanguage.GetLanguageString(NameOf(WardDsc), "Ward")
			End If

			Return returnLabel
		End Get
	End Property

	Public ReadOnly Property WardDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(WardDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' When the visibility is Notspecified, an empty description hides the field.
					If WardDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property

	Public ReadOnly Property LocalAuthority As Guid? Implements ILKWardViewModel.LocalAuthority
		Get
			If Bootstrapper.IsDesignMode OrElse LKWardModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Returns the model's value unchanged, or Nothing when it has no value.
			Return If(LKWardModel.LocalAuthority.HasValue, LKWardModel.LocalAuthority, Nothing)
		End Get
	End Property


	Public ReadOnly Property LocalAuthority_Label As String
		Get
			Dim returnLabel As String = ""

			If Not UserGetLabelDsc(NameOf(LocalAuthority), returnLabel) Then
				returnLabel = XperiosLanguage.GetLanguageString(NameOf(LocalAuthority), "Local Authority")
			End If

			Return returnLabel
		End Get
	End Property

	Public ReadOnly Property LocalAuthority_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(LocalAuthority))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If LocalAuthority Is Nothing Then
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
			' Returning Nothing from a Boolean property yields False.
			If Bootstrapper.IsDesignMode OrElse LKWardModel Is Nothing Then Return Nothing
			Return LKWardModel?.Archive
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim returnLabel As String = ""

			If Not UserGetLabelDsc(NameOf(Archive), returnLabel) Then
				returnLabel = XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
			End If

			Return returnLabel
		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Archive))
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

	Public Overrides ReadOnly Property DisplayName() As String
		Get
			Dim dn As String = GetDisplayName()
			' Falls back to WardDsc when GetDisplayName returns an empty string.
			If dn = "" Then
				dn = WardDsc
			End If
			Return dn
		End Get
	End Property


	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' The server is called only when no model is loaded yet. An already-loaded item returns a
		' new ServerReplyContext at once.
		If LKWardModel Is Nothing Then
			Dim proxy As New WardProxy
			Dim serverReply = Await proxy.WardLookupItemAsync(ID)
			' On failure the converted reply is returned and LKWardModel is left as Nothing.
			If Not serverReply.Success Then Return serverReply.ToServerReplyContext
			LKWardModel = serverReply.Model
		End If

		Return New ServerReplyContext
	End Function

End Class
