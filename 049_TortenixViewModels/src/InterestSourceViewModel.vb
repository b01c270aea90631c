' Exposes one interest-source record to a record-card screen. Each column property reads from the
' loaded ItemModel when there is one, and otherwise from the lighter LKInterestSourceViewModel
' lookup row. Writes go only to ItemModel. The companion _Label, _Visible and _ToolTip properties
' let user-code hooks override text and visibility before falling back to defaults. GetItem
' fetches the full model through InterestSourceProxy, while GetLookupItem builds only the lookup
' row. Save runs the business-rule hooks and sends the changes, then pushes a sync copy and
' patches any interest-source lookup list the console is showing.
Imports System.Collections.ObjectModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ServerProxy
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class InterestSourceViewModel
    Inherits RecordCardBaseViewModel(Of InterestSourceModel)

    #Region "Column View Model Fields"
    ''' <summary>
    ''' Record key. The getter prefers ItemModel, so a fully loaded record wins over the lookup row,
    ''' which exposes the same key under the column name "ID".
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSource")>
    Public Property InterestSource As Guid
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.InterestSource
            ElseIf LKInterestSourceViewModel IsNot Nothing
                Return LKInterestSourceViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set
            ' The old value is captured before the change so PropertyModified can be told what it
            ' was. PropertyModified is called whether or not ChangePropertyValue reports a change.
            Dim CurrentValue As Guid = ItemModel.InterestSource
            If ChangePropertyValue(ItemModel.InterestSource, Value, NameOf(InterestSource)) Then RaisePropertyChanged(NameOf(InterestSource))
            PropertyModified(NameOf(InterestSource), CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim LabelValue As String = ""
            ' LabelValue is kept only when UserGetLabelDsc returns True. A False result falls back
            ' to GetTextString, keyed by the property name, with "Interest Source" as the default
            ' text.
            If Not UserGetLabelDsc(NameOf(InterestSource), LabelValue) Then LabelValue = GetTextString(NameOf(InterestSource), "Interest Source")
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            ' User code decides first. The two Always values override everything, UseCodeData
            ' defers to ViewMode, and any other enum value hides the field.
            Dim checkResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(InterestSource))
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip(NameOf(InterestSource))
            ' In VB a Nothing string also equals "", so a hook that returns Nothing still gets the
            ' default prompt.
            If tooltip = "" Then tooltip = "Enter InterestSource"
            Return tooltip
        End Get
    End Property
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public Property InterestSourceDsc As String
        Get
            If isDesignMode Then Return "(InterestSourceDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.InterestSourceDsc
            ElseIf LKInterestSourceViewModel IsNot Nothing
                Return LKInterestSourceViewModel.GetValue(Of String)("InterestSourceDsc")
            End If
        End Get
        Set
            ' A Nothing assignment is ignored, so a cleared binding cannot null the column. An
            ' empty string is still written through.
            If Value Is Nothing Then Exit Property
            Dim CurrentValue As String = ItemModel.InterestSourceDsc
            If ChangePropertyValue(ItemModel.InterestSourceDsc, Value, NameOf(InterestSourceDsc)) Then RaisePropertyChanged(NameOf(InterestSourceDsc))
            PropertyModified(NameOf(InterestSourceDsc), CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property InterestSourceDsc_Label As String
        Get
            Dim LabelValue As String = ""
            If Not UserGetLabelDsc(NameOf(InterestSourceDsc), LabelValue) Then LabelValue = GetTextString(NameOf(InterestSourceDsc), "Interest Source")
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property InterestSourceDsc_Visible As Boolean
        Get
            Dim checkResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(InterestSourceDsc))
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeData
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' In display mode an empty description is hidden rather than shown as
                            ' a blank row. For example, a record whose InterestSourceDsc is
                            ' Nothing or "" returns False here. Other view modes show it so it can
                            ' be filled in.
                            If InterestSourceDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InterestSourceDsc_ToolTip As String
        Get
            Dim tooltip As String
            tooltip = UserDefinedToolTip(NameOf(InterestSourceDsc))
            If tooltip = "" Then tooltip = "Enter InterestSourceDsc"
            Return tooltip
        End Get
    End Property

    #End Region

    #Region "Mapped Column Fields"

	''' <summary>
	''' Resolution order: the GetAbbrv partial hook, then the lookup row's AbbrvDsc, then an
	''' abbreviation computed from DisplayName, which may itself come from the description.
	''' </summary>
	Public ReadOnly Property AbbrvDsc As String
        Get
            If isDesignMode Then Return "AB"
            Dim Result As String = GetAbbrv() 'call the custom partial method
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Result = LKViewModel.AbbrvDsc
                End If
            End If
            Return Result
        End Get
	End Property
	Public ReadOnly Property DisplayName As String
        Get
            ' Same order as AbbrvDsc: the partial hook, then the lookup row, then the description.
            ' An added record with no description yet still gets the "Adding New Record" caption.
            Dim Result As String = GetDisplayName() 'call the custom partial method
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = CoreFunctions.IIf(InterestSourceDsc Is Nothing, "", InterestSourceDsc)
                    If Result = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Result = "Adding New Record"
                    End If
                Else
                    Result = LKViewModel.DisplayName
                End If
            End If
            Return Result
        End Get
	End Property
	Public ReadOnly Property FormWidth As Integer
		Get
			' A positive user-code width wins. Zero or a negative value gives the default, e.g. a
			' hook returning 0 yields 800.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	Public ReadOnly Property FormHeight As Integer
		Get
			' Same rule as FormWidth: a non-positive hook result gives the default height of 300.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			Else
				Return 300
			End If
		End Get
	End Property

    #End Region

    #Region "LK Tables"
    Private Property vmLK As ObservableCollection(Of ILKInterestSourceViewModel)

    ''' <summary>
    ''' Typed access to the base LKViewModel lookup row that the column getters fall back on when
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKInterestSourceViewModel As LKInterestSourceViewModel
        Get
            Return LKViewModel
        End Get
    End Property


    #End Region

    #Region "Region Dependant Lists"


    #End Region

    #Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub
    ''' <summary>
    ''' Without an explicit ViewModel, the parent record card also serves as ParentViewModel.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
    ''' <summary>
    ''' This record has no lookup columns, so there is nothing to set and the result is always True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim result As Boolean = True
        Return result
    End Function
    ''' <summary>
    ''' No dependant lists or linked tables exist for this record, so these overrides are empty.
    ''' GetItem still calls LoadLinkedTables after each load.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub
    Protected Overrides Sub LoadLinkedTables()
    End Sub
    ''' <summary>
    ''' Routes through the InterestSource setter, so the key change is recorded through
    ''' PropertyModified like a user edit. ItemModel must already exist for the setter to read it.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        InterestSource = ID
    End Sub
    ''' <summary>
    ''' Builds an instance with empty models on both the item side and the lookup side for designers
    ''' to bind against. When isDesignMode is set, the column getters return fixed sample values.
    ''' </summary>
    Public Shared ReadOnly Property InterestSourceViewModel_DesignMode As InterestSourceViewModel
        Get
            Dim vm As InterestSourceViewModel
            vm = New InterestSourceViewModel
            Dim m As New InterestSourceModel
            vm.ItemModel = m
            Dim lkm As New LKInterestSourceModel
            Dim lkvm As New LKInterestSourceViewModel
            lkvm.LKInterestSourceModel = lkm
            vm.LKViewModel = lkvm
            Return vm
        End Get
    End Property

    #End Region

    #Region "DB Functions"

	''' <summary>
	''' ID is set first because the parameterless overload reads Me.ID when it calls the proxy.
	''' </summary>
	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        Me.ID = ID
		Dim result As ServerReplyContext = Await GetItem(IncludeDependantsMask)
        Return result
    End Function
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When UpdateRequired reports that no reload is needed, a new empty reply is returned and
		' the current model is kept.
		If UpdateRequired() = False Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem() 'call business logic method
        Dim proxy As New InterestSourceProxy
        Dim result As ServerModelReplyContext(Of InterestSourceModel)
        result = Await proxy.GetInterestSourceAsync(ID, False)
        If result.Success Then
            ' The server can report success with no model. That case is turned into a failed reply
            ' with a not-found error, so callers only need to check Success.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"InterestSource with ID {ID} not found", "", "")
                Return result.ToServerReplyContext
            Else
                ItemModel = result.Model
                LoadLinkedTables()
                AfterGetItem() 'call business logic method
                ' Raising with an empty name refreshes every binding at once. Modified is reset
                ' afterwards because loading the model is not a user edit.
                RaisePropertyChanged("")
                Modified = False
            End If
        End If
        Return result.ToServerReplyContext
    End Function
	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
		' An existing lookup row is reused, so only a call made while LKViewModel is Nothing
		' reaches the server.
		If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using interestSourceProxy As New InterestSourceProxy
            Dim result As ServerLKModelReplyContext(Of LKInterestSourceModel) = Await interestSourceProxy.InterestSourceLookupItemAsync(ID, False)
            If result.Success Then
                LKViewModel = New LKInterestSourceViewModel With {.LKInterestSourceModel = result.Model}
                Await LoadLookups()
            End If
            Return result
        End Using
	End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = OKToSave() 'Call Business Rules - OKToSave
        If result.Success Then
            ' The progress overlay opens only after OKToSave passes. It is closed at the end
            ' whether or not the later steps report success.
            StartScreenUpdate($"Updating {DisplayName}", 0)
            result = Await BeforeUpdateUserCode() 'call business logic method
            If result.Success Then
                Dim proxy As New InterestSourceProxy
                ' Unchanged models skip the server call, leaving result as the successful
                ' BeforeUpdateUserCode reply.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    UpdateStages += 1
                    result = Await proxy.UpdateInterestSourceAsync(ItemModel, False)
                    UpdateProgress += 1
                    If result.Success Then
                        Dim LKCollection As LKInterestSourceViewModelCollection = Nothing
                        ' The console's lookup list is patched only when it currently holds
                        ' interest-source rows. Otherwise LKCollection stays Nothing and
                        ' UpdateLKData only syncs.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKInterestSourceViewModelCollection Then
                            LKCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKInterestSourceViewModelCollection)
                        End If
                        result = Await AfterUpdateUserCode() 'call business logic method
                        If result.Success Then
                            Modified = False
                            Await UpdateLKData(proxy, LKCollection)
                            If LKCollection IsNot Nothing Then LKCollection.RefreshLookupList()
                            RaisePropertyChanged(NameOf(LKViewModel))
                            ' AcceptAllChanges comes after UpdateLKData and the list refresh, so
                            ' those steps see the model's change flags as they were when sent.
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        Return result
    End Function
	''' <summary>
	''' Mirrors a saved change into the sync store and the in-memory lookup list. An add appends a
	''' new lookup row, an edit replaces the matching row's model by key, and a delete removes the
	''' row before the sync delete.
	''' </summary>
	Public Async Function UpdateLKData(InterestSourceProxy As DataProxy.InterestSourceProxy, LKInterestSourceViewModelCollection As LKInterestSourceViewModelCollection) As Task
		If ItemModel.WasAddedOrModified Then
			' The sync copy carries only the key, the description and the Archive flag.
			Dim syncInterestSource As New syncInterestSourceModel With {.InterestSource = InterestSource, .InterestSourceDsc = InterestSourceDsc, .Archive = Archive}
			Await InterestSourceProxy.UpdateInterestSourceToSyncAsync(True, syncInterestSource, False)
			If LKInterestSourceViewModelCollection IsNot Nothing Then
				Dim LKResult As ServerLKModelReplyContext(Of LKInterestSourceModel)
				' The lookup row is re-read from the server rather than built locally, so the list
				' reflects the server's copy after the update.
				LKResult = Await InterestSourceProxy.InterestSourceLookupItemAsync(InterestSource, False)
				If LKResult.Success AndAlso LKResult.Model IsNot Nothing Then
					Dim LKModel = LKResult.Model
					If ItemModel.WasAdded Then
						If LKInterestSourceViewModelCollection.vmLK IsNot Nothing Then LKInterestSourceViewModelCollection.vmLK.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = LKModel})
					Else
						' Matching is by key. If the list does not hold this record, nothing is
						' replaced.
						Dim LKViewModel As LKInterestSourceViewModel = LKInterestSourceViewModelCollection.vmLK.Where(Function(lk) lk.ID = InterestSource).FirstOrDefault
						If LKViewModel IsNot Nothing Then LKViewModel.LKInterestSourceModel = LKModel
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted Then
			Dim LKViewModel As LKInterestSourceViewModel = Nothing
			Dim LKModel As LKInterestSourceModel
			If LKInterestSourceViewModelCollection Is Nothing = False Then
				LKViewModel = LKInterestSourceViewModelCollection.vmLK.Where(Function(lk) lk.ID = InterestSource).FirstOrDefault
				If LKViewModel IsNot Nothing Then LKModel = LKViewModel.LKInterestSourceModel
				LKInterestSourceViewModelCollection.vmLK.Remove(LKViewModel)
			End If
			Await InterestSourceProxy.DeleteInterestSourceToSyncAsync(True, InterestSource, False)
		End If
	End Function
    ''' <summary>
    ''' Overload for callers without a lookup list. It performs only the sync update or the sync
    ''' delete, chosen by the same change flags.
    ''' </summary>
    Public Async Function UpdateLKData(InterestSourceProxy As DataProxy.InterestSourceProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim syncInterestSource As New syncInterestSourceModel With {.InterestSource = InterestSource, .InterestSourceDsc = InterestSourceDsc, .Archive = Archive}
            Await InterestSourceProxy.UpdateInterestSourceToSyncAsync(True, syncInterestSource, False)
        ElseIf ItemModel.WasDeleted Then
            Await InterestSourceProxy.DeleteInterestSourceToSyncAsync(True, InterestSource, False)
        End If
    End Function
	''' <summary>
	''' This record has no lookups to load, so the flag is set and True is returned at once. GetItem
	''' and GetLookupItem both await this.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    #End Region

End Class
