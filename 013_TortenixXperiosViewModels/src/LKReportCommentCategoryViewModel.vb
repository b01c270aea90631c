' Builds a bindable lookup list of report comment categories and the item view model that wraps
' each category model. LoadLookupItemsAsync fetches models through the proxy. It wraps each one in
' an item view model that points back to this collection, replaces VMLK, and then announces
' VMFilteredLK. VMFilteredLK is computed on every read: it narrows VMLK by ID text, by the base
' filter or by a description prefix, hides archived items unless archives are included, and caps
' the count. Item view models fall back to placeholder values in design mode or when no model is
' attached.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Public Class LKReportCommentCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportCommentCategoryViewModel)
		Get
			' A 36-character filter with a hyphen at index 8 has the shape of a hyphenated GUID
			' string. It is matched case-insensitively against the start of each ID, with no
			' archive filter and no LookupTakeNo cap.
			If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
				Return VMLK.Where(Function(x) x.ID.ToString().ToLower.StartsWith(LKFilter.ToLower))
			Else
				Try
					If VMLK Is Nothing Then Return Nothing
					' The base-class filtered list takes precedence over the local match. Only
					' when it returns Nothing is the local description-prefix match used.
					Dim filtered As IEnumerable(Of LKReportCommentCategoryViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKReportCommentCategoryViewModel))
					If filtered IsNot Nothing Then
						If XperiosViewModel.IncludeArchive Then
							Return filtered.Take(XperiosViewModel.LookupTakeNo)
						Else
							' Archived items are removed before Take, so the cap counts only the
							' items that remain visible.
							Return filtered.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					Else
						If XperiosViewModel.IncludeArchive Then
							Return VMLK.Where(Function(x) x.CategoryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
						Else
							Return VMLK.Where(Function(x) x.CategoryDsc.ToLower.StartsWith(LKFilter.ToLower) And x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					End If
				Catch ex As Exception
					Return Nothing
				End Try
			End If
		End Get
	End Property

	Private m_vmLK As ObservableCollection(Of LKReportCommentCategoryViewModel)
	Public Property VMLK As ObservableCollection(Of LKReportCommentCategoryViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKReportCommentCategoryViewModel))
			' The handler is detached from the outgoing collection before replacement, so a
			' discarded list no longer raises events into this instance.
			If (m_vmLK IsNot Nothing) Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If

			m_vmLK = value

			If (m_vmLK IsNot Nothing) Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If

			RaisePropertyChanged("VMLK")

		End Set
	End Property
	Private Sub ListChanged(sender As Object, e As EventArgs)

	End Sub

	''' <summary>
	''' The null-conditional makes this a no-op when no item has the given ID.
	''' </summary>
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
	End Sub


	''' <summary>
	''' Each call replaces VMLK with a new collection, which is left empty when the proxy reports
	''' failure. The reply is returned either way, so the caller can inspect Success.
	''' </summary>
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim result = Await New ReportCommentCategoryProxy().ReportCommentCategoryLookupAsync(Predicate)

		If result.Success = False Then
			VMLK = New ObservableCollection(Of LKReportCommentCategoryViewModel)
		Else
			VMLK = New ObservableCollection(Of LKReportCommentCategoryViewModel)
			For Each itm In result.ModelList
				VMLK.Add(New LKReportCommentCategoryViewModel With {.LKReportCommentCategoryModel = itm, .ParentCollection = Me})
			Next
		End If
		' Only an attempt to restore the current selection is made here; nothing is selected by
		' position.
		If AutoSelect AndAlso VMLK.Count > 0 Then
			Await SetSelectedAsync(-1)
		End If
		' VMFilteredLK has no backing field, so bound views refresh only when it is announced
		' after each load.
		RaisePropertyChanged("VMFilteredLK")
		Return result
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		Try
			' Index -1 reselects the filtered item whose ID equals CurrentLKModel's ID. With no
			' current model, the If(...,False) turns the Nothing comparison into False, so Nothing
			' is passed on. Any other index is positional, and out-of-range errors are swallowed
			' by the empty Catch.
			If Index = -1 Then
				Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault())
			Else
				Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
			End If
		Catch ex As Exception
		End Try
	End Function
End Class

Public Class LKReportCommentCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKReportCommentCategoryViewModel

	Public Property LKReportCommentCategoryModel As LKReportCommentCategoryModel Implements ILKReportCommentCategoryViewModel.LKReportCommentCategoryModel
		Get
			' The typed model is stored in the base LKBaseModel and cast back on each read.
			Return CType(LKBaseModel, LKReportCommentCategoryModel)
		End Get
		Set(value As LKReportCommentCategoryModel)
			LKBaseModel = value
			RaisePropertyChanged("LKReportCommentCategoryModel")
		End Set
	End Property

	Public Overrides ReadOnly Property ID As Guid
		Get
			' In design mode, or when no model is attached, the ID is the empty GUID.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKReportCommentCategoryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKReportCommentCategoryModel.ID
		End Get
	End Property

	Public ReadOnly Property ReportCommentCategory_Label As String
		Get
			Dim strLabel As String = ""
			' A user-defined label overrides the language string, whose second argument is the
			' default text.
			If UserGetLabelDsc("ReportCommentCategory", strLabel) = False Then
				Return XperiosLanguage.GetLanguageString("ReportCommentCategory", "Report Comment Category")
			Else
				Return strLabel
			End If
		End Get
	End Property
	Public ReadOnly Property ReportCommentCategory_Visible As Boolean
		Get
			' Show and Notspecified display the field, while Hide and any other value hide it.
			Select Case UserCodeCheckVisibility("ReportCommentCategory")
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

	Public ReadOnly Property CategoryDsc As String Implements ILKReportCommentCategoryViewModel.CategoryDsc
		Get
			If Bootstrapper.IsDesignMode Then Return "(CategoryDsc Value)"
			If LKReportCommentCategoryModel Is Nothing Then Return "(CategoryDsc Value)"

			Return LKReportCommentCategoryModel.CategoryDsc
		End Get
	End Property
	Public ReadOnly Property CategoryDsc_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("CategoryDsc", strLabel) = False Then
				Return XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
			Else
				Return strLabel
			End If
		End Get
	End Property
	Public ReadOnly Property CategoryDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CategoryDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Unlike the other fields, Notspecified hides the field when the description
					' is empty. With no model attached, the placeholder text is non-empty, so the
					' field still shows.
					If Me.CategoryDsc = "" Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If LKReportCommentCategoryModel Is Nothing Then Return False
			Return LKReportCommentCategoryModel.Archive
		End Get
	End Property
	Public ReadOnly Property Archive_Label As String
		Get
			Dim strLabel As String = ""
			If UserGetLabelDsc("Archive", strLabel) = False Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			Else
				Return strLabel
			End If
		End Get
	End Property
	Public ReadOnly Property Archive_Visible As Boolean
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
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim strDisplayName = GetDisplayName()
			' The description is used when GetDisplayName returns an empty string.
			If strDisplayName = "" Then strDisplayName = Me.CategoryDsc
			Return strDisplayName
		End Get
	End Property

	''' <summary>
	''' The proxy is called only when no model is attached, so an already-loaded item ignores ID. On
	''' a failed fetch the model stays Nothing and the failure reply is returned. Otherwise a new
	''' default ServerReplyContext is returned.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If LKReportCommentCategoryModel Is Nothing Then
			Dim Data = Await New ReportCommentCategoryProxy().ReportCommentCategoryLookupItemAsync(ID)
			If Data.Success = False Then
				Return Data.ToServerReplyContext
			End If
			LKReportCommentCategoryModel = Data.Model
		End If
		Return New ServerReplyContext()
	End Function

End Class
