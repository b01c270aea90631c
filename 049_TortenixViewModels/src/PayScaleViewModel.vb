Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.CoreFunctions
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Class PayScaleViewModel
    Inherits RecordCardBaseViewModel(Of PayScaleModel)

#Region "Class Variables"
    Private Property vmLK As ObservableCollection(Of ILKPayScaleViewModel)
#End Region

#Region "Ensemble Properties"
    ''' <summary>
    ''' A GUID is used to uniquely identify the PayScale record on the server database 
    ''' </summary>
    <VSEditor("tblPayScale", "PayScale")>
    Public Property PayScale() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PayScale
                Else
                    ' When neither a model nor a lookup exists, Nothing converts to Guid.Empty.
                    If LKPayScaleViewModel IsNot Nothing Then Return LKPayScaleViewModel.GetValue(Of Guid)("ID") Else Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The setter reads ItemModel directly, so an ItemModel must be present. The getter's
            ' lookup fallback does not apply here.
            Dim origvalue = ItemModel.PayScale
            Dim propertychanged As Boolean = ChangePropertyValue(ItemModel.PayScale, value, "PayScale")

            If propertychanged Then RaisePropertyChanged("PayScale")
            ' Called even when the value did not change, passing the value held before the
            ' assignment.
            PropertyModified("PayScale", origvalue, True)
        End Set
    End Property
    Public ReadOnly Property PayScale_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("PayScale", lbl) Then lbl = EnsembleViewModel.GetTextString("PayScale", "Pay Scale")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property PayScale_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScale")
                Case TortenixCoreEnums.CheckVisibilityEnum.chkHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.chkVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.chkDefault
                    ' With default visibility the field is shown in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.vmDetail Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property PayScale_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("PayScale")
            If tt = "" Then tt = "Enter PayScale"
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' A description of a PayScale meant for display only. The DisplayName function should be used to populate all lists and combos.
    '''  </summary>
    <VSEditor("tblPayScale", "PayScaleDsc", maxlength:=30)>
    Public Property PayScaleDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PayScaleDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PayScaleDsc
                Else
                    If LKPayScaleViewModel IsNot Nothing Then Return LKPayScaleViewModel.GetValue(Of String)("PayScaleDsc") Else Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the description cannot be set to Nothing through
            ' this property. An empty string is accepted.
            If value IsNot Nothing Then
                Dim origvalue = ItemModel.PayScaleDsc
                Dim propertychanged As Boolean = ChangePropertyValue(ItemModel.PayScaleDsc, value, "PayScaleDsc")

                If propertychanged Then RaisePropertyChanged("PayScaleDsc")
                PropertyModified("PayScaleDsc", origvalue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PayScaleDsc_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("PayScaleDsc", lbl) Then lbl = EnsembleViewModel.GetTextString("PayScaleDsc", "Pay Scale")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property PayScaleDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScaleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.chkHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.chkVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.chkDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.vmDetail Then
                        ' With default visibility in detail mode, an empty description hides the
                        ' field. In Visual Basic, Nothing compares equal to "", so a missing
                        ' description hides it too.
                        If Me.PayScaleDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property PayScaleDsc_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("PayScaleDsc")
            If tt = "" Then tt = "Enter PayScaleDsc"
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' A flag indicating if the PayScale is an hourly rate
    '''  </summary>
    <VSEditor("tblPayScale", "IsHourlyRate")>
    Public Property IsHourlyRate() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IsHourlyRate
                Else
                    ' When neither a model nor a lookup exists, Nothing converts to False.
                    If LKPayScaleViewModel IsNot Nothing Then Return LKPayScaleViewModel.GetValue(Of Boolean)("IsHourlyRate") Else Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            Dim origvalue = ItemModel.IsHourlyRate
            Dim propertychanged As Boolean = ChangePropertyValue(ItemModel.IsHourlyRate, value, "IsHourlyRate")

            If propertychanged Then RaisePropertyChanged("IsHourlyRate")
            PropertyModified("IsHourlyRate", origvalue, True)
        End Set
    End Property
    Public ReadOnly Property IsHourlyRate_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("IsHourlyRate", lbl) Then lbl = EnsembleViewModel.GetTextString("IsHourlyRate", "Is Hourly Rate")
            Return lbl
        End Get
    End Property
    Public ReadOnly Property IsHourlyRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsHourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.chkHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.chkVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.chkDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.vmDetail Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property IsHourlyRate_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("IsHourlyRate")
            If tt = "" Then tt = "Enter IsHourlyRate"
            Return tt
        End Get
    End Property
#End Region

#Region "Display Properties"
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim ad = GetAbbrv()
                ' The abbreviation falls back from the user-defined value, to the lookup's value,
                ' to one derived from DisplayName.
                If ad = "" Then
                    If LKViewModel Is Nothing Then
                        ad = GetAbbreviation(Me.DisplayName)
                    Else
                        ad = LKViewModel.AbbrvDsc
                    End If
                End If
                Return ad
            End If
        End Get
    End Property


    Public ReadOnly Property DisplayName() As String
        Get
            Dim dis = GetDisplayName()

            ' The display name falls back from the user-defined value to the description. For a
            ' new record with no description, "Adding New Record" is shown.
            If dis = "" Then
                If LKViewModel Is Nothing Then
                    dis = IIf(PayScaleDsc Is Nothing, "", PayScaleDsc)
                    If dis = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then dis = "Adding New Record"
                        End If
                    End If
                Else
                    ' When a lookup is attached, its display name is used instead of the
                    ' description.
                    dis = LKViewModel.DisplayName
                End If
            End If
            Return dis
        End Get
    End Property

    Public ReadOnly Property LKPayScaleViewModel() As LKPayScaleViewModel
        Get
            ' A LKViewModel of another type makes CType throw. Nothing stays Nothing.
            Return CType(LKViewModel, LKPayScaleViewModel)
        End Get
    End Property

#Region "Linked Tables"
    ''' <summary>
    '''  Object holding list of PayScalePointViewModel
    '''  </summary>
    Public Property PayScalePointViewModelCollection() As PayScalePointViewModelCollection

    Private m_CurrentPayScalePointViewModel As PayScalePointViewModel
    ''' <summary>
    '''  Current related PayScalePointViewModel
    '''  </summary>
    Public Property CurrentPayScalePointViewModel() As PayScalePointViewModel
        Get
            Return m_CurrentPayScalePointViewModel
        End Get
        Set(value As PayScalePointViewModel)
            ' Change notification is raised only when the stored value actually changes.
            If ChangePropertyValue(m_CurrentPayScalePointViewModel, value) Then RaisePropertyChanged("CurrentPayScalePointViewModel")
        End Set
    End Property
    Public ReadOnly Property FormWidth() As Integer
        Get
            ' A width of zero or less means no user setting, so the 800 by 320 default applies.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If

        End Get
    End Property
    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 320
            End If
        End Get
    End Property
#End Region

#End Region
#Region "New"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of a PayScaleViewModel with the PayScaleModel provided 
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel">	Pointer to parent record card.  When supplied the Parent View Model is set as the parent's (ViewModel sets the ParentData property of the ViewModel so that property change events in the item view model are passed up the chain) </param>
    ''' <param name="ParentContainerViewModel">	Pointer to grand parent ConatinerViewModel.  Used to look up dependant ID values.</param>
    ''' <param name="ViewModel">(Optional) Pointer to the ICommonViewModel (ContainerViewModel, ItemViewModel or LinkedTableCollectionViewModel). If set to nothing ParentRecordCardViewModel is used. </param>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)

        'Class  constructor - Set parent and containers 
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Without an explicit view model, the parent record card receives this view model's
        ' notifications.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else

            Me.ParentViewModel = ViewModel
        End If

    End Sub
#End Region

#Region "Create Linked Table View Model"
    ''' <summary>
    ''' Instantiates all the LinkTableViewModels related to this form.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()

        'Create the instance of the Linked Table 
        PayScalePointViewModelCollection = New PayScalePointViewModelCollection(Me, ParentContainerViewModel, Me, True)

        ' The handler is attached to the inner vmList, so adding or removing pay points reaches
        ' LinkedTable_CollectionChanged.
        AddHandler PayScalePointViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

#End Region

#Region "Lookups"
    ''' <summary>
    ''' Set filter used to select the lookup list associated with this viewmodel 
    ''' </summary>
    ''' <returns>	Returns Boolean indicating if lookups loaded successfully </returns>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim success As Boolean = True

        ' There are no lookup filters for this record. The pay point list is emptied and the
        ' result is always True.
        PayScalePointViewModelCollection.ClearCollection()

        Return success
    End Function

    Protected Overrides Sub ClearDependencyLists()
        PayScalePointViewModelCollection.ClearCollection()
    End Sub
#End Region

#Region "Load Linked Tables"
    ''' <summary>
    ''' Load all the linked tables related to this form.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        ' This does nothing until DefineDependantViewModels has created the collection. An
        ' ItemModel must already be loaded.
        If PayScalePointViewModelCollection IsNot Nothing Then PayScalePointViewModelCollection.LoadDependantList(ItemModel.PayScalePointModels)
    End Sub

#End Region

#Region "Add Repeating Collection Model"

    ''' <summary>
    ''' Adds a new PayScalePointModel to PayScalePointModels, creates a new PayScalePointViewModel from this model and appends it to the todolist in the LinkTableViewmodel
    ''' </summary>
    ''' <returns>	Returns PayScalePointViewModel related to the PayScalePointModel</returns>
    Function AddPayScalePoint() As PayScalePointViewModel
        ' The point is first added to the model and then wrapped, so the model and the view model
        ' list stay in step.
        Dim c = ItemModel.AddPayScalePoint
        Dim cvm = PayScalePointViewModelCollection.Add(c)
        ' Marks the record as modified.
        MyBase.Modified = True
        Return cvm
    End Function
#End Region

#Region "Set Record ID"
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.PayScale = ID
    End Sub
#End Region

#Region "ViewModel Design Mode"
    Public Shared ReadOnly Property PayScaleViewModel_DesignMode As PayScaleViewModel
        Get
            ' This builds a design-time instance with empty models and never contacts the server.
            Dim rvm As New PayScaleViewModel
            Dim item As New PayScaleModel
            rvm.ItemModel = item

            Dim lk As New LKPayScaleModel
            Dim llkvm As New LKPayScaleViewModel()
            llkvm.LKPayScaleModel = lk
            rvm.LKViewModel = llkvm
            Return rvm
        End Get
    End Property
#End Region

#Region "Fetch"
    ''' <summary>
    ''' Runs GetPayScale in a synchronous manner
    ''' </summary>
    ''' <param name="ID">	  The ID of the related PayScale record  </param>
    ''' <returns>	Returns ServerReplyContext containing the result of the fetch </returns>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is set first so the parameterless overload fetches this record.
        Me.ID = ID
        Dim replyctx As ServerReplyContext
        replyctx = Await GetItem(IncludeDependantsMask)
        Return replyctx
    End Function

    ''' <summary>
    '''  Fetches a PayScale record whose ID was set in the constructor or with a call to setRecordID. Populates the PayScaleModel in the ItemModel property. 
    ''' </summary>
    ''' <returns>	Returns ServerReplyContext containing the result of the fetch </returns>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, nothing is fetched and an empty ServerReplyContext is
        ' returned. IncludeDependantsMask is still stored.
        If Me.UpdateRequired Then
            Dim lup = LookupsLoaded
            LookupsLoaded = Await LoadLookups()

            BeforeGetItem()

            Dim _PayScaleProxy As New PayScaleProxy
            Dim replyctx As ServerModelReplyContext(Of PayScaleModel)
            replyctx = Await _PayScaleProxy.GetPayScaleAsync(ID, Me.IncludeDependantsMask, False)
            If replyctx.Success Then
                ' A successful reply with no model is turned into a failure with a "not found"
                ' message. This keeps a blank ItemModel from ever being loaded as if it were a
                ' record.
                If replyctx.Model Is Nothing Then
                    replyctx.ResultInformation = ""
                    replyctx.Success = False
                    replyctx.ErrorContext = New ErrorContext(String.Format("PayScale with ID {0} not found", ID), "", "")
                    Return replyctx.ToServerReplyContext
                End If
                ' ItemModel must be set before LoadLinkedTables, which reads
                ' ItemModel.PayScalePointModels.
                Me.ItemModel = replyctx.Model
                'Load linked tables

                LoadLinkedTables()

                AfterGetItem()
                ' Tell the UI-bound related ViewModel the top level property (Model) has been changed
                RaisePropertyChanged("")
                ' Cleared after loading and notification, so a freshly fetched record starts out
                ' unmodified.
                Me.Modified = False
            End If
            Return replyctx.ToServerReplyContext
        End If
        Return New ServerReplyContext
    End Function
#End Region

#Region "Get Item"
    ''' <summary>
    ''' Fetches the LKPayScaleModel associated with this ID. Populates the PayScaleModel property 
    ''' </summary>
    ''' <returns>	Returns ServerReplyContext containing the result of the fetch </returns>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' A lookup is fetched only when none is attached yet. Otherwise an empty reply is
        ' returned.
        If LKViewModel Is Nothing Then
            Using PayScalePayScaleProxy As New PayScaleProxy
                Dim replyctx = Await PayScalePayScaleProxy.PayScaleLookupItemAsync(ID, False)
                If replyctx.Success Then
                    LKViewModel = New LKPayScaleViewModel With {.LKPayScaleModel = replyctx.Model}
                    Dim lup = Await LoadLookups()

                End If
                Return replyctx
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Save Record"
    ''' <summary>
    '''  Saves the PayScaleModel back the server database and then updates the LKPayScaleModel and its related viewmodel in the LKViewModelCollection to reflect (potentially) new values 
    ''' </summary>
    ''' <returns>	Returns ServerReplyContext confirming the result of the save.  </returns>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)


        Dim replyctx = OKToSave()

        If replyctx.Success Then


            StartScreenUpdate("Updating " & DisplayName, 0)

            ' DO ON-SERVER / LOCAL VALIDATION HERE
            '****************************************************
            replyctx = Await BeforeUpdateUserCode()
            If replyctx.Success Then
                Dim PayScaleProxy As New PayScaleProxy

                ' Only a record flagged as added, modified or deleted is sent. For an unchanged
                ' record the server update, AfterUpdateUserCode and the lookup refresh are all
                ' skipped, and the successful reply from BeforeUpdateUserCode is returned.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' One stage is counted before the awaited server update and one step of
                    ' progress after it.
                    UpdateStages += 1
                    replyctx = Await PayScaleProxy.UpdatePayScaleAsync(ItemModel, False)
                    UpdateProgress += 1
                    '****************************************************
                    ' Clean up after save

                    If replyctx.Success Then


                        Dim llkvm As LKPayScaleViewModelCollection = Nothing
                        ' The console's shared lookup collection is used only when it holds pay
                        ' scales. Otherwise llkvm stays Nothing, and the lookup list refresh, the
                        ' pay point sync and RefreshDependantList are all skipped.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKPayScaleViewModelCollection Then
                            llkvm = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKPayScaleViewModelCollection)
                        End If
                        replyctx = Await AfterUpdateUserCode()
                        If replyctx.Success Then
                            MyBase.Modified = False

                            ' This is called before ItemModel.AcceptAllChanges further down.
                            ' UpdateLKData branches on the model's WasAddedOrModified and
                            ' WasDeleted state, so moving it after that call may change which
                            ' branch runs.
                            Await UpdateLKData(PayScaleProxy, llkvm)

                            'Update LKViewModelCollection in ConsoleViewModel
                            If llkvm IsNot Nothing Then
                                llkvm.RefreshLookupList()
                                ' Save child collections
                                Dim _PayScalePointProxy As New PayScalePointProxy
                                ' Only the filtered list of pay points is walked, and entries
                                ' without an ItemModel are skipped.
                                For Each vm As PayScalePointViewModel In PayScalePointViewModelCollection.vmFilteredList
                                    If vm.ItemModel IsNot Nothing Then
                                        Await vm.UpdateLKData(_PayScalePointProxy)

                                    End If
                                Next
                                PayScalePointViewModelCollection.RefreshDependantList()
                            End If
                            'Tell the Form container to update the visible RelatedViewModel (not the ActiveRelatedViewModel as that may have changed)
                            RaisePropertyChanged("LKViewModel")
                            ' Changes are accepted only when both the server update and
                            ' AfterUpdateUserCode succeed. On any failure the model keeps its
                            ' pending change flags.
                            ItemModel.AcceptAllChanges()

                        End If
                    End If
                End If
            End If
            ' Reached on every path that does not throw after StartScreenUpdate, whatever the
            ' validation or server result, so the progress display is closed each time.
            EndScreenUpdate()
        End If
        Return replyctx
    End Function

#End Region

#Region "Update LKData"
    ''' <summary>
    ''' And the PayScaleModel and the supporting PayScaleViewModel/Model to the LKPayScaleModel lookup data
    ''' </summary>
    Public Async Function UpdateLKData(PayScaleProxy As PayScaleProxy, LKPayScaleViewModelCollection As LKPayScaleViewModelCollection) As Task


        ' A record that reports added or modified takes this branch. The deletion branch runs only
        ' otherwise.
        If ItemModel.WasAddedOrModified Then
            'update source PayScaleModel - This is actually not required but we'll keep it in case we have a reason to update it later. 
            Dim statsync As New syncPayScaleModel
            statsync.PayScale = PayScale
            statsync.PayScaleDsc = PayScaleDsc
            statsync.IsHourlyRate = IsHourlyRate
            statsync.Archive = Archive

            ' The sync record carries the four field values. Archive is read from the base class.
            Await PayScaleProxy.UpdatePayScaleToSyncAsync(True, statsync, False)

            If LKPayScaleViewModelCollection IsNot Nothing Then

                'if the LKPayScaleViewModelCollection is available (This is set in Save()) then update the lk collection 
                Dim lkctx = Await PayScaleProxy.PayScaleLookupItemAsync(PayScale, False)
                If lkctx.Success AndAlso lkctx.Model IsNot Nothing Then
                    Dim lkmod = lkctx.Model
                    ' A new record is appended to the lookup list. An existing entry keeps its
                    ' view model instance and only has its model replaced.
                    If ItemModel.WasAdded Then

                        If LKPayScaleViewModelCollection.vmLK IsNot Nothing Then
                            LKPayScaleViewModelCollection.vmLK.Add(New LKPayScaleViewModel() With {.LKPayScaleModel = lkmod})
                        End If
                    Else
                        ' Entries are matched by ID. If nothing matches, the list is left as it
                        ' is.
                        Dim lkvm = LKPayScaleViewModelCollection.vmLK.Where(Function(lk) lk.ID = PayScale).FirstOrDefault
                        If lkvm IsNot Nothing Then
                            lkvm.LKPayScaleModel = lkmod
                        End If
                    End If

                End If

            End If
        ElseIf ItemModel.WasDeleted Then
            Dim lkvm As LKPayScaleViewModel = Nothing
            Dim lkmod As LKPayScaleModel
            ' The lookup entry is removed before the delete is sent to sync. The delete sync is
            ' sent even when no collection was passed in.
            If LKPayScaleViewModelCollection IsNot Nothing Then
                lkvm = LKPayScaleViewModelCollection.vmLK.Where(Function(lk) lk.ID = PayScale).FirstOrDefault
                lkmod = lkvm.LKPayScaleModel
                LKPayScaleViewModelCollection.vmLK.Remove(lkvm)
            End If

            Await PayScaleProxy.DeletePayScaleToSyncAsync(True, PayScale, False)
        End If


    End Function
    ''' <summary>
    ''' Use this version if you are updating your own LKPayScaleViewModelCollection (usually PayScaleProxy is provided by the client sending in a pointer to a pre-existing PayScaleProxy)
    ''' </summary>
    Public Async Function UpdateLKData(PayScaleProxy As PayScaleProxy) As Task

        ' This does the same sync as the other overload but leaves every lookup list alone.
        If ItemModel.WasAddedOrModified Then
            'Also update the source PayScaleModel
            Dim statsync As New syncPayScaleModel
            statsync.PayScale = PayScale
            statsync.PayScaleDsc = PayScaleDsc
            statsync.IsHourlyRate = IsHourlyRate
            statsync.Archive = Archive

            Await PayScaleProxy.UpdatePayScaleToSyncAsync(True, statsync, False)

        ElseIf ItemModel.WasDeleted Then

            Await PayScaleProxy.DeletePayScaleToSyncAsync(True, PayScale, False)
        End If

    End Function
#End Region

#Region "Lookup"
    ''' <summary>
    '''  Loads Lookups into lists that connect to combos on cards 
    ''' </summary>
    ''' <returns>	Returns Boolean indicating if lookups loaded successfully </returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' There are no lookup lists to load, so this always reports success.
        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
