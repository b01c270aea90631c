' Presents one gender record to a record card: an ID, a description, a pronoun and a self-identify
' flag, each with label, visibility and tooltip companions. Getters read from ItemModel once a
' record is loaded, and otherwise fall back to the lookup view model. Setters write into ItemModel
' through ChangePropertyValue and then always report through PropertyModified. GetItemAsync loads
' the record through GenderProxy, and SaveDataAsync sends it back, then UpdateLKDataAsync copies
' the result to the sync store and patches the shared lookup list. SelfIdentify drives Pronoun's
' visibility through UserCodeCheckVisibility and the PropertyModified override.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' ViewModel for Gender
''' </summary>
Public Class GenderViewModel
    Inherits RecordCardBaseViewModel(Of GenderModel)

#Region "Private Fields"


#End Region '"Private Fields"
#Region "Constructors"

    ''' <summary>
    ''' Default parameterless constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Standard constructor
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        ' Root, parent and complex flag are assigned first, so they are already in place when
        ' InitialiseViewModel runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region 'Constructors

#Region "BaseViewModel Overrides"

    ''' <summary>
    ''' This record has no lookup fields of its own, so there is nothing to set and success is
    ''' reported at once.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        _ParentExtractViewModel = ParentExtractViewModel
    End Sub
    ''' <summary>
    ''' No dependant lists are held by this view model, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub
    ''' <summary>
    ''' Routed through the Gender setter, so the ID only takes effect while ItemModel is loaded, and
    ''' it goes through the same change tracking as a user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
        Me.Gender = ID
    End Sub


#End Region 'BaseViewModel Overrides

#Region "BaseViewModel Properties"

    <VSEditor("tblGender", "Gender")>
    Public Property Gender() As System.Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads the loaded model first. Without one, it asks the lookup view model for the
                ' same field by model property name. With neither, it falls through to the default
                ' Guid return.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Gender
                ElseIf LKGenderViewModel IsNot Nothing Then 'A empty duplicate of the lookup id field may not be present in the main model
                    Return LKGenderViewModel.GetValue(Of System.Guid)(NameOf(GenderModel.Gender))
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal newValue As System.Guid)
            ' Assignments are dropped silently while no ItemModel is loaded. PropertyModified runs
            ' even when ChangePropertyValue reports no change, so the base bookkeeping sees every
            ' assignment.
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.Gender
                If ChangePropertyValue(Of System.Guid)(ItemModel.Gender, newValue, NameOf(GenderModel.Gender)) Then
                    RaisePropertyChanged(NameOf(Gender))
                End If
                PropertyModified(NameOf(Gender), OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property Gender_Label() As String
        Get
            Dim _Result As String = ""
            ' UserGetLabelDsc fills _Result by reference and returns True when a user label
            ' exists. Otherwise the language string keyed "Gender" is used, with "Gender" as its
            ' default text.
            If Not UserGetLabelDsc(NameOf(Gender), _Result) Then
                Return GetLanguageString(NameOf(Gender), "Gender")
            Else
                Return _Result
            End If
        End Get
    End Property
    Public ReadOnly Property Gender_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in every view mode,
            ' and any other enum value gives False.
            Select Case UserCodeCheckVisibility(NameOf(Gender))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Gender_ToolTip() As String
        Get
            ' An empty user tooltip falls back to the language key "Gender_ToolTip", whose default
            ' text is "Enter Gender".
            Dim _Result As String = UserDefinedToolTip(NameOf(Gender))
            If _Result = "" Then
                Return GetLanguageString(String.Concat(NameOf(Gender), "_ToolTip"), "Enter Gender")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is carried on the attribute only; the setter below stores whatever length it is
    ''' given.
    ''' </summary>
    <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
    Public Property GenderDsc() As String
        Get
            If IsDesignMode Then
                Return "(GenderDsc Value)"
            Else
                ' Same fallback order as Gender: the loaded model, then the lookup view model,
                ' then Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.GenderDsc
                ElseIf LKGenderViewModel IsNot Nothing Then 'A empty duplicate of the lookup id field may not be present in the main model
                    Return LKGenderViewModel.GetValue(Of String)(NameOf(GenderModel.GenderDsc))
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal newValue As String)
            ' A Nothing value is ignored, so a binding cannot clear the description to Nothing,
            ' but an empty string is accepted and tracked.
            If newValue IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.GenderDsc
                    If ChangePropertyValue(Of String)(ItemModel.GenderDsc, newValue, NameOf(GenderModel.GenderDsc)) Then
                        RaisePropertyChanged(NameOf(GenderDsc))
                    End If
                    PropertyModified(NameOf(GenderDsc), OldValue)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property GenderDsc_Label() As String
        Get
            Dim _Result As String = ""
            ' The label key is "GenderDsc", but its default text is "Gender", the same default as
            ' the ID label.
            If Not UserGetLabelDsc(NameOf(GenderDsc), _Result) Then
                Return GetLanguageString(NameOf(GenderDsc), "Gender")
            Else
                Return _Result
            End If
        End Get
    End Property
    Public ReadOnly Property GenderDsc_Visible() As Boolean
        Get
            ' Unlike Gender_Visible, the Notspecified case depends on ViewMode here.
            Select Case UserCodeCheckVisibility(NameOf(GenderDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' In View mode, an empty description hides the field. Because VB
                            ' string comparison treats Nothing as equal to "", a Nothing
                            ' description hides it too.
                            If GenderDsc = "" Then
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
    Public ReadOnly Property GenderDsc_ToolTip() As String
        Get
            Dim _Result As String = UserDefinedToolTip(NameOf(GenderDsc))
            If _Result = "" Then
                ' The tooltip key is "GenderDsc_ToolTip" and it shares the default text "Enter
                ' Gender" with the ID field.
                Return GetLanguageString(String.Concat(NameOf(GenderDsc), "_ToolTip"), "Enter Gender")
            End If
            Return _Result
        End Get
    End Property

    <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
    Public Property Pronoun() As String
        Get
            If IsDesignMode Then
                Return "(Pronoun Value)"
            Else
                ' Same fallback order as the other fields: the loaded model, then the lookup view
                ' model by model property name.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Pronoun
                ElseIf LKGenderViewModel IsNot Nothing Then 'A empty duplicate of the lookup id field may not be present in the main model
                    Return LKGenderViewModel.GetValue(Of String)(NameOf(GenderModel.Pronoun))
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal newValue As String)
            ' Nothing is ignored here as for GenderDsc. PropertyModified still runs on an
            ' unchanged value while ItemModel exists.
            If newValue IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.Pronoun
                    If ChangePropertyValue(Of String)(ItemModel.Pronoun, newValue, NameOf(GenderModel.Pronoun)) Then
                        RaisePropertyChanged(NameOf(Pronoun))
                    End If
                    PropertyModified(NameOf(Pronoun), OldValue)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Pronoun_Label() As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc(NameOf(Pronoun), _Result) Then
                Return GetLanguageString(NameOf(Pronoun), "Pronoun")
            Else
                Return _Result
            End If
        End Get
    End Property
    Public ReadOnly Property Pronoun_Visible() As Boolean
        Get
            ' The override below returns Hide for Pronoun whenever SelfIdentify is True, so the
            ' field is hidden in every view mode then. Otherwise Notspecified applies, and View
            ' mode hides an empty pronoun.
            Select Case UserCodeCheckVisibility(NameOf(Pronoun))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.View
                            ' The empty check reads the Pronoun getter, so in View mode with no
                            ' ItemModel the lookup value decides it.
                            If Pronoun = "" Then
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
    Public ReadOnly Property Pronoun_ToolTip() As String
        Get
            Dim _Result As String = UserDefinedToolTip(NameOf(Pronoun))
            If _Result = "" Then
                ' Falls back to the language key "Pronoun_ToolTip" with "Enter Pronoun" as its
                ' default text.
                Return GetLanguageString(String.Concat(NameOf(Pronoun), "_ToolTip"), "Enter Pronoun")
            End If
            Return _Result
        End Get
    End Property

    <VSEditor("tblGender", "SelfIdentify")>
    Public Property SelfIdentify() As Boolean
        Get
            If IsDesignMode Then
                ' Nothing converts to False for a Boolean, so design mode shows the flag unset.
                Return Nothing
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SelfIdentify
                ElseIf LKGenderViewModel IsNot Nothing Then 'A empty duplicate of the lookup id field may not be present in the main model
                    Return LKGenderViewModel.GetValue(Of Boolean)(NameOf(GenderModel.SelfIdentify))
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal newValue As Boolean)
            ' No Nothing check is needed because a Boolean cannot be Nothing. The PropertyModified
            ' call is what lets the override raise Pronoun_Visible.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.SelfIdentify
                If ChangePropertyValue(Of Boolean)(ItemModel.SelfIdentify, newValue, NameOf(GenderModel.SelfIdentify)) Then
                    RaisePropertyChanged(NameOf(SelfIdentify))
                End If
                PropertyModified(NameOf(SelfIdentify), OldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property SelfIdentify_Label() As String
        Get
            Dim _Result As String = ""
            If Not UserGetLabelDsc(NameOf(SelfIdentify), _Result) Then
                ' The default label text "Self Identify" adds a space that the property name
                ' lacks.
                Return GetLanguageString(NameOf(SelfIdentify), "Self Identify")
            Else
                Return _Result
            End If
        End Get
    End Property
    Public ReadOnly Property SelfIdentify_Visible() As Boolean
        Get
            ' This uses the base visibility rule. Notspecified gives True in every view mode, so
            ' only user code can hide this field.
            Select Case UserCodeCheckVisibility(NameOf(SelfIdentify))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SelfIdentify_ToolTip() As String
        Get
            Dim _Result As String = UserDefinedToolTip(NameOf(SelfIdentify))
            If _Result = "" Then
                Return GetLanguageString(String.Concat(NameOf(SelfIdentify), "_ToolTip"), "Enter Self Identify")
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' GetAbbrv wins when it returns text. Otherwise, with no lookup view model, an abbreviation is
    ''' derived from DisplayName through CoreFunctions.GetAbbreviation, and with one, the lookup's
    ''' own AbbrvDsc is used.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If IsDesignMode Then
                Return "AB"
            Else
                Dim _Result As String
                _Result = GetAbbrv()
                If _Result = "" Then
                    If LKViewModel Is Nothing Then
                        _Result = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        _Result = LKViewModel.AbbrvDsc
                    End If
                End If
                Return _Result
            End If
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName wins when it returns text. A lookup view model supplies its DisplayName next.
    ''' Otherwise the description is used, and a newly added record with an empty description shows
    ''' "Adding New Record", for example a fresh card before anything is typed.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim _Result As String
            _Result = GetDisplayName()
            If _Result = "" Then
                If LKViewModel Is Nothing Then
                    ' The If operator turns a Nothing description into "", so the emptiness test
                    ' below and the final return never see Nothing.
                    _Result = If(GenderDsc Is Nothing, "", GenderDsc)
                    If _Result = "" Then
                        ' A record loaded from the server with an empty description is not
                        ' IsAdded, so its display name stays "".
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            _Result = "Adding New Record"
                        End If
                    End If
                Else
                    Return LKViewModel.DisplayName
                End If
            End If
            Return _Result
        End Get
    End Property

#End Region 'BaseViewModel Properties
#Region "BaseViewModel Functions"


#End Region 'BaseViewModel Functions
#Region "BaseViewModel Commands"


#End Region 'BaseViewModel Commands


#Region "ComboLookup"

    ''' <summary>
    ''' This gives a typed view of the base LKViewModel. The field getters use it as their fallback
    ''' source when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKGenderViewModel() As LKGenderViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region


#Region "Main Extract"
    Private Property ParentExtractViewModel As GenderViewModel

#End Region 'Main Extract

#Region "View Only Helper Functions"
    ''' <summary>
    ''' Builds a fresh list from the values of PupilModel.PronounList on each read, so callers may
    ''' change it without affecting the source.
    ''' </summary>
    Public ReadOnly Property PronounList As List(Of String)
        Get
            Dim _List As List(Of String)
            _List = (From x In PupilModel.PronounList Select x.Value).ToList
            ' With pronouns switched off in the current configuration, the "Let me specify" entry
            ' is removed and an empty entry is appended. List.Remove takes out only the first
            ' match and does nothing if the text is absent.
            If Not XperiosViewModel.CurrentConfiguration.UsePronouns Then
                _List.Remove("Let me specify")
                _List.Add("")
            End If
            Return _List
        End Get
    End Property


#End Region 'View Only Helper Functions

#Region "Virtual Model Modified"

    ''' <summary>
    ''' Only Pronoun gets record-specific handling. Every other property name defers to the base
    ''' rule.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case NameOf(Pronoun)
                ' Hiding Pronoun while SelfIdentify is set is what the PropertyModified override
                ' relies on when it raises Pronoun_Visible.
                If SelfIdentify = True Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    ''' <summary>
    ''' Property(s) in the Main Model have been modified in the ViewModel
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' A SelfIdentify change alters Pronoun's visibility, so Pronoun_Visible is raised for
        ' bound controls to re-read it. Because the setter calls this even for an unchanged value,
        ' the notification fires on every SelfIdentify assignment.
        Select Case PropertyName
            Case NameOf(SelfIdentify)
                RaisePropertyChanged(NameOf(Pronoun_Visible))
        End Select
        'Need to call the MyBase.PropertyModified which checks RecordCard and Add/Modified list
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
    End Sub

#End Region

#Region "Data Management"

    ''' <summary>
    ''' Gets the main record from the server and its linked table later.
    ''' <para>IncludeDependantsMask is only needed if the record card needs to prefetch dependant data.</para>
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the requested ID before delegating, because the overload below fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored for later steps. In this class LoadLinkedTablesAsync ignores it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' Nothing is fetched unless UpdateRequiredAsync agrees. LoadLookupsAsync here always
        ' returns True, so in practice only the first gate can stop the load, and then a new empty
        ' ServerReplyContext is returned.
        If Await UpdateRequiredAsync() Then
            If Await LoadLookupsAsync() Then
                Dim _ServerReply As ServerModelReplyContext(Of GenderModel)

                BeforeGetItem()
                Dim _Proxy As New DataProxy.GenderProxy(UseMaster)
                _ServerReply = Await _Proxy.GetGenderModelAsync(ID)
                With _ServerReply
                    If .Success Then
                        ' A successful reply with no model is turned into a failure with a "not
                        ' found" message that includes the ID. ItemModel keeps its previous value
                        ' in that case.
                        If .Model Is Nothing Then
                            .ResultInformation = ""
                            .Success = False
                            .ErrorContext = New ErrorContext(String.Format("Gender with ID {0} not found", ID), "", "")
                            Return .ToServerReplyContext
                        End If
                        ' ItemModel is set before linked tables and AfterGetItemAsync run so that
                        ' they work on the new record. Modified is cleared last so that the load
                        ' does not count as an edit.
                        ItemModel = .Model
                        Await LoadLinkedTablesAsync()
                        Await AfterGetItemAsync()
                        Modified = False
                    End If
                    Return .ToServerReplyContext
                End With
            End If
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The server is only asked when no lookup view model exists yet. Once one is set, later calls
    ''' return a new reply without any server call.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim _ServerReply As ServerLKModelReplyContext(Of LKGenderModel)

        If LKViewModel Is Nothing Then
            Dim _Proxy As New DataProxy.GenderProxy(UseMaster)
            _ServerReply = Await _Proxy.GenderLookupItemAsync(ID)
            With _ServerReply
                If .Success Then

                    LKViewModel = New LKGenderViewModel With {
                        .LKGenderModel = _ServerReply.Model
                    }
                    ' The reply returned below is the server's lookup reply. The Boolean result of
                    ' LoadLookupsAsync is not used.
                    Await LoadLookupsAsync()

                End If
                Return .ToServerReplyContext
            End With
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' No linked tables belong to this record, so an already completed reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#Region "Update Data"

    ''' <summary>
    ''' Saves the item to storage.
    ''' <para>Checks that all dependants items in dependant lists are either all marked for addition, modification or deletion.</para>
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Order of steps: pre-processing user code, then the proxy update if the model changed,
        ' then post-update user code, the lookup refresh and AcceptAllChanges, and finally
        ' post-processing user code. Each later stage runs only while the reply still reports
        ' success.
        Dim _ServerReply As ServerReplyContext

        'Common before processing usercode
        _ServerReply = Await BeforeUpdateProcessUserCodeAsync()
        If _ServerReply.Success Then
            Dim _Proxy As New DataProxy.GenderProxy(UseMaster)
            ' An unchanged record skips the server update entirely, and the pre-processing reply
            ' is carried straight to the final step.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                'Record added, modified or deleted
                _ServerReply = Await BeforeUpdateUserCodeAsync()

                'Common update of the ItemModel
                UpdateStages += 1
                ' UpdateStages is raised before the call and UpdateProgress after it, so a
                ' progress display counts this update as one stage.
                _ServerReply = Await _Proxy.UpdateGenderModelAsync(ItemModel)
                UpdateProgress += 1

                If _ServerReply.Success Then
                    _ServerReply = Await AfterUpdateUserCodeAsync()
                    If _ServerReply.Success Then
                        Modified = False
                        Dim LKViewModelCollection As LKGenderViewModelCollection = Nothing
                        ' The display container's lookup collection is only used when it is a
                        ' gender lookup collection. Otherwise Nothing is passed, and only the sync
                        ' store is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKGenderViewModelCollection Then
                            LKViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        ' UpdateLKDataAsync branches on WasAddedOrModified and WasDeleted, and it
                        ' is called ahead of AcceptAllChanges below.
                        Await UpdateLKDataAsync(_Proxy, LKViewModelCollection)
                        If LKViewModelCollection IsNot Nothing Then LKViewModelCollection.RefreshLookupList()

                        RaisePropertyChanged(NameOf(LKViewModel))

                        'Accept all changes when the item was added
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' Post-processing runs only while the reply is successful. This includes the case
            ' where nothing needed saving.
            If _ServerReply.Success Then
                _ServerReply = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return _ServerReply
    End Function
    ''' <summary>
    ''' A new GenderModel is built from the view model's current values, including Archive, and sent
    ''' to the sync store. When a lookup collection is given, it is then patched to match. The
    ''' overload further down does the same without touching any collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(GenderProxy As DataProxy.GenderProxy, LKGenderViewModelCollection As LKGenderViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim _Model As New GenderModel With {
                 .Gender = Gender, _
                 .GenderDsc = GenderDsc, _
                 .SelfIdentify = SelfIdentify, _
                 .Pronoun = Pronoun
            }
            _Model.Archive = Archive
            Await GenderProxy.UpdateGenderToSyncAsync(True, _Model)

            If LKGenderViewModelCollection IsNot Nothing Then
                'Update lookup item which may already exists due to hash references
                With Await GenderProxy.GenderLookupItemAsync(Gender)
                    If .Success AndAlso .Model IsNot Nothing Then
                        Dim _lkModel As LKGenderModel = .Model
                        ' A new record gets a new lookup entry that is added and made current. An
                        ' existing record has its matching entry, found by ID, given the fresh
                        ' lookup model. No entry is added if none matches.
                        If ItemModel.WasAdded() Then
                            If LKGenderViewModelCollection.VMLK IsNot Nothing Then
                                Dim _LKViewModel As New LKGenderViewModel With {
                                            .LKGenderModel = _lkModel
                                }
                                LKGenderViewModelCollection.VMLK.Add(_LKViewModel)
                                Await LKGenderViewModelCollection.SetCurrentLKViewModelAsync(_LKViewModel)
                            End If
                        Else
                            If LKGenderViewModelCollection IsNot Nothing AndAlso LKGenderViewModelCollection.VMLK IsNot Nothing Then
                                Dim _LKViewModel As LKGenderViewModel = (From x In LKGenderViewModelCollection.VMLK Where x.ID = Gender).FirstOrDefault
                                If _LKViewModel IsNot Nothing Then
                                    _LKViewModel.LKGenderModel = _lkModel
                                End If
                            End If
                        End If
                    End If
                End With

            End If
        ElseIf ItemModel.WasDeleted Then
            'Find lookup viewmodel for the deleted model
            Dim _LKViewModel As LKGenderViewModel = Nothing
            If LKGenderViewModelCollection IsNot Nothing Then
                ' The entry is matched on ID against the Gender value. If none matches, Remove is
                ' passed Nothing and leaves the list as it was.
                _LKViewModel = (From x In LKGenderViewModelCollection.VMLK Where x.ID = Gender).FirstOrDefault
                Dim _lkModel As LKGenderModel = If(_LKViewModel Is Nothing, Nothing, _LKViewModel.LKGenderModel)
                LKGenderViewModelCollection.VMLK.Remove(_LKViewModel)
                ' When the filtered list is now empty the current item is cleared. Otherwise the
                ' selection is reset to -1 so that the removed item is no longer selected.
                If LKGenderViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKGenderViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKGenderViewModelCollection.SetSelectedAsync(-1)
                End If


            End If
            ' The sync-store delete runs whether or not a lookup collection was supplied.
            Await GenderProxy.DeleteGenderToSyncAsync(True, Gender)
        End If
    End Function
    ''' <summary>
    ''' Same sync-store update and delete as the overload above, for callers that have no lookup
    ''' collection to maintain.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(GenderProxy As DataProxy.GenderProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim _Model As New GenderModel With {
                 .Gender = Gender, _
                 .GenderDsc = GenderDsc, _
                 .SelfIdentify = SelfIdentify, _
                 .Pronoun = Pronoun
            }
            _Model.Archive = Archive
            Await GenderProxy.UpdateGenderToSyncAsync(True, _Model)
        ElseIf ItemModel.WasDeleted Then
            Await GenderProxy.DeleteGenderToSyncAsync(True, Gender)
        End If
    End Function
#End Region 'Update Lookup Data

#End Region 'Data Management

#Region " LoadLookupsAsync"

    ''' <summary>
    ''' There are no lookups to fetch, so the flag is set and True is returned at once. This is why
    ''' the lookup gate in GetItemAsync always passes.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

#End Region 'LoadLookupsAsync

#Region "PropertyModified"


#End Region 'Property(s) <name> Modified


End Class
