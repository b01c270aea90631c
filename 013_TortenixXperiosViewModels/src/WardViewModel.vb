Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Partial Public Class WardViewModel
    Inherits RecordCardBaseViewModel(Of WardModel)

#Region "Property Bindings"
    <VSEditor("tblWard", "LocalAuthority")>
    Public Property LocalAuthority As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.LocalAuthority.HasValue = True Then
                        Return ItemModel.LocalAuthority
                    Else
                        Return Nothing
                    End If
                Else
                    'comment: for cards with templated value, try the templating values
                    If LKWardViewModel IsNot Nothing Then
                        ' With no ItemModel, the value comes from the lookup template. It is
                        ' Nothing when neither is present.
                        Return LKWardViewModel.GetValue(Of Guid?)("LocalAuthority")
                    End If
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Without a loaded ItemModel, the setter does nothing. Templated values are read-only
            ' here.
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.LocalAuthority
            ' ChangePropertyValue returns True only when the value changed. Visibility and the
            ' selected local authority lookup depend on this value, so they are refreshed with it.
            If ChangePropertyValue(ItemModel.LocalAuthority, value, NameOf(LocalAuthority)) = True Then
                RaisePropertyChanged(NameOf(LocalAuthority))
                RaisePropertyChanged(NameOf(LocalAuthority_Visible))
                RaisePropertyChanged(NameOf(LocalAuthority_LocalAuthorityLK))
            End If
            ' Runs even when the value did not change, with the value from before the set.
            Me.PropertyModified(NameOf(LocalAuthority), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' A user-defined label takes precedence over the language string.
            If UserGetLabelDsc(NameOf(LocalAuthority), strLabelDsc) = True Then Return strLabelDsc
            Return XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
        End Get
    End Property
    Public Property LocalAuthority_IsChecked As Boolean
        Get
            Return LocalAuthority.HasValue
        End Get
        Set(value As Boolean)
            ' Unchecking clears LocalAuthority. Checking selects the first entry of the filtered
            ' lookup list. If that list is empty, a message is shown and LocalAuthority stays
            ' unset.
            Dim blnOldValue As Boolean = LocalAuthority.HasValue
            If value = False Then
                LocalAuthority = Nothing
            Else
                If AvailableLocalAuthorityLK Is Nothing OrElse AvailableLocalAuthorityLK.Count = 0 Then
                    DisplayMessage("Select " & LocalAuthority_Label, "No 'Local Authoritys' found. Please close this form and define at least one 'Local Authority' in order to select this option")
                Else
                    LocalAuthority_LocalAuthorityLK = Me.AvailableLocalAuthorityLK(0)
                    RaisePropertyChanged(NameOf(LocalAuthority_LocalAuthorityLK))
                End If
            End If
            RaisePropertyChanged(NameOf(LocalAuthority_IsChecked))
            RaisePropertyChanged(NameOf(LocalAuthority_Visible))
            Me.PropertyModified(NameOf(LocalAuthority_IsChecked), blnOldValue, True)
        End Set
    End Property
    Public ReadOnly Property LocalAuthority_Visible As Boolean
        Get
            ' User code decides first. When it leaves visibility unspecified, Full mode hides the
            ' field while it has no value, and other modes always show it. Any other enum value
            ' hides it.
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthority))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Full Then
                        If LocalAuthority.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(LocalAuthority))
            ' An empty or Nothing user tooltip falls back to the language string.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("LocalAuthority_ToolTip", "Enter Local Authority")
            Return strToolTip
        End Get
    End Property
    <VSEditor("tblWard", "Ward")>
    Public Property Ward As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Ward
            Else
                'comment: for cards with templated value, try the templating values
                If LKWardViewModel IsNot Nothing Then
                    ' The template stores the ward key under "ID", not "Ward".
                    Return LKWardViewModel.GetValue(Of Guid)("ID")
                End If
                'comment: return most likely default value because template not resolved correctly or defaulted value yet to be set
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.Ward
            If ChangePropertyValue(ItemModel.Ward, value, NameOf(Ward)) = True Then
                RaisePropertyChanged(NameOf(Ward))
            End If
            Me.PropertyModified(NameOf(Ward), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Ward_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Ward), strLabelDsc) = True Then Return strLabelDsc
            Return XperiosLanguage.GetLanguageString("Ward", "Ward")
        End Get
    End Property
    Public ReadOnly Property Ward_Visible As Boolean
        Get
            ' With visibility unspecified, the Ward field is shown in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(Ward))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Full Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Ward_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(Ward))
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Ward_ToolTip", "Enter Ward")
            Return strToolTip
        End Get
    End Property
    <VSEditor("tblWard", "WardDsc", MaxLength:=100)>
    Public Property WardDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WardDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.WardDsc
            Else
                'comment: for cards with templated value, try the templating values
                If LKWardViewModel IsNot Nothing Then
                    Return LKWardViewModel.GetValue(Of String)(NameOf(WardDsc))
                End If
                'comment: return most likely default value because template not resolved correctly or defaulted value yet to be set
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so binding cannot null the description. An empty
            ' string is stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.WardDsc
            If ChangePropertyValue(ItemModel.WardDsc, value, NameOf(WardDsc)) = True Then
                RaisePropertyChanged(NameOf(WardDsc))
            End If
            Me.PropertyModified(NameOf(WardDsc), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property WardDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(WardDsc), strLabelDsc) = True Then Return strLabelDsc
            Return XperiosLanguage.GetLanguageString("WardDsc", "Ward")
        End Get
    End Property
    Public ReadOnly Property WardDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(WardDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Full Then
                        ' In Visual Basic, Nothing = "" is True, so a null description also hides
                        ' the field in Full mode.
                        If WardDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property WardDsc_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip(NameOf(WardDsc))
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("WardDsc_ToolTip", "Enter Ward")
            Return strToolTip
        End Get
    End Property
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            ' Fallback order is GetAbbrv, then the lookup view model, then an abbreviation built
            ' from DisplayName.
            Dim strAbbrvDsc = GetAbbrv()
            If strAbbrvDsc = "" Then
                If LKViewModel Is Nothing Then
                    strAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    strAbbrvDsc = LKViewModel.AbbrvDsc
                End If
            End If
            Return strAbbrvDsc
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Fallback order is GetDisplayName, then the lookup view model, then WardDsc. The
            ' "Adding New Record" text is used only when the description is empty and the record
            ' is newly added.
            Dim strDisplay = GetDisplayName()
            If strDisplay = "" Then
                If LKViewModel Is Nothing Then
                    'remark: change this to one of the ViewModel properties to be used as the display name. 
                    strDisplay = If(WardDsc, "")
                    If strDisplay = "" Then
                        If Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then
                            strDisplay = "Adding New Record"
                        End If
                    End If
                Else
                    strDisplay = LKViewModel.DisplayName
                End If
            End If
            Return strDisplay
        End Get
    End Property
    Public ReadOnly Property LKWardViewModel As LKWardViewModel
        Get
            ' Gives Nothing when LKViewModel is Nothing. DirectCast throws if it holds another
            ' type.
            Return DirectCast(LKViewModel, LKWardViewModel)
        End Get
    End Property
#End Region

#Region "Constructor and Initialisation"
    Private Property ParentExtractViewModel As WardViewModel
    Public Sub New()
    End Sub
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        'remark: this constructor is used for all models that are dependants in a parent to child relationship
        '        where there will be only one child and therefore will not be usingn any lookups
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        ' Runs after the root, the parent and the complex flag are set, so initialisation sees all
        ' three.
        Call Me.InitialiseViewModel()
    End Sub
    Protected Overrides Function SetLookupValues() As Boolean

        Return True
    End Function
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Throws InvalidCastException unless the argument is a WardViewModel.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, WardViewModel)
    End Sub
    Protected Overrides Sub ClearDependencyLists()

    End Sub
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the Ward setter, so it does nothing without an ItemModel and otherwise
        ' records the change.
        Me.Ward = ID
    End Sub
#End Region

#Region "Linked Tables and Lookup Collections"
#Region "Properties"
    Public Property LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
        Get
            Return _LocalAuthorityLK
        End Get
        Set(value As List(Of LKLocalAuthorityViewModel))
            _LocalAuthorityLK = value
        End Set
    End Property
    Private _LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
    Private m_LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
    Public ReadOnly Property AvailableLocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
        Get
            ' Nothing means the lookups have not been loaded. A failed load gives an empty list
            ' instead.
            If LocalAuthorityLK Is Nothing Then Return Nothing
            Return Me.FilterLookup(NameOf(LocalAuthority), LocalAuthorityLK)
        End Get
    End Property
    <VSEditor("tblLocalAuthority", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property LocalAuthority_LocalAuthorityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"
            ' Gives Nothing when no local authority is selected. The Full-mode visibility check
            ' below treats that as empty.
            Return LocalAuthority_LocalAuthorityLK?.LocalAuthorityDsc
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(LocalAuthority_LocalAuthorityDsc), strLabelDsc) = True Then Return strLabelDsc
            Return XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthority_LocalAuthorityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Full Then
                        If LocalAuthority_LocalAuthorityDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLocalAuthority", "LocalAuthorityNo", MaxLength:=10)>
    Public ReadOnly Property LocalAuthority_LocalAuthorityNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityNo Value)"
            Return LocalAuthority_LocalAuthorityLK?.LocalAuthorityNo
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(LocalAuthority_LocalAuthorityNo), strLabelDsc) = True Then Return strLabelDsc
            Return XperiosLanguage.GetLanguageString("LocalAuthorityNo", "Local Authority No")
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthority_LocalAuthorityNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Full Then
                        If LocalAuthority_LocalAuthorityNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("LocalAuthority_Archive", strLabelDsc) = True Then Return strLabelDsc
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthority_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Full Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Methods"
#Region "Get Item"
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first, because the overload below loads by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'comment: determine if the data needs to be retrieved
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a default reply is returned and the lookups, ItemModel and
        ' Modified are left as they are.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        'comment: first load lookups
        With Me
            ' LoadLookupsAsync always returns True, so LookupsLoaded is True from here on. Later
            ' calls skip the lookup fetch.
            .LookupsLoaded = Await .LoadLookupsAsync()
        End With

        Call BeforeGetItem()

        Using Proxy As New WardProxy(UseMaster, False)
        Dim Reply = Await Proxy.GetWardModelAsync(ID)
        With Reply
            'comment: If successful update the view model
            '         if not let the caller handle this condition
            If .Success = True Then     'comment: This is true if the sql connected, the sp executed. - both MUST be true to proceed
                ' A successful call with no model means the ID was not found. It is turned into a
                ' failure with an error context, and ItemModel and Modified keep their previous
                ' values.
                If .Model Is Nothing Then
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext($"Ward with ID {ID} not found", "", "")
                    Return .ToServerReplyContext
                End If
                ' ItemModel is set before LoadLinkedTablesAsync and AfterGetItemAsync so both see
                ' the new record. Modified is cleared after them, so changes they make do not
                ' leave the record marked as changed.
                ItemModel = .Model

                'comment: sql success here means the SP executed ok
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                'comment: mark the view model as up to date
                Modified = False
            End If
            Return .ToServerReplyContext
        End With
        End Using
    End Function
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' An existing lookup view model is kept, and no server call is made.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        'comment: only called when the view model is populated by itself i.e.: not part of an extract or member of any collection (dependant)
        Using Proxy As New WardProxy(UseMaster, False)
            Dim Reply = Await Proxy.WardLookupItemAsync(ID)
            If Reply.Success = True Then
                LKViewModel = New LKWardViewModel With {
                    .LKWardModel = Reply.Model
                }
                ' Refreshes the lookup lists only if they have not been loaded yet.
                Await LoadLookupsAsync()
            End If
            Return Reply
        End Using
    End Function
#End Region
#Region "Get Linked Tables and Lookups not Complex"
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This view model has no linked tables, so an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region
#Region "Save"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'comment: start of modified save data methods
        'remark: type #2. This methods runs first, then it calls the process usercode.

        Dim Reply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        'comment: for modal edit only: . [ModelDialogResult] will be set to Cancel if aborted
        If Reply.Success Then
            Using Proxy As New WardProxy(UseMaster, False)

            ' An unchanged model makes no server call, but Reply is still successful, so
            ' AfterUpdateProcessUserCodeAsync still runs below.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                Reply = Await BeforeUpdateUserCodeAsync()
                'comment: For modal edit only: . [ModelDialogResult] will be set to Cancel if aborted
                '         . Add your own logic and call ctx.Abort() if the save operation needs to be aborted
                UpdateStages += 1

                If Reply.Success = True Then Reply = Await Proxy.UpdateWardModelAsync(ItemModel)
                UpdateProgress += 1
                If Reply.Success = True Then
                    'comment: If all left over changes are accepted from child collections
                    Reply = Await AfterUpdateUserCodeAsync()
                    'comment: can return validation errors if required, and will stop the return value of success from being true
                    If Reply.Success = True Then
                        'comment: mark the view model as up to date
                        Modified = False

                        Dim LKWardViewModelCollection As LKWardViewModelCollection = Nothing
                        'comment: return a reference to the selected item in the base form
                        If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing Then LKWardViewModelCollection = TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKWardViewModelCollection)
                        ' UpdateLKDataAsync branches on the WasAdded, WasModified and WasDeleted
                        ' state of ItemModel, so it has to stay ahead of AcceptAllChanges below.
                        Await UpdateLKDataAsync(Proxy, LKWardViewModelCollection)     'comment: only need to use one of the options
                        If LKWardViewModelCollection IsNot Nothing Then
                            LKWardViewModelCollection.RefreshLookupList()
                        End If
                        'comment: using the LKViewModel we need to raised event for any property that we want to be updated on the Display Form. 
                        RaisePropertyChanged(NameOf(LKViewModel))
                        'comment: Clear the dataview changes because we loaded the saved data via the Proxy.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            End Using
        End If
        ' The after-process user code runs only when every earlier step succeeded. A failed
        ' before-process step returns its own reply with nothing saved.
        If Reply.Success Then
            'comment: end of modified save data methods
            Reply = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return Reply

        'remark: end of type #2....do not add code after here
    End Function
    ''' <summary>
    ''' Writes the saved ward to the sync table, then brings the shared lookup collection in line.
    ''' An added record is appended and made current. A modified record has its lookup model
    ''' replaced. A deleted record is removed, and the deletion is always sent to the sync table
    ''' whether or not a collection was given.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal WardProxy As WardProxy, LKWardViewModelCollection As LKWardViewModelCollection) As Task
        'comment: for [View Mode] = full. Update Ward data to the Sync Table ready for transbase server abort this save operation.
        '          Same update in the GetDataTask
        With WardProxy
            'comment: add new records to the sync table, then remove from slave if processing a record in master list
            If Me.ItemModel.WasAddedOrModified = True Then
                ' The sync row is built from the view model properties. With ItemModel set, these
                ' read straight from ItemModel.
                Await .UpdateWardToSyncAsync(True, New WardModel With {.Ward = Ward, .WardDsc = WardDsc, .LocalAuthority = LocalAuthority, .Archive = Archive})

                'comment: Get the sql modified data. Transbase will update these records after we update the extract in the client.
                If LKWardViewModelCollection IsNot Nothing Then
                    Dim LookupReply = Await .WardLookupItemAsync(Ward)
                    ' If the lookup read fails or returns no model, the collection is left
                    ' unchanged, although the sync row above has already been written.
                    If LookupReply.Success = True AndAlso LookupReply.Model IsNot Nothing Then
                        Dim LKModel As LKWardModel = LookupReply.Model
                        Dim CurrentLKSelected As LKWardViewModel = Nothing
                        'comment: If new record then very likely @IsMaster = false

                        If ItemModel.WasAdded = True Then
                            ' The new entry is added only when the collection has a list.
                            ' Otherwise only the sync table changes.
                            If LKWardViewModelCollection.VMLK IsNot Nothing Then
                                Dim NewLKWardViewModel = New LKWardViewModel With {
                                    .LKWardModel = LKModel
                                }
                                LKWardViewModelCollection.VMLK.Add(NewLKWardViewModel)
                                Await LKWardViewModelCollection.SetCurrentLKViewModelAsync(NewLKWardViewModel)
                            End If
                        Else
                            'remark: find our record of this record in the master list 
                            If LKWardViewModelCollection IsNot Nothing AndAlso LKWardViewModelCollection.VMLK IsNot Nothing Then
                                ' Matches on the ward ID. If no entry matches, nothing is
                                ' replaced.
                                CurrentLKSelected = LKWardViewModelCollection.VMLK.Where(Function(x) x.LKWardModel.Ward = ItemModel.Ward).FirstOrDefault
                                If CurrentLKSelected IsNot Nothing Then
                                    'remark: it is in the master list, so update it whilst in the foreach loop
                                    'comment: can be nothing if CombinedLK collection is used for multiple tables
                                    '         so we are forced to check against each model value  
                                    CurrentLKSelected.LKWardModel = LKModel
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf Me.ItemModel.WasDeleted Then
                'comment: If only the [deleted flag] is changed in the base form to deleted then find our record of this record in the master list before we update the sync table
                Dim CurrentLKSelected As LKWardViewModel = Nothing
                If LKWardViewModelCollection IsNot Nothing AndAlso LKWardViewModelCollection.VMLK IsNot Nothing Then
                    CurrentLKSelected = LKWardViewModelCollection.VMLK.Where(Function(x) x.LKWardModel.Ward = ItemModel.Ward).FirstOrDefault
                    'comment: remove our record from the master Lookup list.
                    If CurrentLKSelected IsNot Nothing Then
                        Dim LKWardModel As LKWardModel = CurrentLKSelected.LKWardModel
                        LKWardViewModelCollection.VMLK.Remove(CurrentLKSelected)

                        'comment: We have to proved for the current selected in the extract list 
                        If LKWardViewModelCollection.VMFilteredLK.Count = 0 Then
                            'comment: call this method, but check for any other extract record selected for the master list
                            Await LKWardViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                        Else
                            Await LKWardViewModelCollection.SetSelectedAsync(-1)     'comment: change the current selected to -1 if the record has been deleted. scroll to the first row.
                        End If
                    End If
                End If

                'comment: update Transbase
                Await .DeleteWardToSyncAsync(True, Ward)
            End If
        End With
    End Function
    ''' <summary>
    ''' Same sync-table update as the overload above, without touching any lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal WardProxy As WardProxy) As Task
        'comment: for [View Mode] = full. Update Ward data to the Sync Table ready for transbase server abort this save operation.
        '          Same update in the GetDataTask
        With WardProxy
            'comment: add new records to the sync table, then remove from slave if processing a record in master list
            If Me.ItemModel.WasAddedOrModified = True Then
                Await .UpdateWardToSyncAsync(True, New WardModel With {.Ward = Ward, .WardDsc = WardDsc, .LocalAuthority = LocalAuthority, .Archive = Archive})
            ElseIf Me.ItemModel.WasDeleted Then
                'comment: update Transbase
                Await .DeleteWardToSyncAsync(True, Ward)
            End If
        End With
    End Function
#End Region
#Region "IXperiosViewModel"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made during the fetch does
            ' not start another load.
            LookupsLoaded = True

            'comment: this sub gets the data, then sets up the observable collections for 1:M, then sets the flag
            'remark: it is important that here we create new List(Of <ViewModel>) each time because then WPF re-draws/re-binds the UI content

            'comment: get the lookup items for the combo 
            'comment: this is grabbing the [Lookup values] from the tblLocalAuthority table 
            Dim LocalAuthorityLookup = Await New LocalAuthorityProxy(UseMaster, False).LocalAuthorityLookupAsync("").ConfigureAwait(False)
            Dim LocalAuthorityList As New List(Of LKLocalAuthorityViewModel)
            If LocalAuthorityLookup.Success = True Then
                For Each model In LocalAuthorityLookup.ModelList
                    LocalAuthorityList.Add(New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = model})
                Next
                LocalAuthorityLK = LocalAuthorityList
            Else
                ' A failed fetch leaves an empty list rather than Nothing.
                ' AvailableLocalAuthorityLK is then empty, and checking LocalAuthority_IsChecked
                ' shows the message.
                LocalAuthorityLK = New List(Of LKLocalAuthorityViewModel)
            End If

            'comment: It is important we raise event for the property with the list name so that the Form is updated if the changes has been made
            RaisePropertyChanged(NameOf(AvailableLocalAuthorityLK))

            'comment: raise event so that label property are updated on Form.
            RaisePropertyChanged("LocalAuthority_DisplayName")
        End If

        'comment: The code in this Regions is extremely important
        Await LoadLookupsCompletedAsync()
        ' Returns True even when the lookup fetch failed. LoadLookupsCompletedAsync above runs on
        ' every call, including calls that skip the fetch.
        Return True
    End Function
#End Region
#End Region
#End Region


End Class
