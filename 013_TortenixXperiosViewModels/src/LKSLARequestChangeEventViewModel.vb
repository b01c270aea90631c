' Loads a lookup list of SLA request change events through a data proxy, wraps each model in an
' item view model, and exposes the list, a filtered view of it and the current selection to bound
' views. The collection owns the list, rebinds its change handler whenever the list is replaced,
' and raises a change for VMFilteredLK after every load so bindings re-read the computed view.
' Each item view model reads its fields from a model held by the base class, returning fixed
' placeholders in design mode or when no model is set. Each field also has a label, a visibility
' flag and sometimes a formatted text, and each of these consults user-level overrides from the
' base class first. An item can also fetch its own model from the server by ID.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKSLARequestChangeEventViewModelCollection
	Inherits LKBaseViewModelCollection

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSLARequestChangeEventViewModel)
		Get
			' Filter text shaped like a GUID is matched exactly against item IDs instead of going
			' through text filtering; for example "3f2504e0-4f89-11d3-9a0c-0305e82c3301" has
			' length 36 and a dash at index 8.
			If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
				Dim filterID As Guid
				' Text that passes the shape check but does not parse as a GUID yields Nothing,
				' not a fallback to text filtering.
				If Not Guid.TryParse(LKFilter, filterID) Then Return Nothing
				Return VMLK.Where(Function(x) x.ID = filterID)
			Else
				Try
					If VMLK Is Nothing Then
						Return Nothing
					End If
					' A Nothing result from the base filter means no filter applies, so the whole
					' list is returned below.
					Dim retval As IEnumerable(Of LKSLARequestChangeEventViewModel) = GetFilteredLKList()
					If retval Is Nothing Then
						Return VMLK
					End If

					Return retval
				Catch ex As Exception
					Return Nothing
				End Try
			End If
		End Get
	End Property

	''' <summary>
	''' Backing field for VMLK; the setter moves the CollectionChanged subscription from the old
	''' collection to the new one, so a replaced collection no longer calls back into this object.
	''' </summary>
	Private m_vmLK As ObservableCollection(Of LKSLARequestChangeEventViewModel)
	Public Property VMLK As ObservableCollection(Of LKSLARequestChangeEventViewModel)
		Set
			If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			m_vmLK = Value
			If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			RaisePropertyChanged("VMLK")
		End Set
		Get
			Return m_vmLK
		End Get
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	''' <summary>
	''' Finds the first item with the given ID and has it raise its lookup change notifications; if
	''' no item matches, nothing happens.
	''' </summary>
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		Dim ofi As LKSLARequestChangeEventViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
		If ofi IsNot Nothing Then ofi.LookupChanged("")
	End Sub


	''' <summary>
	''' The predicate is passed unchanged to the proxy, and the reply is returned so the caller can
	''' inspect Success.
	''' </summary>
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim proxy As New DataProxy.SLARequestChangeEventProxy
		Dim reply As ServerLKModelListReplyContext(Of Models.LKSLARequestChangeEventModel) = Await proxy.SLARequestChangeEventLookupAsync(Predicate)

		If Not reply.Success Then
			' A failed reply still replaces the list with an empty one, so items from an earlier
			' load do not stay visible.
			VMLK = New ObservableCollection(Of LKSLARequestChangeEventViewModel)
		Else
			VMLK = New ObservableCollection(Of LKSLARequestChangeEventViewModel)
			For Each model As Models.LKSLARequestChangeEventModel In reply.ModelList
				Dim vm As New LKSLARequestChangeEventViewModel With {
				.LKSLARequestChangeEventModel = model, .ParentCollection = Me}
				VMLK.Add(vm)
			Next
		End If

		If AutoSelect Then
			' Auto-selection happens only when at least one item was loaded, and it picks the
			' first shown, non-archived item.
			If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
		End If

		' VMFilteredLK is computed on read and has no notification of its own, so it must be
		' announced after VMLK is replaced.
		RaisePropertyChanged("VMFilteredLK")
		Return reply
	End Function

	''' <summary>
	''' An index of -1 selects the first item whose ShowItem is True and Archive is False, or
	''' Nothing if there is none; any other index is a position in the filtered sequence, not in
	''' VMLK.
	''' </summary>
	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
			Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
		Else
			Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
		End If
	End Function

End Class

''' <summary>
'''SLARequest Change Event Class 
''' </summary>
Public Class LKSLARequestChangeEventViewModel
	Inherits LKBaseViewModel
	Implements ILKSLARequestChangeEventViewModel
	#Region "Model"

	''' <summary>
	''' LKSLARequestChangeEventModel property
	''' </summary>
	''' <value>LKBaseModel as Models.LKSLARequestChangeEventModel</value>
	''' <returns>LKSLARequestChangeEventModel as Models.LKSLARequestChangeEventModel </returns>
	Public Overloads Property LKSLARequestChangeEventModel As Models.LKSLARequestChangeEventModel Implements ILKSLARequestChangeEventViewModel.LKSLARequestChangeEventModel
		Set(value As Models.LKSLARequestChangeEventModel)
			' The model is stored in the base class field, and the getter below casts it back to
			' the specific model type.
			LKBaseModel = value
			RaisePropertyChanged("LKSLARequestChangeEventModel")
		End Set
		Get
			Return CType(LKBaseModel, Models.LKSLARequestChangeEventModel)
		End Get
	End Property

	#End Region

	#Region "ID Field"

	''' <summary>
	'''ID uses Model
	''' </summary>
	''' <returns>The ID of type Guid</returns>
	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode and a missing model both return the same fixed GUID, so the designer and
			' unloaded items never touch the model.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKSLARequestChangeEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			Return LKSLARequestChangeEventModel.ID
		End Get
	End Property

	' '''<summary>
	''' Label for Field SLARequestEvent
	''' </summary>
	''' <value>Returns the text value in French/English depending on user selection</value>
	Public ReadOnly Property SLARequestEvent_Label As String
		Get
			Dim retval As String = ""
			' UserGetLabelDsc fills retval and returns True when a user-specific label exists;
			' otherwise the language lookup is keyed by field name, with the English text as
			' fallback.
			If Not UserGetLabelDsc("SLARequestEvent", retval) Then retval = XperiosLanguage.GetLanguageString("SLARequestEvent", "SLARequest Event")
			Return retval
		End Get
	End Property

	Public ReadOnly Property SLARequestEvent_Visible As Boolean
		Get
			' Hide gives False, Show and Notspecified give True, and any other enum value gives
			' False.
			Select Case UserCodeCheckVisibility("SLARequestEvent")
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

	#End Region

	#Region "SLARequestChange Field"

	''' <summary>
	'''SLARequestChange uses Model
	''' </summary>
	''' <returns>The SLARequestChange of type Guid</returns>
	Public ReadOnly Property SLARequestChange As Guid Implements ILKSLARequestChangeEventViewModel.SLARequestChange
		Get
			' Uses the same placeholder rule as ID.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKSLARequestChangeEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			Return LKSLARequestChangeEventModel.SLARequestChange
		End Get
	End Property

	' '''<summary>
	''' Label for Field SLARequestChange
	''' </summary>
	''' <value>Returns the text value in French/English depending on user selection</value>
	Public ReadOnly Property SLARequestChange_Label As String
		Get
			Dim retval As String = ""
			If Not UserGetLabelDsc("SLARequestChange", retval) Then retval = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
			Return retval
		End Get
	End Property

	Public ReadOnly Property SLARequestChange_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SLARequestChange")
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

	#End Region

	#Region "ContactID Field"

	''' <summary>
	'''ContactID uses Model
	''' </summary>
	''' <returns>The ContactID of type Guid</returns>
	Public ReadOnly Property ContactID As Guid Implements ILKSLARequestChangeEventViewModel.ContactID
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKSLARequestChangeEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			Return LKSLARequestChangeEventModel.ContactID
		End Get
	End Property

	' '''<summary>
	''' Label for Field ContactID
	''' </summary>
	''' <value>Returns the text value in French/English depending on user selection</value>
	Public ReadOnly Property ContactID_Label As String
		Get
			Dim retval As String = ""
			If Not UserGetLabelDsc("ContactID", retval) Then retval = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			Return retval
		End Get
	End Property

	Public ReadOnly Property ContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactID")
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

	#End Region

	#Region "EventType Field"

	''' <summary>
	'''EventType uses Model
	''' </summary>
	''' <returns>The EventType of type String</returns>
	Public ReadOnly Property EventType As String Implements ILKSLARequestChangeEventViewModel.EventType
		Get
			' The placeholder "A" formats as "Admin" in EventType_Formatted.
			If Bootstrapper.IsDesignMode Then Return "A"
			If LKSLARequestChangeEventModel Is Nothing Then Return "A"

			Return LKSLARequestChangeEventModel.EventType
		End Get
	End Property

	''' <summary>
	''' Formatted value of field EventType
	''' </summary>
	''' <returns>Admin or School</returns>
	Public ReadOnly Property EventType_Formatted As String
		Get
			Dim retval As String = ""
			' A user-level formatted value wins; otherwise "A" maps to "Admin" and "S" to
			' "School", and any other code, or Nothing, gives an empty string.
			If Not UserGetFormattedValue("EventType", retval) Then
				If EventType Is Nothing Then
					Return ""
				Else
					Select Case EventType
						Case "A"
							Return "Admin"
						Case "S"
							Return "School"
						Case Else
							Return ""
					End Select
				End If
			End If
			Return retval
		End Get
	End Property
	''' <summary>
	''' Label for Field EventType
	''' </summary>
	''' <value>Returns the text value in French/English depending on user selection</value>
	Public ReadOnly Property EventType_Label As String
		Get
			Dim retval As String = ""
			If Not UserGetLabelDsc("EventType", retval) Then retval = XperiosLanguage.GetLanguageString("EventType", "Event Type")
			Return retval
		End Get
	End Property

	Public ReadOnly Property EventType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no user setting, the field is hidden when it has no value; VB string
					' comparison treats Nothing as equal to "", so a Nothing EventType is hidden
					' as well.
					If EventType = "" Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property EventType_Admin_Visible As Boolean
		Get
			' The Admin and School option flags use their own user keys, and they do not depend on
			' the current EventType value.
			Select Case UserCodeCheckVisibility("EventType_Admin")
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

	Public ReadOnly Property EventType_School_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventType_School")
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

	#End Region

	#Region "EventDateTime Field"

	''' <summary>
	'''EventDateTime uses Model
	''' </summary>
	''' <returns>The EventDateTime of type DateTime</returns>
	Public ReadOnly Property EventDateTime As DateTime Implements ILKSLARequestChangeEventViewModel.EventDateTime
		Get
			' The placeholder date is parsed by CDate under the current culture.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If LKSLARequestChangeEventModel Is Nothing Then Return CDate("01-Jan-2000")

			Return LKSLARequestChangeEventModel.EventDateTime
		End Get
	End Property

	''' <summary>
	''' Formatted value of field EventDateTime
	''' </summary>
	''' <returns>Formatted value of EventDateTime</returns>
	Public ReadOnly Property EventDateTime_Formatted As String
		Get
			Dim retval As String = ""
			If Not UserGetFormattedValue("EventDateTime", retval) Then
				' The date is formatted as day, abbreviated month and two-digit year in the UI
				' culture; the placeholder formats as "01-Jan-00" under an English UI culture.
				retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDateTime)
			End If
			Return retval
		End Get
	End Property
	''' <summary>
	''' Label for Field EventDateTime
	''' </summary>
	''' <value>Returns the text value in French/English depending on user selection</value>
	Public ReadOnly Property EventDateTime_Label As String
		Get
			Dim retval As String = ""
			If Not UserGetLabelDsc("EventDateTime", retval) Then retval = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
			Return retval
		End Get
	End Property

	Public ReadOnly Property EventDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Comparing a DateTime with Nothing compares it with DateTime.MinValue, so
					' only an unset date is hidden, and the placeholder date is still shown.
					If EventDateTime = Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	#End Region

	#Region "EventDetail Field"

	''' <summary>
	'''EventDetail uses Model
	''' </summary>
	''' <returns>The EventDetail of type String</returns>
	Public ReadOnly Property EventDetail As String Implements ILKSLARequestChangeEventViewModel.EventDetail
		Get
			' The placeholder text is returned both in design mode and when no model is set.
			If Bootstrapper.IsDesignMode Then Return "(EventDetail Value)"
			If LKSLARequestChangeEventModel Is Nothing Then Return "(EventDetail Value)"

			Return LKSLARequestChangeEventModel.EventDetail
		End Get
	End Property
	''' <summary>
	''' Label for Field EventDetail
	''' </summary>
	''' <value>Returns the text value in French/English depending on user selection</value>
	Public ReadOnly Property EventDetail_Label As String
		Get
			Dim retval As String = ""
			If Not UserGetLabelDsc("EventDetail", retval) Then retval = XperiosLanguage.GetLanguageString("EventDetail", "Event Detail")
			Return retval
		End Get
	End Property

	Public ReadOnly Property EventDetail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EventDetail")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no user setting, an empty or Nothing detail hides the field.
					If EventDetail = "" Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	#End Region

	#Region "Objects"
	''' <summary>
	''' DisplayName handles the Caption for Grids
	''' 
	''' </summary>
	''' <value>String</value>
	''' <returns>This function is defined in ViewModelBase to handle a user variance for a caption</returns>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The grid caption comes entirely from the base class GetDisplayName, which handles
			' user-specific captions.
			Return GetDisplayName()
		End Get
	End Property

	#End Region

	''' <summary>
	'''Retrieve the Item from the server if not previously set
	''' </summary>
	''' <returns>ServerReplyContext - Success is false if an error occurs</returns>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' When a model is already present, the call returns a new reply at once, without
		' contacting the server and without checking the ID argument.
		If Not LKSLARequestChangeEventModel Is Nothing Then Return New ServerReplyContext
		Dim proxy As New DataProxy.SLARequestChangeEventProxy
		Dim reply As ServerLKModelReplyContext(Of Models.LKSLARequestChangeEventModel) = Await proxy.SLARequestChangeEventLookupItemAsync(ID)
		' On failure the model stays unset, so a later call will try the fetch again.
		If Not reply.Success Then Return reply.ToServerReplyContext
		' Setting the model through the property raises its change notification for bound fields.
		LKSLARequestChangeEventModel = reply.Model
		Return New ServerReplyContext
	End Function

End Class
