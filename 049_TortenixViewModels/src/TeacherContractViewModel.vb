Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class TeacherContractViewModel
    Inherits RecordCardBaseViewModel(Of TeacherContractModel)

#Region "DB Defined Field Properties"
#Region "TeacherContract - Guid - Record Key Field"
    <VSEditor("tblTeacherContract", "TeacherContract")>
    Public Property TeacherContract As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' -- If we actually have a Master Model, and that model includes the property, relay it, else, 
            '    Then, if we have a Lookup Model, grab it, else, no model value is available, return the 'nothing' value.
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherContract
            If LKTeacherContractViewModel IsNot Nothing Then Return LKTeacherContractViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Unlike the getter, the setter has no lookup fallback, so ItemModel must be set
            ' before any write, including SetRecordID.
            Dim OldValue As System.Guid = ItemModel.TeacherContract
            If ChangePropertyValue(ItemModel.TeacherContract, value, "TeacherContract") Then
                RaisePropertyChanged("TeacherContract")
            End If
            ' PropertyModified is called even when the value did not change.
            ' RaisePropertyChanged is called only when ChangePropertyValue reports a change.
            PropertyModified("TeacherContract", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the Display Value if filled in by the user, use in the VS_Editor property attribute
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TeacherContract", s) Then
                s = GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Gets the Visible Value of the Property at design time, use in the VS_Editor property attribute
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CallUserCode
                    ' In the user-code case the key field is shown in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the User Entered ToolTip Value and ableits the default is user code if nothing was entered
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("TeacherContract")
            ' This check also matches a Nothing tooltip, so either case falls back to the
            ' default text.
            If s = "" Then
                s = "Enter TeacherContract"
            End If
            Return s
        End Get
    End Property

#End Region
#Region "TeacherContractDsc - NVarChar - nullable field"
    ''' <summary>
    ''' Get the Property Value, if the ItemModel is defined, (the Master Model is in context) return that value, other wise call base to uset eh Lookup Model is available.
    ''' If we have an Item Model, we will alow writes to it's value when property is set.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    <VSEditor("tblTeacherContract", "TeacherContractDsc", MaxLength:=50)>
    Public Property TeacherContractDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TeacherContractDsc Value)"
            End If
            ' -- If we actually have a Master Model, and that model includes the property, relay it, else, 
            '    Then, if we have a Lookup Model, grab it, else, no model value is available, return the 'nothing' value.
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherContractDsc
            If LKTeacherContractViewModel IsNot Nothing Then Return LKTeacherContractViewModel.GetValue(Of String)("TeacherContractDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so binding cannot set the description to Nothing. An
            ' empty string is still written.
            If value Is Nothing Then Exit Property
            Dim OldValue As System.String = ItemModel.TeacherContractDsc
            If ChangePropertyValue(ItemModel.TeacherContractDsc, value, "TeacherContractDsc") Then
                RaisePropertyChanged("TeacherContractDsc")
            End If
            PropertyModified("TeacherContractDsc", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Gets the Display Value if filled in by the user, use in the VS_Editor property attribute
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherContractDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("TeacherContractDsc", s) Then
                s = GetTextString("TeacherContractDsc", "Teacher Contract")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible Value of the Property at design time, use in the VS_Editor property attribute
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherContractDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContractDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CallUserCode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' description is hidden in display mode as well as an empty one.
                        If TeacherContractDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets the User Entered ToolTip Value and ableits the default is user code if nothing was entered
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherContractDsc_ToolTip As String
        Get
            Dim s = UserDefinedToolTip("TeacherContractDsc")
            If s = "" Then
                s = "Enter TeacherContractDsc"
            End If
            Return s
        End Get
    End Property
#End Region

#End Region


    Private m_CurrentTeacherContractYearViewModel As TeacherContractYearViewModel

#Region "Linking Properties"
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If
            Dim s As String = GetAbbrv()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    ' With no lookup view model, the abbreviation is derived from DisplayName,
                    ' so it follows the description or the placeholder text.
                    s = GetAbbreviation(Me.DisplayName)
                Else
                    s = LKViewModel.AbbrvDsc
                End If
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Dim s As String = GetDisplayName()
            If s = "" Then
                If LKViewModel Is Nothing Then
                    ' The description is guarded against Nothing before the empty check that
                    ' decides whether to show the new-record placeholder.
                    s = IIf(TeacherContractDsc Is Nothing, "", TeacherContractDsc)
                    If s = "" Then
                        ' The placeholder is only shown for a model that is being added. An
                        ' existing record with no description gets an empty name.
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            s = "Adding New Record"
                        End If
                    End If
                Else
                    s = LKViewModel.DisplayName
                End If
            End If
            Return s
        End Get
    End Property

    Public Property TeacherContractYearViewModelCollection As TeacherContractYearViewModelCollection
#Region "CurrentTeacherContractYearViewModel"
    Public Property CurrentTeacherContractYearViewModel As TeacherContractYearViewModel
        Get
            Return m_CurrentTeacherContractYearViewModel
        End Get
        Set(value As TeacherContractYearViewModel)
            ' The property name is passed empty and the change is raised explicitly under this
            ' property's name.
            If ChangePropertyValue(m_CurrentTeacherContractYearViewModel, value, "") Then
                RaisePropertyChanged("CurrentTeacherContractYearViewModel")
            End If
        End Set
    End Property
#End Region

#End Region

    Public ReadOnly Property FormWidth As Integer
        Get
            ' Any value of zero or less falls back to the default. The user value is read
            ' twice, so both reads should return the same value.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKTeacherContractViewModel)

    Public ReadOnly Property LKTeacherContractViewModel As LKTeacherContractViewModel
        Get
            ' A lookup view model of another type throws InvalidCastException here. Nothing
            ' passes through as Nothing.
            Return CType(LKViewModel, LKTeacherContractViewModel)
        End Get
    End Property

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        MyBase.new()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no separate view model is given, the parent record card also serves as the
        ' parent view model.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    ''' <summary>
    ''' Part of the {new()} process, this loads the Linked view model collections.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()
        ' The collection and its handler are created here. ClearDependencyLists and
        ' SetLookupValues use the collection without a Nothing check, so this must run first.
        TeacherContractYearViewModelCollection = New TeacherContractYearViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
        AddHandler TeacherContractYearViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

    ''' <summary>
    ''' Overrides the base method {SetLookupValues}, and is use to update any colum value that should be shown in a dataview grid.
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function SetLookupValues() As Boolean
        SetLookupValues = True
        ' Setting lookup values empties the year collection, so it must be reloaded afterwards
        ' through LoadLinkedTables.
        TeacherContractYearViewModelCollection.ClearCollection()
    End Function


    ''' <summary>
    ''' Part of the {new()} chain, this clears all the dependant list
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
        TeacherContractYearViewModelCollection.ClearCollection()
    End Sub

    ''' <summary>
    ''' Loads the Model dependant list into the associated View Model,
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        ' -- NOTE: Load each Dependant table view model with it's Model list.
        If TeacherContractYearViewModelCollection IsNot Nothing Then
            ' ItemModel must be set. Only the collection is checked for Nothing.
            TeacherContractYearViewModelCollection.LoadDependantList(ItemModel.TeacherContractYearModels)
        End If
    End Sub

    Public Function AddTeacherContractYear() As TeacherContractYearViewModel
        ' The model is added to ItemModel first and then wrapped in a view model, so both
        ' lists hold the new year. Setting Modified lets Save pick up the change.
        Dim NewModel As TeacherContractYearModel = ItemModel.AddTeacherContractYear()
        Dim NewVM As TeacherContractYearViewModel = TeacherContractYearViewModelCollection.Add(NewModel)
        Modified = True
        Return NewVM
    End Function

    Public Overrides Sub SetRecordID(ID As Guid)
        ' This goes through the TeacherContract setter, so it raises change notification and
        ' PropertyModified and needs ItemModel.
        TeacherContract = ID
    End Sub

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK IsNot Nothing Then
                ' Archived years are left out. A new filtered list is built on every read, and
                ' it is Nothing until LoadLookups has run.
                Return AcademicYearLK.Where(Function(x) x.Archive = False).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Shared ReadOnly Property TeacherContractViewModel_DesignMode As TeacherContractViewModel
        Get
            ' Builds an empty model and lookup pair for the designer, with no server call.
            Dim ViewModel As New TeacherContractViewModel
            Dim Model As New TeacherContractModel
            ViewModel.ItemModel = Model

            Dim LKModel As New LKTeacherContractModel
            Dim LKViewModel As New LKTeacherContractViewModel
            LKViewModel.LKTeacherContractModel = LKModel
            ViewModel.LKViewModel = LKViewModel


            Return ViewModel
        End Get
    End Property

    ''' <summary>
    ''' Gets the designated item from the database.  Will also get all related Dependant Records if included in the {IncludeDependants} parameter.
    ''' </summary>
    ''' <param name="ID">Guid = The Guid Key associated with the instance.</param>
    ''' <param name="IncludeDependantsMask">Integer = The {IncludeDependantsMask} value that defines whether or not to return dependant records.
    ''' It is recomended that you set this to false, then load only the dependant collections that are needed by the formview.</param>
    ''' <which>This one takes the ID of the instance to load.</which>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim prr As ServerReplyContext
        ' The ID is stored first because the overload below reads Me.ID to choose the record.
        Me.ID = ID
        prr = Await GetItem(IncludeDependantsMask)
        Return prr
    End Function


    ''' <summary>
    ''' Gets the designated item from the database.  Will also get all related Dependant Records if included in the {IncludeDependants} parameter.
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Integer = The {IncludeDependantsMask} value that defines whether or not to return dependant records.
    ''' It is recomended that you set this to false, then load only the dependant collections that are needed by the formview.</param>
    ''' <which>This one uses the instance's current ID value.</which>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' -- Set Include Dependants Mask
        '    The Dependants Mask is the Record Card Level variable that controls whether or not dependant models will be loaded when retrieved.
        '    1 - This is the number assigned to the largest (highest level record card) Dependant Model.  Multiple Dependant Models are handles by the 
        '        BaseDataTable Class.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' -- If Update isn't required, simply return success.
        If UpdateRequired() = False Then
            ' When no update is needed, this returns at once without loading lookups or
            ' calling the server, and ItemModel is left as it was.
            Return New ServerReplyContext
        End If

        ' -- Set {LookupsLoaded} here so that we don't return into more than once
        LookupsLoaded = Await LoadLookups()

        ' -- Any tasks that need to happen before the update are processed here:
        BeforeGetItem()

        ' -- Create the Proxy that goes to the server and gets the record.
        Dim TeacherContractProxy As New TeacherContractProxy
        Dim rc As ServerModelReplyContext(Of TeacherContractModel)
        rc = Await TeacherContractProxy.GetTeacherContractAsync(ID, Me.IncludeDependantsMask, False)

        If rc.Success Then
            ' The server can report success with no model. This is turned into a failure with
            ' a not-found message, so callers only need to check Success.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                rc.ErrorContext = New ErrorContext(String.Format("TeacherContract with ID {0} not found", ID), "", "")
                Return rc.ToServerReplyContext
            End If

            ' ItemModel must be assigned before LoadLinkedTables, which reads
            ' ItemModel.TeacherContractYearModels to fill the year collection.
            ItemModel = rc.Model

            LoadLinkedTables()

            AfterGetItem()
            ' An empty property name asks bindings to refresh every property, since the whole
            ' model was replaced.
            RaisePropertyChanged("")

            ' Cleared last, after the linked tables and AfterGetItem have run, so changes made
            ' while loading do not leave the record marked as modified.
            Modified = False

        End If
        Return rc.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        If LKViewModel Is Nothing Then
            Using proxy As New TeacherContractProxy
                With proxy
                    Dim rc = Await .TeacherContractLookupItemAsync(Me.ID, False)
                    If rc.Success Then
                        Me.LKViewModel = New LKTeacherContractViewModel With {.LKTeacherContractModel = rc.Model}
                        Await LoadLookups()
                    End If
                    Return rc
                End With
            End Using
        End If
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Save changes to this Model back to the database.
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim prr As New ServerReplyContext
        prr = OKToSave()
        If prr.Success = False Then Return prr

        ' -- This tells the containing screen to open the progress meter position
        StartScreenUpdate("Updating " & DisplayName, 0)

        ' -- Now we run the user code that happens before an update takes place.  This is the first of three 
        '    Locations where this procedures is called, and represents any actions that the user wants to take
        '    before the record update procedure is started.
        prr = Await BeforeUpdateUserCode()
        ' If BeforeUpdateUserCode fails, or the model is not added, modified or deleted, no
        ' server call is made and prr keeps the earlier result.
        If prr.Success Then

            ' -- Create proxy to work against.
            Dim TeacherContractProxy As New TeacherContractProxy

            ' -- We only update the parent model here, if it has been changed/modified or, in the case of an add, newly added.
            '    Also, we will only update the {Item Model} of the {Master Class Type}
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                ' -- Tell the user where we are at with the update.
                UpdateStages += 1

                prr = Await TeacherContractProxy.UpdateTeacherContractAsync(ItemModel, False)
                UpdateProgress += 1

                If prr.Success Then

                    ' -- The code below is to update the Lookup Table records, if this ViewModel is included in the LookupCategory Window
                    Dim LKViewModelCollection As LKTeacherContractViewModelCollection = Nothing

                    ' A local lookup list is used only when the console's current display
                    ' collection holds this type. Otherwise the collection stays Nothing and
                    ' only the server sync table is updated.
                    If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKTeacherContractViewModelCollection Then
                        LKViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKTeacherContractViewModelCollection)
                    End If

                    ' AfterUpdateUserCode runs after the server write but before the change
                    ' marks are cleared. If it fails, Modified stays set, the lookup sync is
                    ' skipped and AcceptAllChanges is not called, even though the record was
                    ' already written.
                    prr = Await AfterUpdateUserCode()
                    If prr.Success Then

                        'Clear change marks since the update was successful
                        Me.Modified = False

                        'Must be second.  This will write the lk table info if the containing viewmodel was part of the {LookupCategoryViewModel}
                        Await UpdateLKData(TeacherContractProxy, LKViewModelCollection)

                        'Can be first or last
                        If LKViewModelCollection IsNot Nothing Then
                            ' The local list and the year items are refreshed only when a
                            ' local lookup collection exists. The server sync for this record
                            ' in UpdateLKData runs either way.
                            LKViewModelCollection.RefreshLookupList()

                            ' -- Going through each of the dependant tables, write out the lk table data into the external lk tables so that the ID/Display name
                            '    data is available.
                            '    1. Get a proxy to wok against for writes.
                            Dim TeacherContractYearProxy As New Tortenix.DataProxy.TeacherContractYearProxy()
                            '    2. Iterate through the Dependants View model collection and run the Lookup Table Write against each item.
                            For Each x In TeacherContractYearViewModelCollection.vmFilteredList
                                If x.ItemModel IsNot Nothing Then
                                    ' Year items with no model are skipped. Each remaining
                                    ' item writes its own lookup data through the shared year
                                    ' proxy.
                                    Await x.UpdateLKData(TeacherContractYearProxy)
                                End If
                            Next

                            ' -- Tell all depenedant tables that their composites need to be refreshed.
                            TeacherContractYearViewModelCollection.RefreshDependantList()

                        End If

                        ' -- Raise the {LKViewModel} so that the dashboard list will refresh with the latest version
                        RaisePropertyChanged("LKViewModel")

                        ' -- Now we accept all the changes in the Item Model so that the update pattern will reset for the next cycle
                        ItemModel.AcceptAllChanges()


                    End If
                End If
            End If
        End If

        ' -- This tells the containing screen to close the progress meter
        EndScreenUpdate()

        ' EndScreenUpdate runs on every path after StartScreenUpdate, including a failed
        ' update. An OKToSave failure returns before the meter is opened.
        Return prr
    End Function

    ''' <summary>
    ''' Updates the LKModel in the LK table with any and all data values.  Call this one to create a new LK record
    ''' and update LK data in a list.  This is the version that is called AFTER a successful record save for the normal Save() Function.
    ''' </summary>
    ''' <param name="TeacherContractProxy">Proxy object passed in from SQL Update</param>
    Public Async Function UpdateLKData(ByVal TeacherContractProxy As TeacherContractProxy, ByVal LKTeacherContractViewModelCollection As LKTeacherContractViewModelCollection) As Task
        '' -- This updates the record in the Sync table.  If the record doesn't exist, it will be created.  
        ''    If the record has been marked for deletion (Archive = true on the full schema record), it will be purged from the LK record as well.
        ''    In this case, we don't want to be refreshing the lcal lists.

        Dim skpr1 As ServerReplyContext

        ' -- If we have modified any data values, OR if the model is new, then 
        '    Modify the LK data values

        If ItemModel.WasAddedOrModified Then
            ' UpdateLKData must run before AcceptAllChanges in Save, because these WasAdded,
            ' WasModified and WasDeleted checks read the change marks that AcceptAllChanges
            ' resets.
            Dim li As syncTeacherContractModel = New syncTeacherContractModel
            li.TeacherContract = TeacherContract
            li.TeacherContractDsc = TeacherContractDsc
            li.Archive = Archive
            skpr1 = Await TeacherContractProxy.UpdateTeacherContractToSyncAsync(True, li, False)

            If LKTeacherContractViewModelCollection IsNot Nothing Then

                ' The lookup record is fetched back from the server after the sync write, so
                ' the local list holds the server's version of the lookup model rather than
                ' one built here.
                Dim skpr = Await TeacherContractProxy.TeacherContractLookupItemAsync(Me.TeacherContract, False)
                If skpr.Success Then
                    If skpr.Model IsNot Nothing Then

                        ' A newly added record is appended to the local list. An existing one
                        ' has its model replaced in place, matched by ID.
                        If ItemModel.WasAdded Then
                            If LKTeacherContractViewModelCollection.vmLK IsNot Nothing Then
                                LKTeacherContractViewModelCollection.vmLK.Add(New LKTeacherContractViewModel With {.LKTeacherContractModel = skpr.Model})
                            End If
                        Else
                            With LKTeacherContractViewModelCollection
                                Dim lk = (.vmLK.Where(Function(lk1) lk1.ID = TeacherContract)).FirstOrDefault
                                If LKTeacherContractViewModelCollection IsNot Nothing Then
                                    lk.LKTeacherContractModel = skpr.Model
                                End If
                            End With
                        End If

                    End If

                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            ' -- Remove the lookup record
            Dim lk As LKTeacherContractViewModel = Nothing
            Dim lkm As LKTeacherContractModel

            ' -- First, get the lklist and remove it from the list
            If LKTeacherContractViewModelCollection IsNot Nothing Then
                ' The record is removed from the local list first, then deleted from the
                ' server sync table. The server delete runs even when no local collection was
                ' passed.
                lk = LKTeacherContractViewModelCollection.vmLK.Where(Function(lk1) lk1.ID = TeacherContract).FirstOrDefault
                lkm = lk.LKTeacherContractModel
                LKTeacherContractViewModelCollection.vmLK.Remove(lk)
            End If

            ' -- Then, remove it from the server sync table    
            skpr1 = Await TeacherContractProxy.DeleteTeacherContractToSyncAsync(True, TeacherContract, False)
        End If

    End Function

    ''' <summary>
    ''' Updates the LKModel in the LK table with any and all data values.  Call this one to create a new LK record
    ''' and update LK data in a list.  This is the version that is called AFTER a successful record save for the normal Save() Function.
    ''' </summary>
    ''' <param name="TeacherContractProxy">Proxy object passed in from SQL Update</param>
    Public Async Function UpdateLKData(ByVal TeacherContractProxy As TeacherContractProxy) As Task
        '' -- This updates the record in the Sync table.  If the record doesn't exist, it will be created.  
        ''    If the record has been marked for deletion (Archive = true on the full schema record), it will be purged from the LK record as well.
        ''    In this case, we don't want to be refreshing the lcal lists.

        Dim skpr1 As ServerReplyContext

        ' -- If we have modified any data values, OR if the model is new, then 
        '    Modify the LK data values

        If ItemModel.WasAddedOrModified Then
            ' This overload only writes to the server sync table and never touches a local
            ' lookup list.
            Dim li As syncTeacherContractModel = New syncTeacherContractModel
            li.TeacherContract = TeacherContract
            li.TeacherContractDsc = TeacherContractDsc
            li.Archive = Archive
            skpr1 = Await TeacherContractProxy.UpdateTeacherContractToSyncAsync(True, li, False)


        ElseIf ItemModel.WasDeleted Then
            ' -- Remove it from the server sync table    
            skpr1 = Await TeacherContractProxy.DeleteTeacherContractToSyncAsync(True, TeacherContract, False)
        End If

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while the server
            ' request is pending returns True at once, before AcademicYearLK has been filled.
            LookupsLoaded = True

            Dim AcademicYearProxy As New AcademicYearProxy
            ' ConfigureAwait(False) lets the rest of this method resume off the caller's
            ' context, so AcademicYearLK may be assigned and the change notifications below
            ' raised on a background thread.
            Dim rc = Await AcademicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
            Dim list As New List(Of LKAcademicYearViewModel)
            If rc.Success Then
                For Each lkModel In rc.ModelList
                    Dim lkVM As New LKAcademicYearViewModel
                    lkVM.LKAcademicYearModel = lkModel
                    list.Add(lkVM)
                Next
                AcademicYearLK = list
            Else
                ' On a failed call the list is empty rather than Nothing, so after any load
                ' AvailableAcademicYearLK returns a list.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If

            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")
            RaisePropertyChanged("AcademicYear_DisplayName")
        End If
        ' Always returns True, even when the server call failed, so GetItem's LookupsLoaded
        ' stays True and the lookup list is not fetched again on a later GetItem.
        Return True
    End Function

End Class
