' Holds one relationship type record and shows it to a record-card form as bindable properties,
' and loads, saves and mirrors it through RelationshipTypeProxy. Each data field has a value
' property plus _Label, _Visible and _ToolTip companions. Getters read ItemModel when it is loaded
' and otherwise the lookup view model LKViewModel. Setters write into ItemModel and report the
' change through ChangePropertyValue and PropertyModified. GetItem fills ItemModel from the proxy,
' while GetLookupItem fills only the lookup row. Save pushes ItemModel to the server, then
' UpdateLKData sends the same values to the sync store and patches the console's lookup list.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' Typed to RelationshipTypeModel, so ItemModel is that model; the overrides below supply the load,
''' lookup and save steps for this record type.
''' </summary>
Public Class RelationshipTypeViewModel
    Inherits RecordCardBaseViewModel(Of RelationshipTypeModel)


#Region "Properties"
    '*********************************************************************************************************************
    '* Control Source
    '*********************************************************************************************************************
    <VSEditor("tblRelationshipType", "RelationshipType")>
    Public Property RelationshipType As Guid
        Get
            ' In the designer a fixed placeholder key is returned, so the form renders without a
            ' loaded record or a server call.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded record wins; when only a lookup row exists, its ID column supplies the key.
            If ItemModel IsNot Nothing Then Return ItemModel.RelationshipType
            If LKRelationshipTypeViewModel IsNot Nothing Then Return LKRelationshipTypeViewModel.GetValue(Of Guid)("ID")
            ' With neither source, Nothing converts to the default Guid because Guid is a value
            ' type.
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' The old value is captured before the write so PropertyModified can record the
            ' change. The setter dereferences ItemModel, so a record must be loaded or created
            ' before assigning.
            Dim oldValue As Guid = ItemModel.RelationshipType
            ' RaisePropertyChanged fires only when ChangePropertyValue reports a change, but
            ' PropertyModified on the next line runs even when the same value is assigned.
            If ChangePropertyValue(Of Guid)(ItemModel.RelationshipType, value, NameOf(RelationshipType)) Then RaisePropertyChanged()
            PropertyModified(NameOf(RelationshipType), oldValue, True)
        End Set
    End Property
    Public ReadOnly Property RelationshipType_Label As String
        Get
            Dim pR As String = ""
            ' UserGetLabelDsc fills pR by reference and returns True when user code supplies a
            ' label. Otherwise the ensemble text table is asked for the entry keyed by the
            ' property name, with the given default.
            If UserGetLabelDsc(NameOf(RelationshipType), pR) = False Then pR = EnsembleViewModel.GetTextString(NameOf(RelationshipType), "Relationship Type")
            Return pR
        End Get
    End Property
    Public ReadOnly Property RelationshipType_Visible As Boolean
        Get
            ' The user-code hook can force the field shown or hidden; AsDefined falls through to
            ' the view-mode rules, and any other hook result hides it. For this key field every
            ' AsDefined path returns True.
            Select Case UserCodeCheckVisibility(NameOf(RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RelationshipType_ToolTip As String
        Get
            ' User code may supply a tooltip; an empty result falls back to a fixed prompt built
            ' from the property name.
            Dim pR As String = UserDefinedToolTip(NameOf(RelationshipType))
            If pR = "" Then pR = "Enter RelationshipType"
            Return pR
        End Get
    End Property
    <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public Property RelationshipTypeDsc As String
        Get
            ' Design-time sample text so the bound control shows something in the designer.
            If Bootstrapper.isDesignMode Then Return "(RelationshipTypeDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.RelationshipTypeDsc
            If LKRelationshipTypeViewModel IsNot Nothing Then Return LKRelationshipTypeViewModel.GetValue(Of String)("RelationshipTypeDsc")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely, so binding cannot set the description to
            ' Nothing; an empty string is still written and tracked.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.RelationshipTypeDsc
                If ChangePropertyValue(Of String)(ItemModel.RelationshipTypeDsc, value, NameOf(RelationshipTypeDsc)) Then RaisePropertyChanged()
                PropertyModified(NameOf(RelationshipTypeDsc), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RelationshipTypeDsc_Label As String
        Get
            Dim pR As String = ""
            If UserGetLabelDsc(NameOf(RelationshipTypeDsc), pR) = False Then pR = EnsembleViewModel.GetTextString(NameOf(RelationshipTypeDsc), "Relationship Type")
            Return pR
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RelationshipTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode an empty description hides the field. VB string =
                            ' treats Nothing as equal to "", so a missing value hides it too,
                            ' while Edit mode always shows it.
                            If RelationshipTypeDsc = "" Then Return False
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDsc_ToolTip As String
        Get
            Dim pR As String = UserDefinedToolTip(NameOf(RelationshipTypeDsc))
            If pR = "" Then pR = "Enter RelationshipTypeDsc"
            Return pR
        End Get
    End Property
    <VSEditor("tblRelationshipType", "Position")>
    Public Property Position As Integer
        Get
            ' Design-time sample value.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Position
            If LKRelationshipTypeViewModel IsNot Nothing Then Return LKRelationshipTypeViewModel.GetValue(Of Integer)("Position")
            ' Nothing on an Integer yields 0.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            ' Like the other setters, this reads and writes ItemModel directly, so it needs a
            ' record in place.
            Dim oldValue As Integer = ItemModel.Position
            If ChangePropertyValue(Of Integer)(ItemModel.Position, value, NameOf(Position)) Then RaisePropertyChanged()
            PropertyModified(NameOf(Position), oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Position_Label As String
        Get
            Dim pR As String = ""
            If UserGetLabelDsc(NameOf(Position), pR) = False Then pR = EnsembleViewModel.GetTextString(NameOf(Position), "Position")
            Return pR
        End Get
    End Property
    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Position))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Position = Nothing compares with 0 here, so a position of 0 is
                            ' hidden in read-only mode while Edit mode still shows it.
                            If Position = Nothing Then Return False
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim pR As String = UserDefinedToolTip(NameOf(Position))
            If pR = "" Then pR = "Enter Position"
            Return pR
        End Get
    End Property
    <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
    Public Property ParentGuardianCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.ParentGuardianCarer
            If LKRelationshipTypeViewModel IsNot Nothing Then Return LKRelationshipTypeViewModel.GetValue(Of Boolean)("ParentGuardianCarer")
            ' Nothing on a Boolean yields False.
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ItemModel.ParentGuardianCarer
            If ChangePropertyValue(Of Boolean)(ItemModel.ParentGuardianCarer, value, NameOf(ParentGuardianCarer)) Then RaisePropertyChanged()
            PropertyModified(NameOf(ParentGuardianCarer), oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ParentGuardianCarer_Label As String
        Get
            Dim pR As String = ""
            If UserGetLabelDsc(NameOf(ParentGuardianCarer), pR) = False Then pR = EnsembleViewModel.GetTextString(NameOf(ParentGuardianCarer), "Parent Guardian Carer")
            Return pR
        End Get
    End Property
    Public ReadOnly Property ParentGuardianCarer_Visible As Boolean
        Get
            ' Both view modes and the fall-through show the flag, so under AsDefined only the
            ' user-code hook can hide it.
            Select Case UserCodeCheckVisibility(NameOf(ParentGuardianCarer))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ParentGuardianCarer_ToolTip As String
        Get
            Dim pR As String = UserDefinedToolTip(NameOf(ParentGuardianCarer))
            If pR = "" Then pR = "Enter ParentGuardianCarer"
            Return pR
        End Get
    End Property
    <VSEditor("tblRelationshipType", "IncludeInCorrespondence")>
    Public Property IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.IncludeInCorrespondence
            If LKRelationshipTypeViewModel IsNot Nothing Then Return LKRelationshipTypeViewModel.GetValue(Of Boolean)("IncludeInCorrespondence")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ItemModel.IncludeInCorrespondence
            If ChangePropertyValue(Of Boolean)(ItemModel.IncludeInCorrespondence, value, NameOf(IncludeInCorrespondence)) Then RaisePropertyChanged()
            PropertyModified(NameOf(IncludeInCorrespondence), oldValue, True)
        End Set
    End Property
    Public ReadOnly Property IncludeInCorrespondence_Label As String
        Get
            Dim pR As String = ""
            If UserGetLabelDsc(NameOf(IncludeInCorrespondence), pR) = False Then pR = EnsembleViewModel.GetTextString(NameOf(IncludeInCorrespondence), "Include In Correspondence")
            Return pR
        End Get
    End Property
    Public ReadOnly Property IncludeInCorrespondence_Visible As Boolean
        Get
            ' Same rule as ParentGuardianCarer: only a False from the user-code hook, or an
            ' unmatched hook result, hides this flag.
            Select Case UserCodeCheckVisibility(NameOf(IncludeInCorrespondence))
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property IncludeInCorrespondence_ToolTip As String
        Get
            Dim pR As String = UserDefinedToolTip(NameOf(IncludeInCorrespondence))
            If pR = "" Then pR = "Enter IncludeInCorrespondence"
            Return pR
        End Get
    End Property
    '*********************************************************************************************************************
    '* Dependant Properties
    '*********************************************************************************************************************
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            ' Sources are tried in order: a user-supplied abbreviation, then the lookup row's
            ' abbreviation, then one derived from DisplayName when no lookup row is attached.
            Dim pR As String = GetAbbrv()
            If pR = "" Then
                If LKViewModel Is Nothing Then
                    pR = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    pR = LKViewModel.AbbrvDsc
                End If
            End If
            Return pR
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            ' Sources are tried in order: a user-supplied name, then the lookup row's DisplayName,
            ' then the description. For example, with no override or lookup row and a description
            ' of "Sibling", the title is "Sibling".
            Dim pR As String = GetDisplayName()
            If pR = "" Then
                If LKViewModel Is Nothing Then
                    pR = CoreFunctions.IIf(Of String)(RelationshipTypeDsc Is Nothing, "", RelationshipTypeDsc)
                    ' A record created but not yet described gets a placeholder title. An existing
                    ' record with an empty description keeps an empty title.
                    If pR = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded = True Then pR = "Adding New Record"
                Else
                    pR = LKViewModel.DisplayName
                End If
            End If
            Return pR
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width overrides the default of 800; zero or negative keeps the
            ' default.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' A positive user height overrides the default of 380 in the same way.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 380
        End Get
    End Property
    '*********************************************************************************************************************
    '* LookupList
    '*********************************************************************************************************************
    Private Property vmLK As ObservableCollection(Of ILKRelationshipTypeViewModel)
#End Region

    ''' <summary>
    ''' Typed view of LKViewModel; the property getters fall back to it when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKRelationshipTypeViewModel As LKRelationshipTypeViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    '*********************************************************************************************************************
    '* Constructors
    '*********************************************************************************************************************
    Public Sub New()
        ' The parameterless form leaves the parent links unset; the design-mode instance below
        ' uses it.
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The ViewModel argument is optional; without it the parent view model is the parent record
    ''' card itself.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    '*********************************************************************************************************************
    '* Set Lookup Values
    '*********************************************************************************************************************
    Protected Overrides Function SetLookupValues() As Boolean
        ' This type has no lookup values to set, so it always reports success.
        Dim pR As Boolean = True
        '---------------------------------------------------------------------------------------------------------------------
        Return pR
    End Function
    '*********************************************************************************************************************
    '* Clear Dependency Lists
    '*********************************************************************************************************************
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    '*********************************************************************************************************************
    '* Load Dependencies
    '*********************************************************************************************************************
    Protected Overrides Sub LoadLinkedTables()
    End Sub


    ''' <summary>
    ''' Assigns through the RelationshipType setter, so ItemModel must already exist, and the change
    ''' is recorded through PropertyModified like any user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        RelationshipType = ID
    End Sub


    Public Shared ReadOnly Property RelationshipTypeViewModel_DesignMode As RelationshipTypeViewModel
        Get
            ' Builds an instance wired to empty models for design-time binding, with no proxy
            ' calls.
            Dim pVM As New RelationshipTypeViewModel
            Dim pM As New RelationshipTypeModel
            pVM.ItemModel = pM
            Dim pLKM As New LKRelationshipTypeModel
            Dim pLKVM As New LKRelationshipTypeViewModel
            pLKVM.LKRelationshipTypeModel = pLKM
            ' Both models are attached, so the getters find ItemModel first, and DisplayName and
            ' AbbrvDsc can still consult a lookup row.
            pVM.LKViewModel = pLKVM
            Return pVM
        End Get
    End Property


    '*********************************************************************************************************************
    '* Proxy Group
    '*********************************************************************************************************************
    'Get Item -------------------------------------------------------------------------------------------------------------
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' The key is stored on the instance because the parameterless overload reads ID when it
        ' calls the proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' The mask is stored even when no fetch follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports that no fetch is needed, a new ServerReplyContext is
        ' returned without calling the proxy or touching ItemModel.
        If UpdateRequired() = False Then Return New ServerReplyContext()
        ' Lookups load before the record; for this type LoadLookups only sets the flag.
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim pProxy As New RelationshipTypeProxy
        Dim pDR As ServerModelReplyContext(Of RelationshipTypeModel) = Await pProxy.GetRelationshipTypeAsync(ID, False)
        If pDR.Success = True Then
            ' A successful call with no model means the ID has no row, so the reply is turned into
            ' a failure carrying a not-found message.
            If pDR.Model Is Nothing Then
                pDR.ResultInformation = ""
                pDR.Success = False
                pDR.ErrorContext = New ErrorContext(String.Format("RelationshipType with ID {0} not found", ID), "", "")
                Return pDR.ToServerReplyContext()
            End If
            ' The model is set before LoadLinkedTables and AfterGetItem so both see the new
            ' record. The empty property name then tells bindings that every property changed.
            ItemModel = pDR.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            ' Cleared last, so reloading does not leave the record marked as modified.
            Modified = False
        End If
        Return pDR.ToServerReplyContext()
    End Function
    'Get Lookup Item ------------------------------------------------------------------------------------------------------
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Returns at once when a lookup view model is already set. The returned relationship type
        ' lookup row is used.
        If LKViewModel Is Nothing = False Then Return New ServerReplyContext()
        ' Using disposes the proxy once the reply is back. The reply is returned as is, whether or
        ' not it succeeded.
        Using pProxy As New RelationshipTypeProxy()
            Dim pDR As ServerLKModelReplyContext(Of LKRelationshipTypeModel) = Await pProxy.RelationshipTypeLookupItemAsync(ID, False)
            If pDR.Success Then
                ' Only the lookup row is stored and ItemModel is not touched, so the getters serve
                ' values from this row while ItemModel is Nothing.
                LKViewModel = New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = pDR.Model}
                Await LoadLookups()
            End If
            Return pDR
        End Using
    End Function
    'Save -----------------------------------------------------------------------------------------------------------------
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave gates everything. If it fails, its reply is returned and no screen update is
        ' started.
        Dim pR As ServerReplyContext = OKToSave()
        If pR.Success Then
            ' The screen update opened here is closed by EndScreenUpdate on both branches below.
            StartScreenUpdate("Updating " & DisplayName, 0)
            pR = Await BeforeUpdateUserCode()
            If pR.Success Then
                Dim pProxy As RelationshipTypeProxy = New RelationshipTypeProxy
                '-----------------------------------------------------------------------------------------------------
                If ItemModel.IsAddedOrModifiedOrDeleted = True Then
                    ' One stage is counted for this record, and progress advances after the call
                    ' returns, whether or not it succeeded.
                    UpdateStages += 1
                    pR = Await pProxy.UpdateRelationshipTypeAsync(ItemModel, False)
                    '-------------------------------------------------------------------------------------------------
                    UpdateProgress += 1
                    If pR.Success Then
                        '---------------------------------------------------------------------------------------------
                        Dim pLookupLst As LKRelationshipTypeViewModelCollection = Nothing
                        ' The lookup list is patched only when the console's collection container
                        ' currently holds relationship-type lookups. Otherwise pLookupLst stays
                        ' Nothing and UpdateLKData only syncs.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKRelationshipTypeViewModelCollection Then
                            pLookupLst = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If
                        ' After-update user code can still fail the save; then Modified and the
                        ' model's change state are left as they were.
                        pR = Await AfterUpdateUserCode()
                        If pR.Success Then
                            Modified = False
                            ' UpdateLKData reads WasAddedOrModified, WasAdded and WasDeleted from
                            ' ItemModel, so it runs before AcceptAllChanges.
                            Await UpdateLKData(pProxy, pLookupLst)
                            If pLookupLst Is Nothing = False Then pLookupLst.RefreshLookupList()
                            RaisePropertyChanged(NameOf(LKViewModel))
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
                EndScreenUpdate()
            Else
                EndScreenUpdate()
            End If
        End If
        Return pR
    End Function

    ''' <summary>
    ''' Mirrors a saved record to the sync store and to an open lookup list. An added or modified
    ''' record is sent as a syncRelationshipTypeModel built from this view model's current property
    ''' values. Its list entry is then appended when the record is new, or has its model replaced
    ''' when it already existed. A deleted record has its entry removed from the list before the
    ''' sync delete is sent.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal RelationshipTypeProxy As Tortenix.DataProxy.RelationshipTypeProxy, ByVal LKRelationshipTypeViewModelCollection As LKRelationshipTypeViewModelCollection) As Task

        'Update LK Data if required ---------------------------------------------------------------------------------------
        If ItemModel.WasAddedOrModified() Then
            '---------------------------------------------
            Dim pUpdate As New syncRelationshipTypeModel With
            {
                .RelationshipType = RelationshipType,
                .RelationshipTypeDsc = RelationshipTypeDsc,
                .Archive = Archive,
                .Position = Position,
                .ParentGuardianCarer = ParentGuardianCarer,
                .IncludeInCorrespondence = IncludeInCorrespondence
            }
            ' The sync write is awaited but its reply is not inspected, so the list update below
            ' runs either way.
            Await RelationshipTypeProxy.UpdateRelationshipTypeToSyncAsync(True, pUpdate, False)

            If LKRelationshipTypeViewModelCollection Is Nothing = False Then
                ' The lookup row is re-read from the server by the saved key rather than built
                ' from the local values.
                Dim LKDR As ServerLKModelReplyContext(Of LKRelationshipTypeModel) = Await RelationshipTypeProxy.RelationshipTypeLookupItemAsync(RelationshipType, False)
                If LKDR.Success Then
                    If LKDR.Model Is Nothing = False Then
                        Dim LKM As LKRelationshipTypeModel = LKDR.Model
                        ' WasAdded chooses between appending a new entry and replacing the model
                        ' of the existing one.
                        If ItemModel.WasAdded Then
                            If LKRelationshipTypeViewModelCollection.vmLK Is Nothing = False Then
                                LKRelationshipTypeViewModelCollection.vmLK.Add(New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = LKM})
                            End If
                        Else
                            ' An existing record is matched by ID; if no entry matches, the list
                            ' is left unchanged.
                            Dim vmLK As LKRelationshipTypeViewModel = LKRelationshipTypeViewModelCollection.vmLK.Where(Function(lk) lk.ID = RelationshipType).FirstOrDefault
                            If vmLK Is Nothing = False Then
                                vmLK.LKRelationshipTypeModel = LKM
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            Dim vmLK As LKRelationshipTypeViewModel = Nothing
            Dim LKM As LKRelationshipTypeModel = Nothing
            If LKRelationshipTypeViewModelCollection Is Nothing = False Then
                ' The entry is found by ID and removed from the list before the sync delete is
                ' awaited.
                vmLK = LKRelationshipTypeViewModelCollection.vmLK.Where(Function(lk) lk.ID = RelationshipType).FirstOrDefault
                LKM = vmLK.LKRelationshipTypeModel
                LKRelationshipTypeViewModelCollection.vmLK.Remove(vmLK)
            End If
            Await RelationshipTypeProxy.DeleteRelationshipTypeToSyncAsync(True, RelationshipType, False)
        End If
    End Function

    ''' <summary>
    ''' Same sync step without a lookup list: an added or modified record is sent as a sync model, a
    ''' deleted one as a delete by key, and an unchanged record sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal RelationshipTypeProxy As Tortenix.DataProxy.RelationshipTypeProxy) As Task

        'Update LK Data if required ---------------------------------------------------------------------------------------
        If ItemModel.WasAddedOrModified() Then
            '---------------------------------------------
            Dim pUpdate As New syncRelationshipTypeModel With
            {
                .RelationshipType = RelationshipType,
                .RelationshipTypeDsc = RelationshipTypeDsc,
                .Archive = Archive,
                .Position = Position,
                .ParentGuardianCarer = ParentGuardianCarer,
                .IncludeInCorrespondence = IncludeInCorrespondence
            }
            Await RelationshipTypeProxy.UpdateRelationshipTypeToSyncAsync(True, pUpdate, False)
        ElseIf ItemModel.WasDeleted() Then
            Await RelationshipTypeProxy.DeleteRelationshipTypeToSyncAsync(True, RelationshipType, False)
        End If
    End Function

    '*********************************************************************************************************************
    '* Load Lookup Values
    '*********************************************************************************************************************
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This type has no lookups, so the flag is set and True returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
