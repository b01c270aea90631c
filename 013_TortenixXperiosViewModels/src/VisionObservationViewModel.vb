' Presents one vision observation record to the UI through bindable properties, each with its own
' label, visibility and tooltip lookups. Values come from a loaded VisionObservationModel, or from
' a lookup view model when no full model is loaded. GetItemAsync checks whether an update is
' needed, loads lookups, fetches the model through the data proxy and then clears the Modified
' flag. SaveDataAsync runs the user-code hooks around the server update and then calls
' UpdateLKDataAsync to push the change to the sync store and to the console's lookup list. Setters
' write only into ItemModel, so values set before a model is loaded are dropped.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Record card view model keyed on the VisionObservation Guid; the base class's type argument makes
''' ItemModel a VisionObservationModel.
''' </summary>
Public Class VisionObservationViewModel
    Inherits RecordCardBaseViewModel(Of VisionObservationModel)

#Region "View Model Properties"
    <VSEditor("tblVisionObservation", "VisionObservation")>
    Public Property VisionObservation As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The loaded ItemModel wins; without one, the lookup row's "ID" column is read; with
            ' neither, Nothing yields the default Guid.
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.VisionObservation
            ElseIf Not Me.LKVisionObservationViewModel Is Nothing Then
                Return Me.LKVisionObservationViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Guid)
            If Not Me.ItemModel Is Nothing Then
                ' The old value is captured before the change so PropertyModified receives it even
                ' when ChangePropertyValue reports no change.
                Dim OriginalValue As Guid = Me.ItemModel.VisionObservation

                ' PropertyChanged is raised only when ChangePropertyValue returns True;
                ' PropertyModified below runs either way.
                If ChangePropertyValue(Of Guid)(ItemModel.VisionObservation, Value, NameOf(VisionObservation)) Then
                    Me.RaisePropertyChanged(NameOf(VisionObservation))
                End If
                Me.PropertyModified(NameOf(VisionObservation), OriginalValue, True)
            End If

        End Set
    End Property
    Public ReadOnly Property VisionObservation_Label As String
        Get
            Dim Result = ""
            ' A user-defined label takes precedence: UserGetLabelDsc fills Result and returns True
            ' when one exists, otherwise the language string is used, with "Vision Observation" as
            ' the default text.
            If UserGetLabelDsc("VisionObservation", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property VisionObservation_Visible As Boolean
        Get
            ' User code decides first: Hide gives False and Show gives True, and any value outside
            ' the three listed cases gives False. With Notspecified, this field is visible in
            ' every view mode.
            Select Case UserCodeCheckVisibility("VisionObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NavigationIndex, TortenixCoreEnums.ViewModeEnum.RecordCard
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservation_ToolTip As String
        Get
            Dim UserDefinedTooltip As String = Me.UserDefinedToolTip("VisionObservation")
            ' An empty user tooltip falls back to the language string for the
            ' "VisionObservation_ToolTip" key.
            If UserDefinedTooltip = "" Then UserDefinedTooltip = XperiosLanguage.GetLanguageString("VisionObservation_ToolTip", "Enter Vision Observation")
            Return UserDefinedTooltip
        End Get
    End Property

    <VSEditor("tblVisionObservation", "VisionObservationDsc", MaxLength:=100)>
    Public Property VisionObservationDsc As String
        Get
            If IsDesignMode Then Return "(VisionObservationDsc Value)"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.VisionObservationDsc
            ElseIf Not Me.LKVisionObservationViewModel Is Nothing Then
                Return Me.LKVisionObservationViewModel.GetValue(Of String)("VisionObservationDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored, so the description can be set to "" but never to Nothing
            ' through this setter.
            If Not Value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OriginalValue As String = Me.ItemModel.VisionObservationDsc

                    If ChangePropertyValue(Of String)(ItemModel.VisionObservationDsc, Value, NameOf(VisionObservationDsc)) Then
                        Me.RaisePropertyChanged(NameOf(VisionObservationDsc))
                    End If
                    Me.PropertyModified(NameOf(VisionObservationDsc), OriginalValue, True)
                End If
            End If

        End Set
    End Property
    Public ReadOnly Property VisionObservationDsc_Label As String
        Get
            Dim Result = ""
            ' Same label precedence as VisionObservation_Label: the user label first, then the
            ' language string.
            If UserGetLabelDsc("VisionObservationDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("VisionObservationDsc", "Vision Observation")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property VisionObservationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In NavigationIndex mode an empty description hides the field. VB string
                    ' equality treats Nothing as equal to "", so a null description hides it too;
                    ' every other mode shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.NavigationIndex
                            If VisionObservationDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationDsc_ToolTip As String
        Get
            Dim UserDefinedTooltip As String = Me.UserDefinedToolTip("VisionObservationDsc")
            ' An empty user tooltip falls back to the "VisionObservationDsc_ToolTip" language
            ' string.
            If UserDefinedTooltip = "" Then UserDefinedTooltip = XperiosLanguage.GetLanguageString("VisionObservationDsc_ToolTip", "Enter Vision Observation")
            Return UserDefinedTooltip
        End Get
    End Property



    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"

            ' GetAbbrv takes precedence. When it is empty, the abbreviation comes from the lookup
            ' view model if there is one, otherwise CoreFunctions.GetAbbreviation derives it from
            ' DisplayName.
            Dim Result = Me.GetAbbrv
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
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes precedence. When it is empty, the lookup view model's
            ' DisplayName is used if present, otherwise the description is. A new, unsaved model
            ' with no description shows "Adding New Record" instead of an empty title.
            Dim Result = Me.GetDisplayName
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = If(Me.VisionObservationDsc Is Nothing, "", Me.VisionObservationDsc)
                    If Result = "" Then
                        If Not Me.ItemModel Is Nothing Then
                            If Me.ItemModel.IsAdded Then Return "Adding New Record"
                        End If
                    End If
                Else
                    Result = LKViewModel.DisplayName
                End If
            End If
            Return Result
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Typed view of the base LKViewModel, used by the getters when ItemModel has not been loaded.
    ''' </summary>
    Public ReadOnly Property LKVisionObservationViewModel As LKVisionObservationViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#Region "View Model Variables"
    Private Property ParentExtractViewModel As VisionObservationViewModel

#End Region
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The root, parent and complex flag are set first so that InitialiseViewModel, called last,
    ''' can see them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

#Region "Set Lookup Values"
    ''' <summary>
    ''' This record has no lookup values to set, so it always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function
#End Region


#Region "Parent/Child relationships"
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Stores the parent extract view model passed in by the caller; nothing else in this class
        ' reads it.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' This record keeps no dependency lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub
#End Region

#Region "ViewModel Helper Methods"
    ''' <summary>
    ''' Writes through the VisionObservation setter, so the ID takes effect only once ItemModel is
    ''' loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.VisionObservation = ID
    End Sub
#End Region


#Region "Get Item Functions"
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the requested ID and then delegates to the overload that performs the load.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Variables
        Dim ServerModelReply As ServerModelReplyContext(Of VisionObservationModel)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports no update is needed, an empty reply is returned and
        ' nothing is reloaded.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext

        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Me.BeforeGetItem()

        ' The proxy is built from UseMaster; the result is checked below before it replaces
        ' ItemModel.
        ServerModelReply = Await (New DataProxy.VisionObservationProxy(Me.UseMaster, False)).GetVisionObservationModelAsync(Me.ID)

        If ServerModelReply.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error naming the requested ID.
            If ServerModelReply.Model Is Nothing Then
                ServerModelReply.ResultInformation = ""
                ServerModelReply.Success = False
                ServerModelReply.ErrorContext = New ErrorContext(String.Format("VisionObservation with ID {0} not found", Me.ID), "", "")
                Return ServerModelReply.ToServerReplyContext
            End If

            Me.ItemModel = ServerModelReply.Model

            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync
            ' Modified is cleared after the linked-table load and AfterGetItemAsync, so any
            ' changes those steps make do not count as user edits.
            Me.Modified = False
        End If
        Return ServerModelReply.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim ServerLookupReply As ServerLKModelReplyContext(Of LKVisionObservationModel)

        ' The lookup row is fetched only once; when a lookup view model already exists, an empty
        ' reply is returned.
        If Me.LKViewModel Is Nothing Then
            ' Using disposes the proxy even though the reply is returned from inside the block.
            Using Proxy = New DataProxy.VisionObservationProxy(Me.UseMaster, False)
                ServerLookupReply = Await Proxy.VisionObservationLookupItemAsync(Me.ID)
                If ServerLookupReply.Success Then
                    Me.LKViewModel = New LKVisionObservationViewModel With {.LKVisionObservationModel = ServerLookupReply.Model}
                    Await Me.LoadLookupsAsync()
                End If
                Return ServerLookupReply
            End Using
        End If

        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This record has no linked tables; an empty reply completes immediately.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region

#Region "Save/Update Functions"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ViewModelReply As ServerReplyContext

        ' Process-level user code runs first; if it fails, no update is attempted and its reply is
        ' returned.
        ViewModelReply = Await Me.BeforeUpdateProcessUserCodeAsync()

        If ViewModelReply.Success Then

            Dim VisionObservationProxy = New DataProxy.VisionObservationProxy(Me.UseMaster, False)

            ' Only an added, modified or deleted model is sent to the server; an unchanged one
            ' goes straight to the process-level after-update hook.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                ViewModelReply = Await Me.BeforeUpdateUserCodeAsync 'Important: call before SaveData. BeforeUpdate code can edit the ItemModel and force the ItemModel's ModifiedFlag.

                ' UpdateStages and UpdateProgress are each raised by one around the server update.
                Me.UpdateStages += 1

                ViewModelReply = Await VisionObservationProxy.UpdateVisionObservationModelAsync(Me.ItemModel)

                Me.UpdateProgress += 1

                If ViewModelReply.Success Then ViewModelReply = Await Me.AfterUpdateUserCodeAsync

                If ViewModelReply.Success Then ' Clear modified mark before processing view code.
                    Me.Modified = False
                    Dim VMLK As LKVisionObservationViewModelCollection = Nothing
                    ' The console's lookup collection is used only when it holds vision
                    ' observations; otherwise VMLK stays Nothing and UpdateLKDataAsync only
                    ' updates the sync store.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationViewModelCollection Then VMLK = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKVisionObservationViewModelCollection)
                    Await Me.UpdateLKDataAsync(VisionObservationProxy, VMLK)

                    If Not VMLK Is Nothing Then VMLK.RefreshLookupList()
                    Me.RaisePropertyChanged(NameOf(Me.LKViewModel))
                    ' AcceptAllChanges runs after UpdateLKDataAsync, which reads the model's
                    ' WasAdded, WasAddedOrModified and WasDeleted flags.
                    Me.ItemModel.AcceptAllChanges()
                End If
            End If

            If ViewModelReply.Success Then
                ' Process-level after-update code runs only when every earlier step succeeded.
                ViewModelReply = Await Me.AfterUpdateProcessUserCodeAsync
            End If

        End If

        Return ViewModelReply

    End Function


#Region "Update LK items and search results"
    ''' <summary>
    ''' Mirrors a saved change into the sync store and into the given lookup collection. For an
    ''' added or modified record, a reduced model with the ID, description and Archive is synced and
    ''' the lookup row is fetched again. An added record is then appended to the list and made
    ''' current; a modified one replaces the matching entry's model in place. For a deleted record,
    ''' the entry is removed and the deletion is synced.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationProxy As DataProxy.VisionObservationProxy, ByVal LKVisionObservationViewModelCollection As LKVisionObservationViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Await VisionObservationProxy.UpdateVisionObservationToSyncAsync(True, New VisionObservationModel With {.VisionObservation = Me.VisionObservation, .VisionObservationDsc = Me.VisionObservationDsc, .Archive = Me.Archive})
            If Not LKVisionObservationViewModelCollection Is Nothing Then
                ' Update LK details
                Dim LKReply = Await VisionObservationProxy.VisionObservationLookupItemAsync(Me.VisionObservation)
                If LKReply.Success Then
                    If Not LKReply.Model Is Nothing Then
                        Dim LKModel = LKReply.Model
                        'Update record in LK View Models that are showing the modified VisionObservation
                        If Me.ItemModel.WasAdded Then
                            If Not LKVisionObservationViewModelCollection.VMLK Is Nothing Then
                                'New record added - add to LK list and set as current.
                                Dim VMLK = New LKVisionObservationViewModel With {.LKVisionObservationModel = LKModel}
                                LKVisionObservationViewModelCollection.VMLK.Add(VMLK)
                                Await LKVisionObservationViewModelCollection.SetCurrentLKViewModelAsync(VMLK)
                            End If
                        Else
                            'Will update other LK in the LKVM collection that contains the same LKModel from the DB.
                            'Does not destroy the LKVM so the RecordCard may be opened after updating it's data from a RecordIndex record.
                            If Not LKVisionObservationViewModelCollection Is Nothing Then
                                If Not LKVisionObservationViewModelCollection.VMLK Is Nothing Then
                                    ' The entry is matched by ID; when none matches, nothing
                                    ' changes.
                                    Dim VM = LKVisionObservationViewModelCollection.VMLK.Where(Function(Item) Item.ID = Me.VisionObservation).FirstOrDefault
                                    If Not VM Is Nothing Then
                                        VM.LKVisionObservationModel = LKModel
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            'Remove record from LK View Models that are showing the modified VisionObservation
            Dim RemovedLKViewModel As LKVisionObservationViewModel = Nothing
            If Not LKVisionObservationViewModelCollection Is Nothing Then
                RemovedLKViewModel = LKVisionObservationViewModelCollection.VMLK.Where(Function(Item) Item.ID = Me.VisionObservation).FirstOrDefault
                Dim RemovedLKModel = RemovedLKViewModel.LKVisionObservationModel
                LKVisionObservationViewModelCollection.VMLK.Remove(RemovedLKViewModel)

                ' When the filtered list is now empty, the current item is cleared; otherwise the
                ' selection is set to -1.
                If LKVisionObservationViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKVisionObservationViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKVisionObservationViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            'Remove record from LK list if deleted
            Await VisionObservationProxy.DeleteVisionObservationToSyncAsync(True, Me.VisionObservation)
        End If
    End Function

    ''' <summary>
    ''' Overload for callers without a lookup collection: it only updates or deletes the record in
    ''' the sync store.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationProxy As DataProxy.VisionObservationProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Await VisionObservationProxy.UpdateVisionObservationToSyncAsync(True, New VisionObservationModel With {.VisionObservation = Me.VisionObservation, .VisionObservationDsc = Me.VisionObservationDsc, .Archive = Me.Archive})
        ElseIf Me.ItemModel.WasDeleted Then
            'Remove record from LK list if deleted
            Await VisionObservationProxy.DeleteVisionObservationToSyncAsync(True, Me.VisionObservation)
        End If
    End Function
#End Region

#End Region

#Region "Looup Functions"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This record has no lookups to load, so LookupsLoaded is set to True and True is returned
        ' immediately.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
