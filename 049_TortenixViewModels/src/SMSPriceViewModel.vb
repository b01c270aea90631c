' Binds one SMS price record to the UI. Each of the four fields is read from the loaded ItemModel,
' or else from the lighter lookup view model, and is written back into ItemModel. Each field has
' companion label, visibility and tooltip properties, and user-code hooks can override their
' defaults. GetItem loads the full model through SMSPriceProxy, and GetLookupItem loads only the
' lookup model into LKViewModel. Save wraps UpdateSMSPriceAsync in before/after user code, then
' calls UpdateLKData to push a sync model and keep the console's lookup collection in step with
' adds, edits and deletes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class SMSPriceViewModel
	Inherits RecordCardBaseViewModel(Of Tortenix.Models.SMSPriceModel)

#Region " Form Elements "
    ''' <summary>
    ''' The getter prefers ItemModel and falls back to the lookup's "ID" column when only a lookup
    ''' is loaded. The setter writes straight into ItemModel, so it needs a loaded item model.
    ''' </summary>
    <VSEditor("tblSMSPrice", "SMSPrice")>
    Public Property SMSPrice As Guid
        Get
            ' Design mode returns a fixed value so the designer can render without any model
            ' loaded.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SMSPrice
                If Me.LKSMSPriceViewModel IsNot Nothing Then Return Me.LKSMSPriceViewModel.GetValue(Of Guid)("ID")
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = Me.ItemModel.SMSPrice
            ' PropertyChanged is raised only when ChangePropertyValue reports a change.
            ' PropertyModified runs on every set with the value captured before the write, so
            ' modification tracking sees each assignment.
            If Me.ChangePropertyValue(Me.ItemModel.SMSPrice, value, "SMSPrice") Then
                Me.RaisePropertyChanged("SMSPrice")
            End If
            Me.PropertyModified(Of Guid)("SMSPrice", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SMSPrice_Label As String
        Get
			Dim strLabel As String = ""
			' A label supplied by user code wins; otherwise the text comes from
			' EnsembleViewModel.GetTextString, with the second argument as the fallback text.
			If Not UserGetLabelDsc("SMSPrice", strLabel) Then strLabel = EnsembleViewModel.GetTextString("SMSPrice", "SMSPrice")
			Return strLabel
        End Get
    End Property
    Public ReadOnly Property SMSPrice_Visible As Boolean
        Get
            ' User code can force the field hidden or visible; useDefault falls through to the
            ' per-field rule, and any other enum value yields False. For SMSPrice both view modes
            ' default to visible.
            Select Case UserCodeCheckVisibility("SMSPrice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.useDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Collection Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SMSPrice_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("SMSPrice")
            ' An empty user tooltip is replaced by a fixed prompt.
            If strToolTip = "" Then strToolTip = "Enter SMSPrice"
            Return strToolTip
        End Get
    End Property
    <VSEditor("tblSMSPrice", "SMSPriceDsc", MaxLength:=50)>
    Public Property SMSPriceDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SMSPriceDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SMSPriceDsc
                If Me.LKSMSPriceViewModel IsNot Nothing Then Return Me.LKSMSPriceViewModel.GetValue(Of String)("SMSPriceDsc")
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so a null from a binding neither changes the description
            ' nor records a modification.
            If value IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.SMSPriceDsc
                If Me.ChangePropertyValue(Me.ItemModel.SMSPriceDsc, value, "SMSPriceDsc") Then
                    Me.RaisePropertyChanged("SMSPriceDsc")
                End If
                Me.PropertyModified(Of String)("SMSPriceDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SMSPriceDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("SMSPriceDsc", strLabel) Then strLabel = EnsembleViewModel.GetTextString("SMSPriceDsc", "SMSPrice")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SMSPriceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SMSPriceDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.useDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Collection Then
                        ' In collection view a blank description hides the column. VB string "="
                        ' treats Nothing as equal to "", so a Nothing description is hidden too.
                        If SMSPriceDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SMSPriceDsc_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("SMSPriceDsc")
            If strToolTip = "" Then strToolTip = "Enter SMSPriceDsc"
            Return strToolTip
        End Get
    End Property
    <VSEditor("tblSMSPrice", "NoOfTexts")>
    Public Property NoOfTexts As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.NoOfTexts
                If Me.LKSMSPriceViewModel IsNot Nothing Then Return Me.LKSMSPriceViewModel.GetValue(Of Integer)("NoOfTexts")
                ' Return Nothing in an Integer property yields 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = Me.ItemModel.NoOfTexts
            If Me.ChangePropertyValue(Me.ItemModel.NoOfTexts, value, "NoOfTexts") Then
                Me.RaisePropertyChanged("NoOfTexts")
            End If
            Me.PropertyModified(Of Integer)("NoOfTexts", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property NoOfTexts_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("NoOfTexts", strLabel) Then strLabel = EnsembleViewModel.GetTextString("NoOfTexts", "No Of Texts")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property NoOfTexts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfTexts")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.useDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Collection Then
                        ' Comparing an Integer to Nothing compares it to 0. In collection view a
                        ' count of 0 is hidden and a count of 3 is shown.
                        If NoOfTexts = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property NoOfTexts_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("NoOfTexts")
            If strToolTip = "" Then strToolTip = "Enter NoOfTexts"
            Return strToolTip
        End Get
    End Property
    Public ReadOnly Property Price_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' Without a user-supplied format, "{0:c}" formats Price as currency in the current
            ' culture. For example, 1.5 gives "$1.50" under en-US.
            If Not UserGetFormattedValue("Price", strFormatted) Then strFormatted = String.Format("{0:c}", Me.Price)
            Return strFormatted
        End Get
    End Property
    <VSEditor("tblSMSPrice", "Price")>
    Public Property Price As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Price
                If Me.LKSMSPriceViewModel IsNot Nothing Then Return Me.LKSMSPriceViewModel.GetValue(Of Decimal)("Price")
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = Me.ItemModel.Price
            If Me.ChangePropertyValue(Me.ItemModel.Price, value, "Price") Then
                Me.RaisePropertyChanged("Price")
                ' Price_Formatted is derived from Price, so its change is raised as well, or the
                ' bound formatted text would keep showing the old amount.
                Me.RaisePropertyChanged("Price_Formatted")
            End If
            Me.PropertyModified(Of Decimal)("Price", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Price_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Price", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Price", "Price")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Price_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Price")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.useDefault
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Collection Then
                        ' Price = Nothing compares against 0D, so a zero price is hidden in
                        ' collection view.
                        If Price = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Price_ToolTip As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Price")
            If strToolTip = "" Then strToolTip = "Enter Price"
            Return strToolTip
        End Get
    End Property
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                ' The abbreviation comes from the GetAbbrv hook first. If that is empty, it comes
                ' from the lookup's AbbrvDsc, or, with no lookup, from
                ' CoreFunctions.GetAbbreviation applied to DisplayName.
                Dim strAbbrvDsc As String = GetAbbrv()
                If strAbbrvDsc = "" Then
                    If Me.LKViewModel Is Nothing Then
                        strAbbrvDsc = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        strAbbrvDsc = Me.LKViewModel.AbbrvDsc
                    End If
                End If
                Return strAbbrvDsc
            End If
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            ' The display name comes from the GetDisplayName hook, then the lookup's DisplayName,
            ' and lastly the description of the loaded model.
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If Me.LKViewModel Is Nothing Then
                    strDisplayName = CoreFunctions.IIf(Me.SMSPriceDsc Is Nothing, "", Me.SMSPriceDsc)
                    ' A newly added record with no description yet shows "Adding New Record"
                    ' instead of a blank title.
                    If strDisplayName = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded() Then
                        strDisplayName = "Adding New Record"
                    End If
                Else
                    strDisplayName = Me.LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive width from user code overrides the 800 default; zero or a negative value
            ' keeps the default.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' As with the width, only a positive user height replaces the 350 default.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 350
        End Get
    End Property

#End Region

	Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKSMSPriceViewModel)

	''' <summary>
	''' Exposes LKViewModel as LKSMSPriceViewModel; the field getters use it as their fallback
	''' source when ItemModel is Nothing.
	''' </summary>
	Public ReadOnly Property LKSMSPriceViewModel As LKSMSPriceViewModel
		Get
			Return Me.LKViewModel
		End Get
	End Property

#Region " Constructor Functions "
	Public Sub New()
	End Sub
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel

		' When no separate view model is given, the parent record card also serves as
		' ParentViewModel.
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If

	End Sub
#End Region

#Region " Helper Functions "
	''' <summary>
	''' There are no lookup values to set, so this always reports success.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim blnReturnValue As Boolean = True
		Return blnReturnValue
	End Function
	Protected Overrides Sub ClearDependencyLists()
	End Sub

#Region " Load / Unload Linked Tables "
	Protected Overrides Sub LoadLinkedTables()
		'Load Linked Tables
	End Sub
#End Region

	''' <summary>
	''' Goes through the SMSPrice setter, so assigning the ID raises change notification and records
	''' a modification like a user edit, and it needs ItemModel to be set.
	''' </summary>
	Public Overrides Sub SetRecordID(ID As Guid)
		Me.SMSPrice = ID
	End Sub
#End Region

#Region " Design Mode Support "
	''' <summary>
	''' Builds an instance with empty item and lookup models so designer bindings resolve through
	''' both getter paths.
	''' </summary>
	Public Shared ReadOnly Property SMSPriceViewModel_DesignMode As SMSPriceViewModel
		Get
			Dim vm As New SMSPriceViewModel()
			Dim m As New Tortenix.Models.SMSPriceModel()
			vm.ItemModel = m
			Dim lkm As New Tortenix.Models.LKSMSPriceModel()
			Dim lkvm As New LKSMSPriceViewModel()
			lkvm.LKSMSPriceModel = lkm
			vm.LKViewModel = lkvm
			Return vm
		End Get
	End Property
#End Region

#Region " Pull Data from Server DB (Client Calls) "

	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Stores the ID first because the overload below reads Me.ID when calling the proxy.
		Me.ID = ID
		Return Await Me.GetItem(IncludeDependantsMask)

	End Function

	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, this returns a default reply without contacting the server.
		' Lookups are loaded before BeforeGetItem so the hook can rely on them.
		If Me.UpdateRequired() = False Then Return New ServerReplyContext
		Me.LookupsLoaded = Await Me.LoadLookups()
		Me.BeforeGetItem()
		Dim SMSPriceProxy As New Tortenix.DataProxy.SMSPriceProxy()
		Dim rc As Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.SMSPriceModel) = Await SMSPriceProxy.GetSMSPriceAsync(Me.ID, False)
		If rc.Success Then
			' A successful call that returns no model is turned into a failure whose error names
			' the ID, and ItemModel is left unchanged.
			If rc.Model Is Nothing Then
				rc.ResultInformation = ""
				rc.Success = False
				rc.ErrorContext = New ErrorContext($"SMSPrice with ID {Me.ID} not found", "", "")
				Return rc.ToServerReplyContext()
			End If
			Me.ItemModel = rc.Model
			Me.LoadLinkedTables()
			Me.AfterGetItem()
			' An empty property name notifies bindings that every property changed. Modified is
			' cleared only after AfterGetItem, so values set while loading or by the hook do not
			' leave the record dirty.
			Me.RaisePropertyChanged("")
			Me.Modified = False
		End If
		Return rc.ToServerReplyContext()
	End Function

	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
		Dim rc As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKSMSPriceModel)
		' Fetches only when no lookup is loaded yet; otherwise it returns a default reply. The
		' proxy is disposed by Using, and the server reply is returned whether or not it
		' succeeded.
		If Me.LKViewModel Is Nothing Then
			Using SMSPriceProxy As New Tortenix.DataProxy.SMSPriceProxy()
				rc = Await SMSPriceProxy.SMSPriceLookupItemAsync(Me.ID, False)
				If rc.Success Then
					Me.LKViewModel = New LKSMSPriceViewModel With {.LKSMSPriceModel = rc.Model}
					Await Me.LoadLookups()
				End If
				Return rc
			End Using
		Else
			Return New ServerReplyContext
		End If
	End Function

#End Region

#Region " Save Data to Server DB (Client Calls) "
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		Dim rc As ServerReplyContext
		' A failed OKToSave returns before StartScreenUpdate, so no screen update is opened. Every
		' later path, including failures, reaches EndScreenUpdate.
		rc = Me.OKToSave()
		If rc.Success = False Then Return rc

		Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)

		rc = Await Me.BeforeUpdateUserCode()
		If rc.Success Then

			Dim SMSPriceProxy As New Tortenix.DataProxy.SMSPriceProxy()
			' When the model has no pending add, change or delete, nothing is sent and the reply
			' from BeforeUpdateUserCode is returned.
			If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
				' One stage is counted before the server call and one unit of progress after it,
				' whether or not the call succeeds.
				Me.UpdateStages += 1 ' ex. save data to DB
				rc = Await SMSPriceProxy.UpdateSMSPriceAsync(Me.ItemModel, False)
				Me.UpdateProgress += 1
				If rc.Success Then

					'Update Lookups
					Dim lkList As LKSMSPriceViewModelCollection = Nothing
					' The lookup list is used only when the console's collection display currently
					' holds SMS price lookups. Otherwise lkList stays Nothing and UpdateLKData
					' only sends the sync call.
					If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKSMSPriceViewModelCollection Then
						 lkList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
					End If

					rc = Await Me.AfterUpdateUserCode()
					If rc.Success Then

						' AcceptAllChanges comes last, after UpdateLKData, which branches on the
						' saved model's WasAddedOrModified and WasDeleted flags.
						Me.Modified = False

						Await Me.UpdateLKData(SMSPriceProxy, lkList)

						If lkList IsNot Nothing Then
							' The list is refreshed after UpdateLKData has added, replaced or
							' removed its entry.
							lkList.RefreshLookupList() ' renumber all lookups
						End If
						Me.RaisePropertyChanged("LKViewModel")
						Me.ItemModel.AcceptAllChanges()
					End If
				End If
			End If
		End If
		Me.EndScreenUpdate()
		Return rc
	End Function
#End Region

#Region " Update changes to Lookup? "

	''' <summary>
	''' Mirrors a saved record to the sync store and to an open lookup collection. An add or change
	''' sends a sync model with the current field values and refreshes the matching lookup entry; a
	''' delete removes the entry and sends a sync delete.
	''' </summary>
	Public Async Function UpdateLKData(SMSPriceProxy As DataProxy.SMSPriceProxy, LKSMSPriceViewModelCollection As LKSMSPriceViewModelCollection) As Task
		If Me.ItemModel.WasAddedOrModified Then
			Dim syncModel = New Tortenix.Models.syncSMSPriceModel
			syncModel.SMSPrice = Me.SMSPrice
			syncModel.SMSPriceDsc = Me.SMSPriceDsc
			syncModel.NoOfTexts = Me.NoOfTexts
			syncModel.Price = Me.Price
			syncModel.Archive = Me.Archive
			' syncModel2 refers to the same object as syncModel, so the fields filled above are
			' what gets sent.
			Dim syncModel2 = syncModel
			Await SMSPriceProxy.UpdateSMSPriceToSyncAsync(True, syncModel2, False)

			'-- Update lkData
			If LKSMSPriceViewModelCollection IsNot Nothing Then
				' After syncing, the lookup row is fetched again by key, so the collection holds
				' the server's version, including columns computed on the server.
				Dim rc As Models.ServerLKModelReplyContext(Of Models.LKSMSPriceModel) = Await SMSPriceProxy.SMSPriceLookupItemAsync(Me.SMSPrice, False)
				If rc.Success AndAlso rc.Model IsNot Nothing Then
					Dim LKModel As Models.LKSMSPriceModel = rc.Model
					' A new record is appended to the collection. For an existing one, the entry
					' with a matching ID gets the new lookup model, and nothing happens when no
					' entry matches.
					If Me.ItemModel.WasAdded Then
						If LKSMSPriceViewModelCollection.vmLK IsNot Nothing Then
							' add to collection
							LKSMSPriceViewModelCollection.vmLK.Add(New LKSMSPriceViewModel() With {.LKSMSPriceModel = LKModel})
						End If
					Else ' update Lk data
						Dim vmLK = LKSMSPriceViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.SMSPrice).FirstOrDefault
						If vmLK IsNot Nothing Then vmLK.LKSMSPriceModel = LKModel
					End If
				End If
			End If
		ElseIf Me.ItemModel.WasDeleted Then
			' delete from collection
			Dim vmLK As LKSMSPriceViewModel = Nothing
			Dim lkModel As Models.LKSMSPriceModel
			If LKSMSPriceViewModelCollection IsNot Nothing Then
				' The first entry whose ID matches the record is taken out of the collection
				' before the delete is sent to the sync store.
				vmLK = LKSMSPriceViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.SMSPrice).FirstOrDefault
				lkModel = vmLK.LKSMSPriceModel
				LKSMSPriceViewModelCollection.vmLK.Remove(vmLK)
			End If
			Await SMSPriceProxy.DeleteSMSPriceToSyncAsync(True, Me.SMSPrice, False)
		End If
	End Function

	''' <summary>
	''' Same sync calls as the overload above, for callers with no lookup collection to update.
	''' </summary>
	Public Async Function UpdateLKData(SMSPriceProxy As DataProxy.SMSPriceProxy) As Task
		If Me.ItemModel.WasAddedOrModified Then
			Dim syncModel = New Tortenix.Models.syncSMSPriceModel
			syncModel.SMSPrice = Me.SMSPrice
			syncModel.SMSPriceDsc = Me.SMSPriceDsc
			syncModel.NoOfTexts = Me.NoOfTexts
			syncModel.Price = Me.Price
			syncModel.Archive = Me.Archive
			Dim syncModel2 = syncModel
			Await SMSPriceProxy.UpdateSMSPriceToSyncAsync(True, syncModel2, False)
		ElseIf Me.ItemModel.WasDeleted Then
			Await SMSPriceProxy.DeleteSMSPriceToSyncAsync(True, Me.SMSPrice, False)
		End If
	End Function
#End Region

#Region "Load Lookups from Server DB (Client Calls) "
	''' <summary>
	''' There are no lookups for this record type, so this sets LookupsLoaded and always returns
	''' True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		Me.LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function
#End Region

End Class
