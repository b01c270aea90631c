' Exposes one business type record to the UI. Each field property reads from the loaded ItemModel,
' falls back to the lookup view model when no model is loaded, and writes through the base class
' change tracking. Companion _Label, _Visible and _ToolTip properties use user-code overrides
' first and defaults after that. GetItem loads the record through BusinessTypeProxy and then
' refreshes every binding. Save runs validation and user hooks around the proxy update, then
' UpdateLKData pushes the change to the sync store and keeps the console's lookup collection in
' step with the added, modified or deleted record.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class BusinessTypeViewModel
    Inherits RecordCardBaseViewModel(Of BusinessTypeModel)

#Region "Public Class Properties"


    ''' <summary>
    ''' The getter checks in this order: design mode, then the loaded ItemModel, then the lookup
    ''' view model's "ID" column. A card that holds only a lookup row therefore still reports its
    ''' key.
    ''' </summary>
    <VSEditor("tblBusinessType", "BusinessType")>
    Public Property BusinessType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BusinessType
                Else
                    If LKBusinessTypeViewModel Is Nothing = False Then
                        Return LKBusinessTypeViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            ' The setter reads ItemModel directly and has no lookup fallback, so ItemModel must be
            ' set before any assignment.
            Dim oldValue As Guid = ItemModel.BusinessType
            ' Change notification is raised only when ChangePropertyValue reports a changed value.
            ' PropertyModified is still called every time, with the value from before the
            ' assignment.
            If ChangePropertyValue(Of Guid)(ItemModel.BusinessType, Value, "BusinessType") Then
                RaisePropertyChanged("BusinessType")
            End If
            PropertyModified("BusinessType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim tmpLabel As String = ""
            ' A label from user code wins when UserGetLabelDsc returns True and fills tmpLabel.
            ' Otherwise the text string keyed "BusinessType" is used, with "Business Type" as its
            ' default.
            If UserGetLabelDsc("BusinessType", tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property BusinessType_Visible As Boolean
        Get
            ' Hide and Show force the result, and Dynamic yields True in every view mode. Any
            ' other enum value falls through to False at the end.
            Select Case UserCodeCheckVisibility("BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property BusinessType_ToolTip As String
        Get
            Dim defaultTip As String = UserDefinedToolTip("BusinessType")
            ' An empty user tooltip is replaced by the generated "Enter BusinessType".
            If defaultTip = "" Then
                defaultTip = "Enter BusinessType"
            End If
            Return defaultTip
        End Get
    End Property


    ''' <summary>
    ''' Reads in the same order as BusinessType, but takes the lookup's "BusinessTypeDsc" column.
    ''' The editor attribute caps input at 30 characters.
    ''' </summary>
    <VSEditor("tblBusinessType", "BusinessTypeDsc", MaxLength:=30)>
    Public Property BusinessTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BusinessTypeDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.BusinessTypeDsc
                Else
                    If LKBusinessTypeViewModel Is Nothing = False Then
                        Return LKBusinessTypeViewModel.GetValue(Of String)("BusinessTypeDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set
            ' Assigning Nothing is ignored completely, with no change and no PropertyModified
            ' call. An empty string still goes through.
            If Value Is Nothing Then Exit Property
            Dim oldValue As String = ItemModel.BusinessTypeDsc
            If ChangePropertyValue(Of String)(ItemModel.BusinessTypeDsc, Value, "BusinessTypeDsc") Then
                RaisePropertyChanged("BusinessTypeDsc")
            End If
            PropertyModified("BusinessTypeDsc", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property BusinessTypeDsc_Label As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("BusinessTypeDsc", tmpLabel) = False Then
                tmpLabel = EnsembleViewModel.GetTextString("BusinessTypeDsc", "Business Type")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property BusinessTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' In Browse mode an empty description is hidden so read-only cards skip blank
                    ' fields. Nothing compares equal to "" in VB, so a missing description is
                    ' hidden too. In other modes the field always shows for editing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If BusinessTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property BusinessTypeDsc_ToolTip As String
        Get
            Dim defaultTip As String = UserDefinedToolTip("BusinessTypeDsc")
            If defaultTip = "" Then
                defaultTip = "Enter BusinessTypeDsc"
            End If
            Return defaultTip
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            ' The GetAbbrv override is used first. If it is empty, the abbreviation comes from
            ' DisplayName when no lookup view model is held, otherwise from the lookup's own
            ' AbbrvDsc.
            Dim tmpDsc As String = GetAbbrv()
            If tmpDsc = "" Then
                If LKViewModel Is Nothing Then
                    tmpDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    tmpDsc = LKViewModel.AbbrvDsc
                End If
            End If
            Return tmpDsc
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' The fallback maps a Nothing description to "". For example, an added record whose
            ' description is still "" shows "Adding New Record".
            Dim tmpDsc As String = GetDisplayName()
            If tmpDsc = "" Then
                If LKViewModel Is Nothing Then
                    tmpDsc = CoreFunctions.IIf(Of String)(BusinessTypeDsc Is Nothing, "", BusinessTypeDsc)
                    If tmpDsc = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        tmpDsc = "Adding New Record"
                    End If
                Else
                    tmpDsc = LKViewModel.DisplayName
                End If
            End If
            Return tmpDsc
        End Get
    End Property


    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins, and zero or negative gives 800. FormHeight follows the
            ' same rule with a default of 300.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKBusinessTypeViewModel)

    ''' <summary>
    ''' Returns the base LKViewModel as the business type lookup view model that the field getters
    ''' read from.
    ''' </summary>
    Public ReadOnly Property LKBusinessTypeViewModel As LKBusinessTypeViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

#Region "Constructor"
    Sub New()
        MyBase.New
    End Sub

    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no separate view model is passed, the parent record card also serves as
        ' ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
#End Region


    ''' <summary>
    ''' There are no lookup values to set, so the result is True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim allOK As Boolean = True
        Return allOK
    End Function

    Protected Overrides Sub ClearDependencyLists()
    End Sub


    ''' <summary>
    ''' GetItem calls this after a model loads, and there are no linked tables to fetch for this
    ''' record.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Routes through the BusinessType setter, so it needs an ItemModel and records a modification.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.BusinessType = ID
    End Sub

    ''' <summary>
    ''' Builds a design-time instance with empty record and lookup models, so bindings resolve
    ''' without a server call.
    ''' </summary>
    Public Shared ReadOnly Property BusinessTypeViewModel_DesignMode As BusinessTypeViewModel
        Get
            Dim BusinessTypeViewModel As New BusinessTypeViewModel
            Dim tmpModel As New BusinessTypeModel
            BusinessTypeViewModel.ItemModel = tmpModel
            Dim lkModel As New LKBusinessTypeModel
            Dim lkVM As New LKBusinessTypeViewModel
            lkVM.LKBusinessTypeModel = lkModel
            BusinessTypeViewModel.LKViewModel = lkVM
            Return BusinessTypeViewModel
        End Get
    End Property

#Region "GetItems"

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID before delegating, because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired says no refresh is needed, a new ServerReplyContext is returned
        ' without contacting the server.
        If UpdateRequired() = False Then Return New ServerReplyContext

        Me.LookupsLoaded = Await LoadLookups()

        BeforeGetItem()
        Dim tableProxy As New BusinessTypeProxy
        Dim replyModel As ServerModelReplyContext(Of BusinessTypeModel) = Await tableProxy.GetBusinessTypeAsync(Me.ID, False)
        If replyModel.Success Then
            ' A successful reply with no model is turned into a failure that carries a "not found"
            ' error naming the requested ID.
            If replyModel.Model Is Nothing Then
                replyModel.ResultInformation = ""
                replyModel.Success = False
                replyModel.ErrorContext = New ErrorContext(String.Format("BusinessType with ID {0} not found", Me.ID), "", "")
                Return replyModel.ToServerReplyContext
            Else
                ' The model is assigned before LoadLinkedTables and AfterGetItem so both see the
                ' new record. RaisePropertyChanged("") refreshes every binding, and Modified is
                ' cleared afterwards so the card starts unmodified.
                Me.ItemModel = replyModel.Model
                Me.LoadLinkedTables()
                Me.AfterGetItem()
                Me.RaisePropertyChanged("")
                Me.Modified = False
            End If
        End If
        ' Failed server replies are passed back unchanged.
        Return replyModel.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Only fetches when no lookup view model is held yet; the returned business type lookup row
        ' is used.
        If LKViewModel Is Nothing Then
            ' On success the lookup model is wrapped and lookups are reloaded. On failure
            ' LKViewModel stays Nothing, so a later call fetches again. The reply is returned in
            ' both cases.
            Using lkProxy = New BusinessTypeProxy
                Dim lkViewModelReply As ServerLKModelReplyContext(Of LKBusinessTypeModel) = Await lkProxy.BusinessTypeLookupItemAsync(ID, False)
                If lkViewModelReply.Success Then
                    LKViewModel = New LKBusinessTypeViewModel With {.LKBusinessTypeModel = lkViewModelReply.Model}
                    Await Me.LoadLookups()
                End If
                Return lkViewModelReply
            End Using
        End If
        Return New ServerReplyContext
    End Function

#End Region
#Region "SaveItem"


    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave gates everything. If it fails, no screen update is started and its reply is
        ' returned as is.
        Dim Reply As ServerReplyContext = OKToSave()

        If Reply.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)
            Reply = Await BeforeUpdateUserCode()
            If Reply.Success Then
                Dim tableProxy As New BusinessTypeProxy
                ' An unchanged model skips the server call, and Reply keeps the result from
                ' BeforeUpdateUserCode.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' Stage count and progress are each raised by one so the screen update
                    ' reflects this single server step.
                    UpdateStages += 1
                    Reply = Await tableProxy.UpdateBusinessTypeAsync(ItemModel, False)
                    UpdateProgress += 1
                    If Reply.Success Then
                        Dim LKBusinessTypeVM As LKBusinessTypeViewModelCollection = Nothing
                        ' The lookup collection is captured only when the console currently shows
                        ' business type lookups. Otherwise it stays Nothing and UpdateLKData only
                        ' syncs.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKBusinessTypeViewModelCollection Then
                            LKBusinessTypeVM = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If
                        Reply = Await AfterUpdateUserCode()
                        If Reply.Success Then
                            Modified = False

                            ' UpdateLKData runs before AcceptAllChanges, while the model's
                            ' WasAdded, WasModified and WasDeleted state still describes this
                            ' save.
                            Await UpdateLKData(tableProxy, LKBusinessTypeVM)

                            If LKBusinessTypeVM Is Nothing = False Then LKBusinessTypeVM.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            ' EndScreenUpdate pairs with StartScreenUpdate and runs even when user code or the
            ' proxy update fails.
            EndScreenUpdate()
        End If

        Return Reply

    End Function

    Public Async Function UpdateLKData(BusinessTypeProxy As BusinessTypeProxy, LKBusinessTypeViewModelCollection As LKBusinessTypeViewModelCollection) As Task
        ' For an added or modified record, the current property values are written to the sync
        ' store, then the lookup row is re-read from the server. An added row is appended to the
        ' collection. A modified row, found by matching ID, gets the new lookup model.
        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncBusinessTypeModel With {
                .BusinessType = BusinessType,
                .BusinessTypeDsc = BusinessTypeDsc,
                .Archive = Archive
            }
            Await BusinessTypeProxy.UpdateBusinessTypeToSyncAsync(True, syncModel, False)

            If LKBusinessTypeViewModelCollection Is Nothing = False Then
                Dim lkModelReply = Await BusinessTypeProxy.BusinessTypeLookupItemAsync(BusinessType, False)
                If lkModelReply.Success AndAlso lkModelReply.Model IsNot Nothing Then
                    Dim lkModel As LKBusinessTypeModel = lkModelReply.Model
                    If ItemModel.WasAdded Then
                        ' The collection's vmLK list may be Nothing, in which case the new row is
                        ' not appended.
                        If LKBusinessTypeViewModelCollection.vmLK Is Nothing = False Then
                            LKBusinessTypeViewModelCollection.vmLK.Add(New LKBusinessTypeViewModel With {
                            .LKBusinessTypeModel = lkModel
                        })
                        End If
                    Else
                        Dim lkVM As LKBusinessTypeViewModel =
                        LKBusinessTypeViewModelCollection.vmLK.Where(Function(lk) lk.ID = BusinessType).FirstOrDefault
                        If LKBusinessTypeViewModelCollection Is Nothing = False Then
                            lkVM.LKBusinessTypeModel = lkModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' For a deleted record, the matching lookup row is taken out of the collection before
            ' the sync store delete.
            Dim lkVM As LKBusinessTypeViewModel = Nothing
            Dim lkModel As LKBusinessTypeModel
            If LKBusinessTypeViewModelCollection Is Nothing = False Then
                lkVM = LKBusinessTypeViewModelCollection.vmLK.Where(Function(lk) lk.ID = BusinessType).FirstOrDefault
                lkModel = lkVM.LKBusinessTypeModel
                LKBusinessTypeViewModelCollection.vmLK.Remove(lkVM)
            End If
            Await BusinessTypeProxy.DeleteBusinessTypeToSyncAsync(True, BusinessType, False)
        End If
    End Function

    ''' <summary>
    ''' Overload for callers without a lookup collection, and it only updates or deletes the sync
    ''' copy.
    ''' </summary>
    Public Async Function UpdateLKData(BusinessTypeProxy As BusinessTypeProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncBusinessTypeModel With {
                .BusinessType = BusinessType,
                .BusinessTypeDsc = BusinessTypeDsc,
                .Archive = Archive
            }
            Await BusinessTypeProxy.UpdateBusinessTypeToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted Then
            Await BusinessTypeProxy.DeleteBusinessTypeToSyncAsync(True, BusinessType, False)
        End If
    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to fetch, so this marks them loaded and returns an already
        ' completed True.
        LookupsLoaded = True

        Dim result = Await Task.FromResult(True)
        Return result
    End Function
#End Region

End Class
