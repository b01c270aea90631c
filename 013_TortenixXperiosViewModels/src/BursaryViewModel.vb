' Presents one Bursary record (an ID and a description of up to 50 characters) to the UI and keeps
' its lookup list in step with it. Each field getter reads from ItemModel when a full record is
' loaded, otherwise from the LKBursaryViewModel summary, and label, visibility and tooltip
' properties first take user-defined values and then fall back to language strings. GetItemAsync
' loads the model through BursaryProxy, runs the user hooks and then clears Modified.
' SaveDataAsync sends the change to the server, then calls UpdateLKDataAsync to sync the record's
' fields and the on-screen lookup collection before it accepts the model's changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class BursaryViewModel
    Inherits RecordCardBaseViewModel(Of BursaryModel)

#Region " Database Fields "

    ''' <summary>
    ''' The getter checks ItemModel first, then the "ID" column of the lookup view model, and
    ''' otherwise returns Nothing, which for a Guid is its default value.
    ''' </summary>
    <VSEditor("tblBursary", "Bursary")>
    Public Property Bursary() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary
            ElseIf LKBursaryViewModel IsNot Nothing Then
                Return LKBursaryViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            ' The setter does nothing without a loaded ItemModel, so calls made before
            ' GetItemAsync are dropped. PropertyModified gets the value from before the change
            ' either way.
            If ItemModel IsNot Nothing Then
                Dim OrgValue As System.Guid = ItemModel.Bursary
                If ChangePropertyValue(ItemModel.Bursary, Value, "Bursary") Then
                    RaisePropertyChanged("Bursary")
                End If
                PropertyModified(Of Guid)("Bursary", OrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary_Label() As System.String
        Get
            Dim label_Bursary As String = ""
            ' UserGetLabelDsc fills label_Bursary by reference. Only when it returns False is the
            ' language string used, with "Bursary" as its default text.
            If Not UserGetLabelDsc("Bursary", label_Bursary) Then
                Return XperiosLanguage.GetLanguageString("Bursary", "Bursary")
            End If
            Return label_Bursary
        End Get
    End Property
    Public ReadOnly Property Bursary_Visible() As Boolean
        Get
            ' An unrecognised visibility value falls to Case Else and hides the field.
            ' Notspecified shows it in every view mode, since the inner Select has no cases.
            Select Case UserCodeCheckVisibility("Bursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary_ToolTip() As String
        Get
            ' A user-defined tooltip wins. An empty one falls back to the language string, whose
            ' default is "Enter Bursary".
            Dim ToolTipText As String = Me.UserDefinedToolTip("Bursary")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("Bursary_ToolTip", "Enter Bursary")
            End If
            Return ToolTipText
        End Get
    End Property


    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public Property BursaryDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.BursaryDsc
            ElseIf LKBursaryViewModel IsNot Nothing Then
                Return LKBursaryViewModel.GetValue(Of String)("BursaryDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing value is ignored here, so the description can't be set to Nothing through
            ' this property.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OrgValue As String = ItemModel.BursaryDsc
                If ChangePropertyValue(ItemModel.BursaryDsc, Value, "BursaryDsc") Then
                    RaisePropertyChanged("BursaryDsc")
                End If
                PropertyModified(Of String)("BursaryDsc", OrgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BursaryDsc_Label() As System.String
        Get
            Dim label_BursaryDsc As String = ""
            If Not UserGetLabelDsc("BursaryDsc", label_BursaryDsc) Then
                Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return label_BursaryDsc
        End Get
    End Property
    Public ReadOnly Property BursaryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB's string "=" treats Nothing as equal to "", so in View mode the field
                        ' hides whether the description is empty or Nothing.
                        Case ViewModeEnum.View
                            'Hide Field in View Mode if Null.
                            If BursaryDsc = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property BursaryDsc_ToolTip() As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("BursaryDsc")
            If ToolTipText = "" Then
                ToolTipText = XperiosLanguage.GetLanguageString("BursaryDsc_ToolTip", "Enter Bursary")
            End If
            Return ToolTipText
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Falls back in order: a user abbreviation from GetAbbrv, then the lookup view model's
    ''' AbbrvDsc, then an abbreviation built from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim Abbrv As String = Me.GetAbbrv()
            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty value from GetDisplayName always wins. Otherwise a loaded lookup
            ' supplies its own DisplayName, or the description is used.
            Dim DispOrder As String = GetDisplayName()
            If DispOrder = "" Then
                If LKViewModel Is Nothing Then
                    DispOrder = If(BursaryDsc Is Nothing, "", BursaryDsc)
                    ' A freshly added record with a blank description shows "Adding New Record".
                    ' An existing record with a blank description shows "".
                    If DispOrder = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        Return "Adding New Record"
                    End If
                Else
                    DispOrder = LKViewModel.DisplayName
                End If
            End If
            Return DispOrder
        End Get
    End Property

    Public ReadOnly Property LKBursaryViewModel As LKBursaryViewModel
        Get
            ' CType throws if LKViewModel holds some other type. A Nothing LKViewModel gives
            ' Nothing, which the field getters test for.
            Return CType(Me.LKViewModel, LKBursaryViewModel)
        End Get
    End Property


#Region " Constructors & Destructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' InitialiseViewModel runs only after the root, the parent and the ComplexViewModel flag are
    ''' set, so it can read all three.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub


    Private Property ParentExtractViewModel As BursaryViewModel

    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws InvalidCastException unless the argument is a BursaryViewModel or Nothing.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, BursaryViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the Bursary setter, so the ID is only applied when ItemModel is already
        ' loaded.
        Bursary = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID on the instance because the overload it delegates to loads by Me.ID.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False, the load stops and a new default
        ' ServerReplyContext is returned, leaving ItemModel as it was.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext() 'Abort
        Me.LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem() '## User Code Hook
        ' The load runs after the lookups and the BeforeGetItem hook, so both can prepare state
        ' before the model arrives.
        Dim ServerModelReplyContext As ServerModelReplyContext(Of BursaryModel) = Await New BursaryProxy(Me.UseMaster, False).GetBursaryModelAsync(Me.ID)
        If ServerModelReplyContext.Success Then
            ' A successful call with no model is turned into a failure carrying a "not found"
            ' error, so callers only need to check Success.
            If ServerModelReplyContext.Model Is Nothing Then
                ServerModelReplyContext.ResultInformation = ""
                ServerModelReplyContext.Success = False
                ServerModelReplyContext.ErrorContext = New ErrorContext(String.Format("Bursary with ID {0} not found", ID.ToString()), "", "")
                Return ServerModelReplyContext.ToServerReplyContext()
            End If
            ItemModel = ServerModelReplyContext.Model
            Await LoadLinkedTablesAsync() 'Load Ancilliary tables.
#Region " Dynamic Code (Code Additions) "
#End Region '## Dynamic Code (Code Additions)
            Await AfterGetItemAsync() '## User Code Hook
            ' Cleared last, so values set while linked tables load or in AfterGetItemAsync don't
            ' leave the record marked as changed.
            Me.Modified = False
        End If
        Return ServerModelReplyContext.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Runs only while no lookup view model exists. Otherwise it returns a new default
        ' ServerReplyContext without calling the server.
        If LKViewModel Is Nothing Then
            Using BursaryProxy As New BursaryProxy(Me.UseMaster, False)
                ' The proxy sits in a Using block, so it is disposed when the reply is returned,
                ' whether or not the call succeeded.
                Dim ServerModelReplyContext As ServerLKModelReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupItemAsync(Me.ID)
                If ServerModelReplyContext.Success Then
                    LKViewModel = New LKBursaryViewModel() With {
                        .LKBursaryModel = ServerModelReplyContext.Model
                    }
                    Await LoadLookupsAsync()
#Region " Dynamic Code (Code Additions) "
#End Region '## Dynamic Code (Code Additions)
                End If
                Return ServerModelReplyContext
            End Using
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bursary has no linked tables to load, so this completes at once with a default reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

#End Region

    ''' <summary>
    ''' Steps run in this order: the process hook, then for a changed model the update hook, the
    ''' server update, the after hook, and the lookup sync, and finally the multi-table hook. Any
    ''' failed reply skips the steps after it.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'Called after 'UpdateRequired' determined if we need to save.
        Dim ServerReplyContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If ServerReplyContext.Success Then
            Dim BursaryProxy As New BursaryProxy(Me.UseMaster, False)

            'Check If Added, Modified or Deleted..
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                ServerReplyContext = Await BeforeUpdateUserCodeAsync() '## User Code Hook
                ' UpdateStages rises before the server call and UpdateProgress after it, one step
                ' each for this record.
                UpdateStages += 1
                '## Update the model and return the Server Model Reply Context..
                ServerReplyContext = Await BursaryProxy.UpdateBursaryModelAsync(ItemModel)
                UpdateProgress += 1
                If ServerReplyContext.Success Then
                    '## User Code After Update Hook
                    ServerReplyContext = Await AfterUpdateUserCodeAsync()
                    If ServerReplyContext.Success Then
                        Me.Modified = False
                        '## Synchronise Changes in Current Collection to ItemViewModel/ItemModel
                        Dim LKBursaryViewModelCollection As LKBursaryViewModelCollection = Nothing
                        ' The lookup list is only synced when the console's current display
                        ' container holds a Bursary lookup collection. Otherwise Nothing is passed
                        ' and only the server-side sync runs.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKBursaryViewModelCollection Then
                            LKBursaryViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKBursaryViewModelCollection)
                        End If
                        Await UpdateLKDataAsync(BursaryProxy, LKBursaryViewModelCollection)
                        If LKBursaryViewModelCollection IsNot Nothing Then
                            '## Refresh the Current LK List for Changes to the Item
                            LKBursaryViewModelCollection.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ' Called after UpdateLKDataAsync, which comes first in this branch and
                        ' checks the model's Was* flags.
                        ItemModel.AcceptAllChanges() '## To Ensure Same Item stays in Edit...
                    End If
                End If
            End If

            If ServerReplyContext.Success Then
                '## User Code After Update (Multi-table) Hook
                ServerReplyContext = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return ServerReplyContext
    End Function

#Region " Custom Update LKData Code "

    '##====================================================================================
    '## To Synchronise Changes from the Current Model to the current LK Model

    Public Async Function UpdateLKDataAsync(BursaryProxy As BursaryProxy, LKBursaryViewModelCollection As LKBursaryViewModelCollection) As Task
        'Adding or Changes..
        If ItemModel.WasAddedOrModified Then
            'Update Database Table Fields..
            Await BursaryProxy.UpdateBursaryToSyncAsync(True, New BursaryModel() With {
                .Bursary = Bursary,
                .BursaryDsc = BursaryDsc,
                .Archive = Archive
            })
            '## Synchronise Changes in Current Collection to ItemViewModel/ItemModel
            If LKBursaryViewModelCollection IsNot Nothing Then
                ' Fetches the server's lookup row for the saved ID, so the list shows what the
                ' server returned rather than the local values.
                Dim LKBursaryModel As LKBursaryModel
                Dim ServerModelReplyContext As ServerLKModelReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupItemAsync(Me.Bursary)
                If ServerModelReplyContext.Success Then
                    LKBursaryModel = ServerModelReplyContext.Model
                    If LKBursaryModel IsNot Nothing Then
                        ' An added record gets a new lookup view model, appended to VMLK and made
                        ' current. A changed record only swaps the model on the existing entry
                        ' with the same ID.
                        If ItemModel.WasAdded() Then '## Added
                            '## Insert into the list..
                            If LKBursaryViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKBursaryViewModel As New LKBursaryViewModel() With {.LKBursaryModel = LKBursaryModel}
                                LKBursaryViewModelCollection.VMLK.Add(LKBursaryViewModel)
                                Await LKBursaryViewModelCollection.SetCurrentLKViewModelAsync(LKBursaryViewModel)
                            End If
                        Else '## Changed
                            ' When no entry in VMLK has this ID, FirstOrDefault returns Nothing
                            ' and the list is left as it is.
                            If LKBursaryViewModelCollection IsNot Nothing AndAlso LKBursaryViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKBursaryViewModel As LKBursaryViewModel = LKBursaryViewModelCollection.VMLK.Where(Function(p) p.ID.Equals(Me.Bursary)).FirstOrDefault
                                If LKBursaryViewModel IsNot Nothing Then
                                    LKBursaryViewModel.LKBursaryModel = LKBursaryModel
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKBursaryViewModel As LKBursaryViewModel = Nothing
            If LKBursaryViewModelCollection IsNot Nothing Then
                ' The entry is found by ID, removed from the list, and then the current selection
                ' is reset.
                LKBursaryViewModel = LKBursaryViewModelCollection.VMLK.Where(Function(p) p.ID.Equals(Me.Bursary)).FirstOrDefault
                Dim LKBursaryModel = If(LKBursaryViewModel Is Nothing, Nothing, LKBursaryViewModel.LKBursaryModel)
                LKBursaryViewModelCollection.VMLK.Remove(LKBursaryViewModel)
                ' With an empty filtered list, the current lookup is set to Nothing. Otherwise
                ' SetSelectedAsync is passed -1.
                If LKBursaryViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKBursaryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKBursaryViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            'Delete Database Table Fields..
            Await BursaryProxy.DeleteBursaryToSyncAsync(True, Me.Bursary)
        End If
    End Function

    ''' <summary>
    ''' Does the same server-side sync as the overload above but leaves every lookup collection
    ''' alone, for callers that have no list to refresh.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(BursaryProxy As BursaryProxy) As Task
        'Adding or Changes..
        If ItemModel.WasAddedOrModified Then
            ' Built from the view model's properties, so the synced row carries the current ID,
            ' description and Archive flag.
            Dim BursaryModel As New BursaryModel() With {
                    .Bursary = Me.Bursary,
                    .BursaryDsc = Me.BursaryDsc,
                    .Archive = Archive
            }
            'Update Database Table Fields..
            Await BursaryProxy.UpdateBursaryToSyncAsync(True, BursaryModel)
        ElseIf ItemModel.WasDeleted Then
            'Delete Database Table Fields..
            Await BursaryProxy.DeleteBursaryToSyncAsync(True, Me.Bursary)
        End If
    End Function

    '##====================================================================================
#End Region

    ''' <summary>
    ''' No lookup collections are needed for this record, so this sets the flag and always returns
    ''' True, which GetItemAsync also stores in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Load any Lookup Collections that are required for display.

        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
