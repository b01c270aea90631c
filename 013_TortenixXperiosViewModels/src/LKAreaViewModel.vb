' Backs an area lookup list. A collection view model loads area models through AreaProxy, wraps
' each one in an LKAreaViewModel that points back to the collection, and exposes a filtered,
' size-limited view for display and selection. Each item view model reads its values from the
' wrapped model and returns placeholder values in design mode or when no model is set. User
' settings drive each field's label and visibility, with language strings as the fallback for
' labels. LoadLookupItemsAsync must run before the filtered view or selection have data, because
' VMLK starts as Nothing.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Xperios Area ViewModel and Collection
''' </summary>
''' <remarks></remarks>
Public Class LKAreaViewModelCollection
	Inherits LKBaseViewModelCollection

	''' <summary>
	''' VMFilteredLK - <c>IEnumerable(Of LKAreaViewModel)</c>  <br/>
	''' Filtered lookup list
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKAreaViewModel)
		Get

			' A filter with the length of Guid text and a hyphen at its ninth character skips the
			' Try, the archive rule and the LookupTakeNo limit, and is matched only as a
			' case-insensitive prefix of AreaDsc.
			If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
				Return VMLK.Where(Function(x) x.AreaDsc.ToLower.StartsWith(LKFilter.ToLower))
			Else

				Try
					If VMLK Is Nothing Then
						Return Nothing
					End If
					' When the base class supplies a list, that list is used instead of the prefix
					' match on AreaDsc below; in both branches archived items are dropped unless
					' IncludeArchive is set.
					Dim fvlk As IEnumerable(Of LKAreaViewModel) = GetFilteredLKList()
					If fvlk IsNot Nothing Then
						If XperiosViewModel.IncludeArchive Then
							Return fvlk.Take(XperiosViewModel.LookupTakeNo)
						Else
							Return fvlk.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					Else
						If XperiosViewModel.IncludeArchive Then
							Return VMLK.Where(Function(x) x.AreaDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
						Else
							Return VMLK.Where(Function(x) x.AreaDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					End If
				Catch ex As Exception
					' Any exception while filtering yields Nothing instead of a sequence, so
					' callers must allow for Nothing.
					Return Nothing
				End Try


			End If
		End Get
	End Property

	Private m_vmLK As ObservableCollection(Of LKAreaViewModel)

	''' <summary>
	''' VMLK - <c>ObservableCollection(Of LKAreaViewModel)</c>  <br/>
	''' Default getters and setters
	''' </summary>
	''' <remarks></remarks>
	Public Property VMLK() As ObservableCollection(Of LKAreaViewModel)
		Get
			Return m_vmLK
		End Get
		Set(ByVal value As ObservableCollection(Of LKAreaViewModel))
			' The handler is moved from the old collection to the new one, so a collection that
			' has been replaced no longer raises events into this object.
			If Me.m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			m_vmLK = value
			If Me.m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			MyBase.RaisePropertyChanged("VMLK")
		End Set
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	''' <summary>
	''' RefreshModifiedItem implementation notifies the matching viewmodel that its lookup has changed
	''' </summary>
	''' <remarks></remarks>
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		If VMLK Is Nothing Then
			Exit Sub
		End If
		' Only the first item with a matching ID is notified; when no item matches, nothing
		' happens.
		Dim fvm = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
		If fvm Is Nothing Then
			Exit Sub
		End If
		fvm.LookupChanged("")
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim rpl = Await New Tortenix.Xperios.DataProxy.AreaProxy().AreaLookupAsync(Predicate)
		If rpl.Success = False Then
			' On failure the list is replaced with an empty collection rather than left unchanged,
			' so VMLK is never Nothing after a load and the failed reply still goes back to the
			' caller.
			VMLK = New ObservableCollection(Of LKAreaViewModel)
		Else
			VMLK = New ObservableCollection(Of LKAreaViewModel)
			For Each lki In rpl.ModelList
				' Setting ParentCollection gives each item a reference back to this collection.
				VMLK.Add(New LKAreaViewModel With {.LKAreaModel = lki, .ParentCollection = Me})
			Next
		End If
		If AutoSelect AndAlso VMLK.Count > 0 Then
			' Index -1 asks SetSelectedAsync for the item already flagged IsCurrent rather than
			' for a position.
			Await SetSelectedAsync(-1)
		End If
		' VMFilteredLK is computed from VMLK on each read, so bindings are told to read it again
		' after a load.
		RaisePropertyChanged("VMFilteredLK")
		Return rpl
	End Function
	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
			' If no filtered item has IsCurrent set, FirstOrDefault passes Nothing as the current
			' item.
			Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault)
		Else
			' The index counts within the filtered sequence, not within VMLK; in Visual Basic,
			' indexing an IEnumerable maps to ElementAtOrDefault, so an out-of-range index gives
			' Nothing.
			Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
		End If
	End Function
End Class
''' <summary>
''' ViewModel for LKAreaModel
''' </summary>
''' <remarks></remarks>
Public Class LKAreaViewModel
	Inherits LKBaseViewModel

	Implements ILKAreaViewModel

	''' <summary>
	''' LKAreaModel - <c>LKAreaModel</c>  <br/>
	''' Default getters and setters
	''' </summary>
	''' <remarks></remarks>
	Public Property LKAreaModel As LKAreaModel Implements ILKAreaViewModel.LKAreaModel
		Get
			' The model is stored in the base class's LKBaseModel. Setting it raises a change only
			' for LKAreaModel and not for AreaDsc, Archive or ID, which read from it.
			Return MyBase.LKBaseModel
		End Get
		Set(value As LKAreaModel)
			MyBase.LKBaseModel = value
			RaisePropertyChanged("LKAreaModel")
		End Set
	End Property

	'#ID
	Public Overrides ReadOnly Property ID As Guid
		Get
			' In design mode or when no model is loaded, a fixed placeholder ID is returned
			' instead of reading the model.
			If Bootstrapper.IsDesignMode OrElse LKAreaModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKAreaModel.ID
			End If
		End Get
	End Property

	Public ReadOnly Property Area_Label() As String
		Get
			Dim lbl As String = ""
			' A label defined in user settings wins; otherwise the language string is used, with
			' "Area" as its default text.
			If Not UserGetLabelDsc("Area", lbl) Then
				lbl = XperiosLanguage.GetLanguageString("Area", "Area")
			End If
			Return lbl
		End Get

	End Property
	Public ReadOnly Property Area_Visible() As Boolean
		Get
			' Hide maps to False, Show and Notspecified map to True, and any other code hides the
			' field.
			Dim i As Integer = UserCodeCheckVisibility("Area")
			Select Case i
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

	Public ReadOnly Property AreaDsc As String Implements ILKAreaViewModel.AreaDsc
		Get
			If Bootstrapper.IsDesignMode OrElse LKAreaModel Is Nothing Then
				Return "(AreaDsc Value)"
			Else
				Return LKAreaModel.AreaDsc
			End If
		End Get
	End Property
	Public ReadOnly Property AreaDsc_Label() As String
		Get
			Dim lbl As String = ""
			If Not UserGetLabelDsc("AreaDsc", lbl) Then
				lbl = XperiosLanguage.GetLanguageString("AreaDsc", "Area")
			End If
			Return lbl
		End Get

	End Property
	Public ReadOnly Property AreaDsc_Visible() As Boolean
		Get
			Dim i As Integer = UserCodeCheckVisibility("AreaDsc")
			Select Case i
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Unlike the other fields, AreaDsc is hidden under Notspecified when it has no
					' text.
					If AreaDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get

	End Property

	''' <summary>
	''' Archive - <c>Boolean</c>  <br/>
	''' Overrides property from base
	''' </summary>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			' A missing model counts as not archived, so the item stays in VMFilteredLK when
			' archived items are excluded.
			If Bootstrapper.IsDesignMode OrElse LKAreaModel Is Nothing Then
				Return False
			Else
				Return LKAreaModel.Archive
			End If
		End Get
	End Property
	Public ReadOnly Property Archive_Label() As String
		Get
			Dim lbl As String = ""
			If Not UserGetLabelDsc("Archive", lbl) Then
				lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return lbl
		End Get

	End Property
	Public ReadOnly Property Archive_Visible() As Boolean
		Get
			Dim i As Integer = UserCodeCheckVisibility("Archive")
			Select Case i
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
			Dim s = GetDisplayName()
			' When GetDisplayName returns no text, the description is shown instead.
			If s = "" Then
				Return AreaDsc
			Else
				Return s
			End If
		End Get
	End Property

	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' An item that already holds a model returns a new, empty reply without contacting the
		' server, and the ID argument is ignored.
		If LKAreaModel IsNot Nothing Then
			Return New ServerReplyContext
		End If
		Dim rpl = Await New Tortenix.Xperios.DataProxy.AreaProxy().AreaLookupItemAsync(ID)
		If rpl.Success = False Then
			' On failure the model stays unset and the proxy's reply is converted and passed back.
			Return rpl.ToServerReplyContext
		Else
			LKAreaModel = rpl.Model
		End If
		Return New ServerReplyContext
	End Function
End Class
