' Loads vision period lookup entries from the server through VisionPeriodProxy and wraps each one
' in an item view model. It then exposes a filtered list with a size cap for binding.
' LoadLookupItemsAsync replaces vmLK, raises a change notification for vmFilteredLK, and selects a
' default item through SetSelected(-1). vmFilteredLK prefers the list from GetFilteredLKList and
' otherwise matches LKFilter as a prefix of VisionPeriodDsc; archived entries are dropped unless
' IncludeArchive is set. Each item reads its values from its LKVisionPeriodModel, with
' placeholders in design mode or when no model is set, and resolves labels, formats and visibility
' through user overrides before defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Public Class LKVisionPeriodViewModelCollection
	Inherits LKBaseViewModelCollection

#Region " Properties "

	''' <summary>
	''' Gives Nothing when vmLK has not been loaded and also when anything inside the filtering
	''' throws, so callers receive Nothing rather than an exception.
	''' </summary>
	Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionPeriodViewModel)
		Get

			If vmLK Is Nothing Then

				Return Nothing

			End If

			Try



				' A list from GetFilteredLKList takes precedence over the LKFilter prefix match;
				' only the archive filter and the LookupTakeNo cap are applied to it.
				Dim list As IEnumerable(Of LKVisionPeriodViewModel) = GetFilteredLKList()
				If list IsNot Nothing Then
					If EnsembleViewModel.IncludeArchive Then

						Return list.Take(EnsembleViewModel.LookupTakeNo)

					Else

						Return list.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)

					End If

				End If


				'Return All Items that start with the LKFilter
				If EnsembleViewModel.IncludeArchive Then

					' Both sides are lowercased, so the prefix match ignores case: a filter of
					' "q1" matches "Q1 Review". An empty LKFilter matches every item, because
					' StartsWith("") is always true.
					Return vmLK.Where(Function(x) x.VisionPeriodDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)

				Else

					Return vmLK.Where(Function(x) x.VisionPeriodDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)

				End If


			Catch ex As Exception

				Return Nothing

			End Try

		End Get
	End Property

	Private m_vmLK As ObservableCollection(Of LKVisionPeriodViewModel)

	''' <summary>
	''' The setter moves the CollectionChanged subscription from the old collection to the new one,
	''' so a replaced collection no longer calls ListChanged on this instance.
	''' </summary>
	Public Property vmLK As ObservableCollection(Of LKVisionPeriodViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKVisionPeriodViewModel))
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			m_vmLK = value
			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			RaisePropertyChanged("vmLK")
		End Set
	End Property

	''' <summary>
	''' Empty handler: changes to the contents of vmLK trigger nothing here, and vmFilteredLK is
	''' only re-notified by explicit RaisePropertyChanged calls.
	''' </summary>
	Private Sub ListChanged(sender As Object, e As EventArgs)


	End Sub
#End Region

#Region " Public Methods "

	''' <summary>
	''' Index is a position within vmFilteredLK, not within vmLK. An Index of -1 selects the first
	''' item that has ShowItem set and is not archived, or Nothing if no item qualifies.
	''' </summary>
	Public Sub SetSelected(Index As Integer)

		If Index = -1 Then
			CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
			Exit Sub
		End If

		CurrentLKModel = vmFilteredLK(Index)

	End Sub


#End Region

	''' <summary>
	''' Searches the full vmLK rather than the filtered view, so an item hidden by the filter or the
	''' take limit can still be refreshed by its ID.
	''' </summary>
	Public Overrides Sub RefreshModifiedItem(ID As Guid)

		vmLK.Where(Function(LK As LKVisionPeriodViewModel) LK.ID = ID).FirstOrDefault.LookupChanged("")

	End Sub

	''' <summary>
	''' Predicate and UseMaster are passed straight to the proxy. The reply is returned whether it
	''' succeeded or not, so the caller must check Success itself.
	''' </summary>
	<DebuggerStepThrough>
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

		'Do the call to get the data
		Dim proxy As New VisionPeriodProxy

		'Get the Lookup items we want to display
		Dim replyCtx As ServerLKModelListReplyContext(Of LKVisionPeriodModel) = Await proxy.VisionPeriodLookupAsync(Predicate, UseMaster)

		'Successful get the items
		If replyCtx.Success = False Then

			' On failure vmLK becomes an empty collection rather than staying as it was. This
			' keeps vmLK non-Nothing for vmFilteredLK and for the Count check below.
			vmLK = New ObservableCollection(Of LKVisionPeriodViewModel)

		Else

			vmLK = New ObservableCollection(Of LKVisionPeriodViewModel)

			For Each model As LKVisionPeriodModel In replyCtx.ModelList

				' ParentCollection links each item back to this collection.
				Dim vmLKVisionPeriod As New LKVisionPeriodViewModel With {
					.LKVisionPeriodModel = model,
					.ParentCollection = Me
				}

				vmLK.Add(vmLKVisionPeriod)

			Next

		End If

		' The vmLK setter only raises "vmLK", so bindings to the filtered view need this separate
		' notification to re-read it.
		RaisePropertyChanged("vmFilteredLK")

		' Selection is skipped for an empty result, so CurrentLKModel keeps its previous value in
		' that case.
		If vmLK.Count > 0 Then

			SetSelected(-1)

		End If

		Return replyCtx

	End Function

End Class

''' <summary>
''' Wraps one LKVisionPeriodModel and exposes its fields together with label, formatting and
''' visibility properties for each of them.
''' </summary>
Public Class LKVisionPeriodViewModel
	Inherits LKBaseViewModel
	Implements ILKVisionPeriodViewModel

#Region " DataItems "

	Public Property LKVisionPeriodModel As LKVisionPeriodModel Implements ILKVisionPeriodViewModel.LKVisionPeriodModel

#End Region

#Region " Properties "

	''' <summary>
	''' Items without a model, and all items in design mode, share this same ID.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get

			If Bootstrapper.isDesignMode = True OrElse LKVisionPeriodModel Is Nothing Then


				Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			Else


				Return LKVisionPeriodModel.ID


			End If

		End Get
	End Property


	''' <summary>
	''' UserGetLabelDsc fills label when a user override exists; otherwise the language string is
	''' used, with an English default.
	''' </summary>
	Public ReadOnly Property VisionPeriod_Label As String
		Get

			Dim label As String = ""
			If UserGetLabelDsc("VisionPeriod", label) = False Then

				'Get the Default from Language
				label = Language.GetLanguageString("VisionPeriod", "Vision Period")

			End If

			Return label

		End Get
	End Property

	''' <summary>
	''' Both TrueProperty and TrueComputed show the field unconditionally here; DoesNotExist and any
	''' other value hide it.
	''' </summary>
	Public ReadOnly Property VisionPeriod_Visible As Boolean
		Get

			'Check the visibility of this property based on value
			Select Case UserCodeCheckVisibility("VisionPeriod")

				Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist

					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueProperty

					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueComputed

					Return True

				Case Else

					Return False

			End Select

		End Get
	End Property


	Public ReadOnly Property VisionPeriodDsc As String Implements ILKVisionPeriodViewModel.VisionPeriodDsc
		Get


			If Bootstrapper.isDesignMode = True OrElse LKVisionPeriodModel Is Nothing Then

				Return "(VisionPeriodDsc Value)"

			Else


				Return LKVisionPeriodModel.VisionPeriodDsc


			End If

		End Get
	End Property

	Public ReadOnly Property VisionPeriodDsc_Label As String
		Get

			Dim label As String = ""
			If UserGetLabelDsc("VisionPeriodDsc", label) = False Then

				'Get the Default from Language
				label = Language.GetLanguageString("VisionPeriodDsc", "Vision Period")

			End If

			Return label

		End Get
	End Property

	Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
		Get

			'Check the visibility of this property based on value
			Select Case UserCodeCheckVisibility("VisionPeriodDsc")

				Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist

					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueProperty

					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueComputed

					' With computed visibility the field is hidden when the description is empty.
					' In VB, a Nothing string also compares equal to "", so it is hidden too.
					If VisionPeriodDsc = "" = True Then
						Return False
					End If

					Return True

				Case Else

					Return False

			End Select

		End Get
	End Property

	Public ReadOnly Property FromDate As Date Implements ILKVisionPeriodViewModel.FromDate
		Get


			If Bootstrapper.isDesignMode = True OrElse LKVisionPeriodModel Is Nothing Then

				' The string is implicitly converted to a Date as a design-time placeholder.
				Return "01-Jan-2000"

			Else


				Return LKVisionPeriodModel.FromDate


			End If

		End Get
	End Property

	Public ReadOnly Property FromDate_Formatted As String
		Get

			Dim formattedValue As String = ""
			' Without a user format, the default gives a two-digit day, the abbreviated month name
			' in the current UI culture and a two-digit year.
			If UserGetFormattedValue("FromDate", formattedValue) = False Then

				'Get the Default Date Format
				formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)

			End If

			Return formattedValue

		End Get
	End Property

	Public ReadOnly Property FromDate_Label As String
		Get

			Dim label As String = ""
			If UserGetLabelDsc("FromDate", label) = False Then

				'Get the Default from Language
				label = Language.GetLanguageString("FromDate", "From Date")

			End If

			Return label

		End Get
	End Property

	Public ReadOnly Property FromDate_Visible As Boolean
		Get

			'Check the visibility of this property based on value
			Select Case UserCodeCheckVisibility("FromDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist

					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueProperty

					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueComputed

					' Date.MinValue is treated as an unset date, so computed visibility hides it.
					If FromDate = Date.MinValue = True Then
						Return False
					End If

					Return True

				Case Else

					Return False

			End Select

		End Get
	End Property

	Public ReadOnly Property ToDate As Date Implements ILKVisionPeriodViewModel.ToDate
		Get


			If Bootstrapper.isDesignMode = True OrElse LKVisionPeriodModel Is Nothing Then

				Return "01-Jan-2000"

			Else


				Return LKVisionPeriodModel.ToDate


			End If

		End Get
	End Property

	Public ReadOnly Property ToDate_Formatted As String
		Get

			Dim formattedValue As String = ""
			If UserGetFormattedValue("ToDate", formattedValue) = False Then

				'Get the Default Date Format
				formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)

			End If

			Return formattedValue

		End Get
	End Property

	Public ReadOnly Property ToDate_Label As String
		Get

			Dim label As String = ""
			If UserGetLabelDsc("ToDate", label) = False Then

				'Get the Default from Language
				label = Language.GetLanguageString("ToDate", "To Date")

			End If

			Return label

		End Get
	End Property

	Public ReadOnly Property ToDate_Visible As Boolean
		Get

			'Check the visibility of this property based on value
			Select Case UserCodeCheckVisibility("ToDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist

					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueProperty

					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueComputed

					' As with FromDate, an unset ToDate of Date.MinValue is hidden under computed
					' visibility.
					If ToDate = Date.MinValue = True Then
						Return False
					End If

					Return True

				Case Else

					Return False

			End Select

		End Get
	End Property

	Public ReadOnly Property Focus As String Implements ILKVisionPeriodViewModel.Focus
		Get


			If Bootstrapper.isDesignMode = True OrElse LKVisionPeriodModel Is Nothing Then

				Return "(Focus Value)"

			Else


				Return LKVisionPeriodModel.Focus


			End If

		End Get
	End Property

	Public ReadOnly Property Focus_Label As String
		Get

			Dim label As String = ""
			If UserGetLabelDsc("Focus", label) = False Then

				'Get the Default from Language
				label = Language.GetLanguageString("Focus", "Focus")

			End If

			Return label

		End Get
	End Property

	Public ReadOnly Property Focus_Visible As Boolean
		Get

			'Check the visibility of this property based on value
			Select Case UserCodeCheckVisibility("Focus")

				Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist

					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueProperty

					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueComputed

					' Computed visibility hides an empty or Nothing Focus.
					If Focus = "" = True Then
						Return False
					End If

					Return True

				Case Else

					Return False

			End Select

		End Get
	End Property

	''' <summary>
	''' Reports False without a model or in design mode, so such items always pass the non-archive
	''' filters in the collection.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get


			If Bootstrapper.isDesignMode = True OrElse LKVisionPeriodModel Is Nothing Then

				Return False

			Else


				Return LKVisionPeriodModel.Archive


			End If

		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get

			Dim label As String = ""
			If UserGetLabelDsc("Archive", label) = False Then

				'Get the Default from Language
				label = Language.GetLanguageString("Archive", "Archive")

			End If

			Return label

		End Get
	End Property

	Public ReadOnly Property Archive_Visible As Boolean
		Get

			'Check the visibility of this property based on value
			Select Case UserCodeCheckVisibility("Archive")

				Case TortenixCoreEnums.CheckVisibilityEnum.DoesNotExist

					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueProperty

					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.TrueComputed

					Return True

				Case Else

					Return False

			End Select

		End Get
	End Property


#End Region

#Region " LK specific Functions "

	''' <summary>
	''' When GetAbbrv yields nothing, the abbreviation is derived from DisplayName, which in turn
	''' falls back to VisionPeriodDsc.
	''' </summary>
	Public Overrides ReadOnly Property AbbrvDsc As String
		Get

			Dim abbvDsc As String = GetAbbrv()

			If abbvDsc = "" Then

				abbvDsc = CoreFunctions.GetAbbreviation(DisplayName)

			End If

			Return abbvDsc

		End Get
	End Property

	''' <summary>
	''' The name from GetDisplayName wins when it is not empty; VisionPeriodDsc is only the
	''' fallback.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get

			Dim name As String = GetDisplayName()

			If name = "" Then

				name = VisionPeriodDsc

			End If

			Return name

		End Get
	End Property

	''' <summary>
	''' Fetches a single item by ID, passing False as the second proxy argument. On failure the
	''' converted reply is returned and the current model is kept. On success the model is replaced
	''' and a fresh ServerReplyContext is returned, without any property change notification.
	''' </summary>
	<DebuggerStepThrough>
	Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

		Dim proxy As New VisionPeriodProxy

		'Get the actual VisionPeriod model from the DAL
		Dim replyCtx As ServerLKModelReplyContext(Of LKVisionPeriodModel) = Await proxy.VisionPeriodLookupItemAsync(ID, False)

		'Successful get the item?
		If replyCtx.Success = False Then

			Return replyCtx.ToServerReplyContext

		End If

		LKVisionPeriodModel = replyCtx.Model

		Return New ServerReplyContext

	End Function

#End Region

End Class
