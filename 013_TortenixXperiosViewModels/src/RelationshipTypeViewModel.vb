' Backs the record card for a relationship type. It exposes four bound fields
' (ParentGuardianCarer, Position, RelationshipType, RelationshipTypeDsc), and each has label,
' visibility and tooltip companions. Getters read the loaded ItemModel first, then fall back to
' the lookup view model, and return placeholders in design mode. GetItemAsync fetches the model
' through RelationshipTypeProxy and then clears Modified. SaveDataAsync wraps the proxy update in
' user-code hooks, then calls UpdateLKDataAsync to mirror the change into the sync store and the
' on-screen lookup collection, and only after that calls AcceptAllChanges on the model.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

''' <summary>
''' Pairs a full RelationshipTypeModel (ItemModel) with an optional lightweight lookup entry
''' (LKViewModel), so a card can show values before or without loading the full record.
''' </summary>
Public Class RelationshipTypeViewModel
    Inherits RecordCardBaseViewModel(Of RelationshipTypeModel)

#Region " - Properties Relat - "

    ''' <summary>
    ''' The attribute ties the property to table tblRelationshipType, column ParentGuardianCarer,
    ''' for the editor.
    ''' </summary>
    <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
    Public Property ParentGuardianCarer As Boolean
        Get
            ' Nothing converts to False for a Boolean, so design mode shows the box unticked.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.ParentGuardianCarer
            ElseIf LKRelationshipTypeViewModel IsNot Nothing Then
                ' With no full record loaded, the value comes from the lookup entry by its column
                ' name.
                Return LKRelationshipTypeViewModel.GetValue(Of Boolean)("ParentGuardianCarer")
            Else
                ' With neither source present, Nothing again yields False.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Assignments are dropped when no ItemModel is loaded; the lookup fallback is
            ' read-only.
            If (ItemModel IsNot Nothing) Then
                Dim oldV As Boolean = ItemModel.ParentGuardianCarer
                ' ChangePropertyValue writes into ItemModel.ParentGuardianCarer and reports
                ' whether the value differed; PropertyChanged is raised only in that case.
                If ChangePropertyValue(ItemModel.ParentGuardianCarer, value, NameOf(ParentGuardianCarer)) Then
                    RaisePropertyChanged(NameOf(ParentGuardianCarer))
                End If
                ' PropertyModified is called whether or not the value changed, and receives the
                ' value captured before the write.
                PropertyModified(NameOf(ParentGuardianCarer), oldV, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text it supplied in result is used; otherwise the
    ''' language table is queried by property name, with the English default as fallback.
    ''' </summary>
    Public ReadOnly Property ParentGuardianCarer_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(ParentGuardianCarer), result) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(ParentGuardianCarer), "Parent Guardian Carer")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A user-code Hide or Show decision wins; when none is specified, both view-mode branches
    ''' return True; any other enum value falls through to False.
    ''' </summary>
    Public ReadOnly Property ParentGuardianCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ParentGuardianCarer))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Filter
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An empty user tooltip falls back to the language string keyed by the _ToolTip name, which is
    ''' a different key from the label's.
    ''' </summary>
    Public ReadOnly Property ParentGuardianCarer_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip(NameOf(ParentGuardianCarer))

            If result = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(ParentGuardianCarer_ToolTip), "Enter Parent Guardian Carer")
            Else
                Return result
            End If
        End Get
    End Property


    <VSEditor("tblRelationshipType", "Position")>
    Public Property Position As Integer
        Get
            ' Design mode shows 1 rather than the 0 that Nothing would give.
            If Bootstrapper.IsDesignMode Then Return 1
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.Position
            ElseIf LKRelationshipTypeViewModel IsNot Nothing Then
                Return LKRelationshipTypeViewModel.GetValue(Of Integer)("Position")
            Else
                ' Nothing converts to 0 for an Integer.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If (ItemModel IsNot Nothing) Then
                Dim oldV As Integer = ItemModel.Position
                If ChangePropertyValue(ItemModel.Position, value, NameOf(Position)) Then
                    RaisePropertyChanged(NameOf(Position))
                End If
                PropertyModified(NameOf(Position), oldV, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Position_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(Position), result) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Position), "Position")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Position))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In view mode 0 a zero Position is hidden, e.g. Position 0 gives False
                        ' and Position 3 gives True; every other mode always shows it.
                        Case 0
                            If Position = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip(NameOf(Position))

            If result = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Position_ToolTip), "Enter Position")
            Else
                Return result
            End If
        End Get
    End Property


    <VSEditor("tblRelationshipType", "RelationshipType")>
    Public Property RelationshipType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.RelationshipType
            ElseIf LKRelationshipTypeViewModel IsNot Nothing Then
                ' The lookup stores this value under "ID", not under the property name, because
                ' RelationshipType is the record's own key.
                Return LKRelationshipTypeViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing converts to an empty Guid here.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If (ItemModel IsNot Nothing) Then
                Dim oldV As Guid = ItemModel.RelationshipType
                ' The same change-then-report sequence as the other setters; SetRecordID also goes
                ' through here.
                If ChangePropertyValue(ItemModel.RelationshipType, value, NameOf(RelationshipType)) Then
                    RaisePropertyChanged(NameOf(RelationshipType))
                End If
                PropertyModified(NameOf(RelationshipType), oldV, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RelationshipType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(RelationshipType), result) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(RelationshipType), "Relationship Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Filter
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RelationshipType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip(NameOf(RelationshipType))

            If result = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(RelationshipType_ToolTip), "Enter Relationship Type")
            Else
                Return result
            End If
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 50 limits the description the editor accepts.
    ''' </summary>
    <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
    Public Property RelationshipTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RelationshipTypeDsc Value)"
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.RelationshipTypeDsc
            ElseIf LKRelationshipTypeViewModel IsNot Nothing Then
                Return LKRelationshipTypeViewModel.GetValue(Of String)("RelationshipTypeDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so the description cannot be cleared to
            ' Nothing through this setter; an empty string is still accepted.
            If value IsNot Nothing Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldV As String = ItemModel.RelationshipTypeDsc
                    If ChangePropertyValue(ItemModel.RelationshipTypeDsc, value, NameOf(RelationshipTypeDsc)) Then
                        RaisePropertyChanged(NameOf(RelationshipTypeDsc))
                    End If
                    PropertyModified(NameOf(RelationshipTypeDsc), oldV, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property RelationshipTypeDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc(NameOf(RelationshipTypeDsc), result) = False Then
                ' The default label text is the same as RelationshipType's label.
                Return XperiosLanguage.GetLanguageString(NameOf(RelationshipTypeDsc), "Relationship Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(RelationshipTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In view mode 0 the field is hidden when the description is empty; in
                            ' VB, Nothing = "" is also True, so a missing value is hidden as well.
                            If RelationshipTypeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip(NameOf(RelationshipTypeDsc))

            If result = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(RelationshipTypeDsc_ToolTip), "Enter Relationship Type")
            Else
                Return result
            End If
        End Get
    End Property


#Region " - Helper Functions - "

    ''' <summary>
    ''' Prefers GetAbbrv; if that is empty and a lookup entry exists, the lookup's abbreviation is
    ''' returned directly, otherwise one is derived from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Fixed design-time placeholder.
            If Bootstrapper.IsDesignMode Then Return "AB"

            Dim result As String = GetAbbrv()

            If result = "" Then
                If (LKViewModel Is Nothing) Then
                    result = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Return LKViewModel.AbbrvDsc
                End If
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Order of preference: GetDisplayName, then the lookup entry's DisplayName if one exists, then
    ''' the description, then "Adding New Record" for an unsaved new model; otherwise the result is
    ''' empty.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim result As String = GetDisplayName()

            If result = "" Then
                If (LKViewModel Is Nothing) Then
                    ' Guards against a Nothing description so that the following empty check and
                    ' the returned value are never Nothing.
                    result = If(RelationshipTypeDsc Is Nothing, "", RelationshipTypeDsc)
                    If result = "" Then
                        ' Only a model flagged as added gets the placeholder; an existing record
                        ' with a blank description returns "".
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then result = "Adding New Record"
                    End If
                Else
                    Return LKViewModel.DisplayName
                End If
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' CType passes Nothing through unchanged but throws InvalidCastException if LKViewModel holds
    ''' a different lookup type.
    ''' </summary>
    Public ReadOnly Property LKRelationshipTypeViewModel As LKRelationshipTypeViewModel
        Get
            Return CType(LKViewModel, LKRelationshipTypeViewModel)
        End Get
    End Property


    ''' <summary>
    ''' Holds the extract parent assigned by SetParentExtractViewModel, typed as this same class.
    ''' </summary>
    Private Property ParentExtractViewModel As RelationshipTypeViewModel

#End Region

#End Region

#Region " - Constructors - "

    ''' <summary>
    ''' Parameterless constructor; it does not set the root or parent and does not call
    ''' InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        InitialiseViewModel()
    End Sub

#Region " - SetParentExtractViewModel - "

    ''' <summary>
    ''' This entity has no lookup values to set, so it reports success straight away.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws if the supplied view model is not a RelationshipTypeViewModel.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, RelationshipTypeViewModel)
    End Sub

    ''' <summary>
    ''' No dependency lists exist for this entity.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Goes through the RelationshipType setter, so the ID takes effect only once ItemModel is
    ''' loaded, and it is reported through PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        RelationshipType = ID
    End Sub

#End Region


    ''' <summary>
    ''' GetItemAsync - Gets the ItemModel
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID that the parameterless overload and the proxy call read.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' GetItemAsync - Gets the ItemModel
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Kept on the instance for later calls; the fetch below does not pass it to the proxy.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, an empty reply is returned and ItemModel is left as it was.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' LoadLookupsAsync here always returns True.
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        Dim SyncProxy As New RelationshipTypeProxy(UseMaster, False)
        Dim SMR As ServerModelReplyContext(Of RelationshipTypeModel) = Await SyncProxy.GetRelationshipTypeModelAsync(ID)

        ' A successful reply with no model is turned into a failure whose message includes the
        ' requested ID.
        If SMR.Success Then
            If SMR.Model Is Nothing Then
                SMR.ResultInformation = ""
                SMR.Success = False
                SMR.ErrorContext = New ErrorContext($"RelationshipType with ID {ID} not found", "", "")
                Return SMR.ToServerReplyContext
            End If

            ' The model is assigned before the linked tables and AfterGetItemAsync run.
            ItemModel = SMR.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Modified is cleared last, so property writes made during loading do not leave the
            ' card marked as changed.
            Modified = False
        End If

        Return SMR.ToServerReplyContext
    End Function

    ''' <summary>
    ''' GetLookupItemAsync - Gets an LK_ItemViewModel
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' An already loaded lookup entry is kept; an empty reply is returned without contacting
        ' the proxy.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using SyncProxy = New RelationshipTypeProxy(UseMaster, False)
            Dim SLK = Await SyncProxy.RelationshipTypeLookupItemAsync(ID)
            If SLK.Success Then
                ' The lookup view model is built only on success; on failure the reply is still
                ' returned to the caller.
                LKViewModel = New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = SLK.Model}
                Await LoadLookupsAsync()
            End If
            Return SLK
        End Using
    End Function

    ''' <summary>
    ''' LoadLinkedTables - Gets all LinkedRecordCard tables and loads this entity
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This entity has no linked tables, so an already completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' SaveDataAsync - Updates modified data to the database
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim UR As ServerReplyContext

        ' Nothing is saved unless the pre-process user-code hook succeeds.
        UR = Await BeforeUpdateProcessUserCodeAsync()
        If UR.Success Then
            Dim SyncProxy As New RelationshipTypeProxy(UseMaster, False)

            ' With no pending add, modify or delete, the proxy update is skipped and only the
            ' after-process hook can run.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                UR = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages and UpdateProgress are advanced once each for this single update
                ' step.
                UpdateStages += 1

                ' UR now holds the proxy's result; the following steps run only if the server
                ' update succeeded.
                UR = Await SyncProxy.UpdateRelationshipTypeModelAsync(ItemModel)
                UpdateProgress += 1
                If UR.Success Then
                    UR = Await AfterUpdateUserCodeAsync()
                    If UR.Success Then
                        Modified = False

                        Dim LKC As LKRelationshipTypeViewModelCollection = Nothing
                        ' The lookup collection is touched only when the current display
                        ' container's collection is of the relationship-type kind; otherwise LKC
                        ' stays Nothing and UpdateLKDataAsync only updates the sync store.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKRelationshipTypeViewModelCollection Then
                            LKC = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKRelationshipTypeViewModelCollection)
                        End If
                        ' Runs before AcceptAllChanges because it branches on ItemModel's
                        ' WasAdded, WasModified and WasDeleted flags.
                        Await UpdateLKDataAsync(SyncProxy, LKC)
                        ' A second refresh; AfterUpdateUserCodeAsync has already refreshed before
                        ' the lookup list was changed.
                        If LKC IsNot Nothing Then LKC.RefreshLookupList()
                        RaisePropertyChanged(NameOf(LKViewModel))

                        ItemModel.AcceptAllChanges()
                    End If
                End If

            End If

            ' The after-process hook is skipped when any earlier step failed, and that failure is
            ' returned instead.
            If UR.Success Then UR = Await AfterUpdateProcessUserCodeAsync()
        End If

        Return UR
    End Function

    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Refreshes the visible lookup list when it is of this type, then defers to the base
        ' hook's result.
        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKRelationshipTypeViewModelCollection Then
            CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKRelationshipTypeViewModelCollection).RefreshLookupList()
        End If

        Return MyBase.AfterUpdateUserCodeAsync()
    End Function

    ''' <summary>
    ''' UpdateLKViewModelAsync - Updates the the LKViewModel and the LookupModelCollection
    ''' </summary>
    ''' <param name="RelationshipTypeProxy"></param>
    ''' <param name="LKRelationshipTypeViewModelCollection"></param>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(RelationshipTypeProxy As RelationshipTypeProxy, LKRelationshipTypeViewModelCollection As LKRelationshipTypeViewModelCollection) As Task
        ' For an add or modify, a new model built from this view model's five values (including
        ' Archive) is pushed to the sync store.
        If ItemModel.WasAddedOrModified Then
            Dim SLKSync = Await RelationshipTypeProxy.UpdateRelationshipTypeToSyncAsync(True, New RelationshipTypeModel With {.RelationshipType = Me.RelationshipType, .RelationshipTypeDsc = Me.RelationshipTypeDsc, .Position = Me.Position, .ParentGuardianCarer = Me.ParentGuardianCarer, .Archive = Me.Archive})

            If LKRelationshipTypeViewModelCollection IsNot Nothing Then
                ' The lookup row is re-read from the proxy so the list shows the values the server
                ' now holds.
                Dim SLK = Await RelationshipTypeProxy.RelationshipTypeLookupItemAsync(RelationshipType)
                If SLK.Success AndAlso SLK.Model IsNot Nothing Then
                    Dim SLKVM As LKRelationshipTypeModel = SLK.Model
                    ' A new record is appended to the list and made current; a modified one has
                    ' its existing entry's model replaced in place.
                    If ItemModel.WasAdded Then
                        ' Exit Function ends the task without error, leaving the list unchanged.
                        If LKRelationshipTypeViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim LKR As New LKRelationshipTypeViewModel With {.LKRelationshipTypeModel = SLKVM}
                        LKRelationshipTypeViewModelCollection.VMLK.Add(LKR)
                        Await LKRelationshipTypeViewModelCollection.SetCurrentLKViewModelAsync(LKR)
                    Else
                        If LKRelationshipTypeViewModelCollection Is Nothing Then Exit Function
                        If LKRelationshipTypeViewModelCollection.VMLK Is Nothing Then Exit Function
                        ' Matches by ID; if no entry matches, the function stops with nothing
                        ' replaced.
                        Dim LKVM = LKRelationshipTypeViewModelCollection.VMLK.Where(Function(V) V.ID = Me.RelationshipType).FirstOrDefault
                        If LKVM Is Nothing Then Exit Function
                        LKVM.LKRelationshipTypeModel = SLKVM
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKR As LKRelationshipTypeViewModel = Nothing
            If LKRelationshipTypeViewModelCollection IsNot Nothing Then
                LKR = LKRelationshipTypeViewModelCollection.VMLK.Where(Function(V) V.ID = Me.RelationshipType).FirstOrDefault
                Dim SLKVM As LKRelationshipTypeModel = LKR.LKRelationshipTypeModel
                LKRelationshipTypeViewModelCollection.VMLK.Remove(LKR)
                ' If the filtered list is now empty, the current selection is cleared; otherwise
                ' it is reset with index -1.
                If LKRelationshipTypeViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKRelationshipTypeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKRelationshipTypeViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' This runs even when no lookup collection was supplied.
            Await RelationshipTypeProxy.DeleteRelationshipTypeToSyncAsync(True, RelationshipType)
        End If
    End Function

    ''' <summary>
    ''' UpdateLKDataAsync - Updates the the LKViewModel
    ''' </summary>
    ''' <param name="RelationshipTypeProxy"></param>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(RelationshipTypeProxy As RelationshipTypeProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Await RelationshipTypeProxy.UpdateRelationshipTypeToSyncAsync(True, New RelationshipTypeModel With {.RelationshipType = Me.RelationshipType, .RelationshipTypeDsc = Me.RelationshipTypeDsc, .Position = Me.Position, .ParentGuardianCarer = Me.ParentGuardianCarer, .Archive = Me.Archive})
        ElseIf ItemModel.WasDeleted Then
            Await RelationshipTypeProxy.DeleteRelationshipTypeToSyncAsync(True, RelationshipType)
        End If
    End Function

    ''' <summary>
    ''' There are no lookups to load, so the flag is set and True returned.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
