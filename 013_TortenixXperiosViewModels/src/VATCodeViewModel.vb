' Presents one VAT code record to the user interface as bindable properties (code, description,
' reference and rate), each with label, visibility and tooltip companions, plus formatted text for
' the rate. Every value getter reads from ItemModel when a full record is loaded and otherwise
' from LKViewModel cast to LKVATCodeViewModel, so the card can show either source. Setters write
' only into ItemModel and report through ChangePropertyValue, RaisePropertyChanged and
' PropertyModified. GetItemAsync fills ItemModel and GetLookupItemAsync fills LKViewModel, each
' through a VATCodeProxy. SaveDataAsync sends changes back, then UpdateLKDataAsync repeats the
' change through the proxy's ToSync calls and in the LKVATCodeViewModelCollection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class VATCodeViewModel
    Inherits RecordCardBaseViewModel(Of VATCodeModel)

#Region "Contained Item Properties"

#Region "Property : VATCode"

    <VSEditor("tblVATCode", "VATCode")>
    Public Property VATCode As Guid
        Get
            ' In design mode a fixed value is returned before ItemModel or LKViewModel are
            ' consulted, so the designer needs no loaded record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A loaded ItemModel always wins over LKViewModel; with neither present the getter
            ' returns the type's default value.
            If (Not (ItemModel Is Nothing)) Then
                Return ItemModel.VATCode
            End If
            If (Not (LKVATCodeViewModel Is Nothing)) Then
                Return LKVATCodeViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            ' Assignments are applied only when ItemModel is loaded; when the card holds only
            ' LKViewModel data the new value is dropped without error.
            If (Not (ItemModel Is Nothing)) Then
                ' Captured before ChangePropertyValue runs so that PropertyModified receives the
                ' value as it was before the change.
                Dim oldValue = ItemModel.VATCode
                If ChangePropertyValue(ItemModel.VATCode, Value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                End If
                ' PropertyModified is called even when ChangePropertyValue returns False, so it
                ' also runs for assignments that reported no change.
                PropertyModified("VATCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim LabelText As String = ""
            ' When UserGetLabelDsc returns True, the LabelText it filled in is used; otherwise
            ' GetLanguageString is asked for the "VATCode" key, with "VATCode" passed as the
            ' default text.
            If Not UserGetLabelDsc("VATCode", LabelText) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return LabelText
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            ' User code decides first: Hide and Show are final, and only Notspecified falls back
            ' to the view-mode rule below.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with Notspecified this field is always shown
                    ' and only user code can hide it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled, which hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VATCode")
            ' In Visual Basic a Nothing string compares equal to "", so a missing user tooltip
            ' also falls back to the language string.
            If (tooltip = "") Then Return XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return tooltip
        End Get
    End Property

#End Region


#Region "Property : VATCodeDsc"

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public Property VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            End If
            If (Not (ItemModel Is Nothing)) Then
                Return ItemModel.VATCodeDsc
            End If
            If (Not (LKVATCodeViewModel Is Nothing)) Then
                Return LKVATCodeViewModel.GetValue(Of String)("VATCodeDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored here, so binding can set the description to "" but never to
            ' Nothing.
            If Value IsNot Nothing AndAlso (Not (ItemModel Is Nothing)) Then
                Dim oldValue = ItemModel.VATCodeDsc
                If ChangePropertyValue(ItemModel.VATCodeDsc, Value, "VATCodeDsc") Then
                    RaisePropertyChanged("VATCodeDsc")
                End If
                PropertyModified("VATCodeDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCodeDsc_Label() As String
        Get
            Dim LabelText As String = ""
            ' The label key is "VATCodeDsc", but the default text passed is "VATCode", the same as
            ' the code field's label.
            If Not UserGetLabelDsc("VATCodeDsc", LabelText) Then
                Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            Else
                Return LabelText
            End If
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Nothing also equals "" here, so in ViewMode a missing or empty
                            ' description hides the field, while every other mode shows it.
                            If (VATCodeDsc = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VATCodeDsc")
            If (tooltip = "") Then Return XperiosLanguage.GetLanguageString("VATCodeDsc_ToolTip", "Enter VATCode")
            Return tooltip
        End Get
    End Property

#End Region

#Region "Property : VATCodeRef"

    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public Property VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeRef Value)"
            End If
            If (Not (ItemModel Is Nothing)) Then
                Return ItemModel.VATCodeRef
            End If
            If (Not (LKVATCodeViewModel Is Nothing)) Then
                Return LKVATCodeViewModel.GetValue(Of String)("VATCodeRef")
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' As with the description, Nothing values are skipped, and a value is only stored when
            ' ItemModel is loaded.
            If Value IsNot Nothing AndAlso (Not (ItemModel Is Nothing)) Then
                Dim oldValue = ItemModel.VATCodeRef
                If ChangePropertyValue(ItemModel.VATCodeRef, Value, "VATCodeRef") Then
                    RaisePropertyChanged("VATCodeRef")
                End If
                PropertyModified("VATCodeRef", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCodeRef_Label() As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("VATCodeRef", LabelText) Then
                Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            Else
                Return LabelText
            End If
        End Get
    End Property

    Public ReadOnly Property VATCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In ViewMode an empty or missing reference hides the field; other
                            ' view modes always show it.
                            If (VATCodeRef = "") Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATCodeRef_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VATCodeRef")
            If (tooltip = "") Then Return XperiosLanguage.GetLanguageString("VATCodeRef_ToolTip", "Enter VATCode Ref")
            Return tooltip
        End Get
    End Property

#End Region

#Region "Property : VATRate"

    Public ReadOnly Property VATRate_Formatted() As String
        Get
            Dim Res As String = ""
            ' User code may supply the text; otherwise the rate is formatted with the current
            ' culture, e.g. VATRate 20.00 gives "20.00", since Decimal keeps its scale.
            If Not UserGetFormattedValue("VATRate", Res) Then
                Return String.Format("{0}", VATRate)
            Else
                Return Res
            End If
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public Property VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields 1, so the designer shows a non-zero rate and VATRate_Visible
                ' keeps it visible.
                Return 1
            End If
            If (Not (ItemModel Is Nothing)) Then
                Return ItemModel.VATRate
            End If
            If (Not (LKVATCodeViewModel Is Nothing)) Then
                Return LKVATCodeViewModel.GetValue(Of Decimal)("VATRate")
            End If
            ' For a Decimal, Nothing becomes 0, which VATRate_Visible then treats as an empty
            ' rate.
            Return Nothing
        End Get
        Set(ByVal Value As Decimal)
            If (Not (ItemModel Is Nothing)) Then
                Dim oldValue = ItemModel.VATRate
                If ChangePropertyValue(ItemModel.VATRate, Value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    ' VATRate_Formatted is derived from VATRate, so it gets its own change
                    ' notification whenever the rate changes.
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                PropertyModified("VATRate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATRate_Label() As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("VATRate", LabelText) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return LabelText
            End If
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A zero rate is hidden in ViewMode exactly like a missing value, so a
                            ' record with a real 0 rate shows no rate field there.
                            If (VATRate = 0) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATRate_ToolTip() As String
        Get
            Dim tooltip As String = UserDefinedToolTip("VATRate")
            If (tooltip = "") Then Return XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Return tooltip
        End Get
    End Property

#End Region

#End Region

#Region "Helper Properties"

    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Order of sources: GetAbbrv, then the abbreviation of LKViewModel, and only when
            ' neither exists one built by CoreFunctions.GetAbbreviation from DisplayName.
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim _Res As String = GetAbbrv()
            If (_Res = "") Then
                If (LKViewModel Is Nothing) Then
                    _Res = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    _Res = LKViewModel.AbbrvDsc
                End If
            End If
            Return _Res
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName can override everything; an empty result falls through to the rules
            ' below.
            Dim _Res As String = GetDisplayName()
            If (_Res = "") Then
                If (LKViewModel Is Nothing) Then
                    ' Without LKViewModel the description is used, with Nothing mapped to "" so
                    ' the following emptiness check is simple.
                    _Res = If(VATCodeDsc Is Nothing, "", VATCodeDsc)
                    If (_Res = "") Then
                        ' A new unsaved record with no description shows "Adding New Record"; an
                        ' existing record with no description gets "".
                        If ((Not (ItemModel Is Nothing)) AndAlso (CType(ItemModel, BaseModel).IsAdded)) Then
                            _Res = "Adding New Record"
                        End If
                    End If
                Else
                    ' When LKViewModel is set its DisplayName is used even if ItemModel is also
                    ' loaded.
                    _Res = LKViewModel.DisplayName
                End If
            End If
            Return _Res
        End Get
    End Property

    Public ReadOnly Property LKVATCodeViewModel As LKVATCodeViewModel
        Get
            ' CType gives Nothing when LKViewModel is Nothing, and throws InvalidCastException if
            ' LKViewModel holds any other type.
            Return CType(LKViewModel, LKVATCodeViewModel)
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor to instantiate a new Extract ViewModel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ComplexViewModel As Boolean = True)
        ' Root, parent and complex flag are all assigned before InitialiseViewModel runs, so the
        ' base initialisation sees them set.
        Call Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

#End Region ' "Constructor"

#Region "ViewModel Overrides"

    Protected Overrides Function SetLookupValues() As Boolean
        ' There are no lookup values to set for this record, so it reports success at once.
        Return True
    End Function


    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        ' DirectCast throws if the argument is not a VATCodeViewModel.
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, VATCodeViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

#End Region

#Region "Privates"

    Private Property ParentExtractViewModel As VATCodeViewModel


#End Region

#Region "Access Methods"
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the VATCode setter, so the ID is stored only when ItemModel is loaded, and
        ' PropertyModified records it as a change.
        VATCode = ID
    End Sub

    ''' <summary>
    ''' Load an ViewModel by GUID
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload reads Me.ID when it asks the
        ' proxy for the record.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Get the result asynchronously
    ''' </summary>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Returns an empty ServerReplyContext without touching the server when UpdateRequiredAsync
        ' says no load is needed.
        Me.IncludeDependantsMask = IncludeDependantsMask
        '' Loading or Reloading the ItemModel
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        '' Load Lookups
        Me.LookupsLoaded = Await LoadLookupsAsync()
        ' BeforeGetItem runs after lookups are loaded and before the record is fetched.
        Me.BeforeGetItem()
        ' The Return statements inside the block leave through Using, so the proxy is disposed on
        ' every path, including the not-found one.
        Using _VATCodeProxy = New DataProxy.VATCodeProxy(UseMaster, False)
        Dim _Res = Await _VATCodeProxy.GetVATCodeModelAsync(ID)
        If (_Res.Success) Then
            ' A successful call with no model is turned into a failure carrying a not-found
            ' message, e.g. "VATCode with ID <id> not found".
            If (_Res.Model Is Nothing) Then
                _Res.ResultInformation = ""
                _Res.Success = False
                _Res.ErrorContext = New ErrorContext(String.Format("VATCode with ID {0} not found", ID), "", "")
                Return _Res.ToServerReplyContext
            End If
            ' Linked tables and AfterGetItemAsync run only after ItemModel is assigned; Modified
            ' is cleared last so changes made by those steps do not leave the record marked dirty.
            Me.ItemModel = _Res.Model
            '' After Loading the ItemModel, Load any Linked Tables
            Await LoadLinkedTablesAsync()
            '' Check Configuration
            Await AfterGetItemAsync()
            '' Set Modified to false
            Modified = False
        End If
        ' A failed proxy call is passed back unchanged, and ItemModel keeps whatever it held
        ' before.
        Return _Res.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Load a LKVATCodeViewModel for the LKModel Property
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Once LKViewModel is set, later calls return an empty reply and do not reload it.
        If (Not (LKViewModel Is Nothing)) Then Return New ServerReplyContext
        Using _VATCodeProxy = New DataProxy.VATCodeProxy(UseMaster, False)
            ' Fetches the lookup item for the current ID; a failed reply is returned as is and
            ' LKViewModel stays Nothing.
            Dim _ResLK = Await _VATCodeProxy.VATCodeLookupItemAsync(ID)
            If (_ResLK.Success) Then
                LKViewModel = New LKVATCodeViewModel() With {.LKVATCodeModel = _ResLK.Model}
                Dim _Res = Await LoadLookupsAsync()
            End If
            Return _ResLK
        End Using
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' No linked tables exist for this record, so an already-completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region

#Region "Update Methods"
    ''' <summary>
    ''' Save the Data in an async process.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The user-code hook can veto the whole save; when it fails, nothing is sent and its reply
        ' is returned.
        Dim Res As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If (Res.Success) Then
            Using VATCodeProxy As New DataProxy.VATCodeProxy(UseMaster, False)
            ' An unchanged record skips the server entirely, yet AfterUpdateProcessUserCodeAsync
            ' still runs when the earlier reply succeeded.
            If (ItemModel.IsAddedOrModifiedOrDeleted) Then
                Res = Await BeforeUpdateUserCodeAsync()
                If Not (Res.Success) Then GoTo EndSave
                ' UpdateStages is raised before the server call and UpdateProgress after it, so
                ' progress counts one completed stage per update.
                UpdateStages += 1
                Res = Await VATCodeProxy.UpdateVATCodeModelAsync(ItemModel)
                UpdateProgress += 1
                If (Res.Success) Then
                    Res = Await AfterUpdateUserCodeAsync()
                End If
                ' GoTo EndSave leaves the Using block, which disposes the proxy; EndSave then
                ' skips the after-process hook because Res has failed.
                If Not (Res.Success) Then GoTo EndSave
                Modified = False  '' Reset the modified flag
                Dim VMLK As LKVATCodeViewModelCollection = Nothing
                ' The lookup collection is used only when the console's display container
                ' currently holds an LKVATCodeViewModelCollection; otherwise VMLK stays Nothing
                ' and only the sync call happens.
                If (TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKVATCodeViewModelCollection) Then
                    VMLK = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKVATCodeViewModelCollection)
                End If
                ' Runs before AcceptAllChanges because UpdateLKDataAsync decides between update
                ' and delete from the WasAddedOrModified and WasDeleted state of ItemModel.
                Await UpdateLKDataAsync(VATCodeProxy, VMLK)
                If Not (VMLK Is Nothing) Then
                    VMLK.RefreshLookupList()
                End If
                RaisePropertyChanged("LKViewModel")
                ItemModel.AcceptAllChanges()
            End If
            End Using
EndSave:
            ' Shared exit for every path out of the save, including an early failure, which skips
            ' this hook.
            If Res.Success Then Res = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return Res
    End Function

    Public Async Function UpdateLKDataAsync(ByVal VATCodeProxy As DataProxy.VATCodeProxy, ByVal LKVATCodeViewModelCollection As LKVATCodeViewModelCollection) As Task
        ' Added or modified records are copied into a fresh VATCodeModel from the current property
        ' values plus Archive and sent with UpdateVATCodeToSyncAsync.
        If (ItemModel.WasAddedOrModified) Then
            Dim VATCodeModelToSync As VATCodeModel = New VATCodeModel With {.VATCode = VATCode, .VATCodeDsc = VATCodeDsc, .VATRate = VATRate, .VATCodeRef = VATCodeRef}
            VATCodeModelToSync.Archive = Archive
            Await VATCodeProxy.UpdateVATCodeToSyncAsync(True, VATCodeModelToSync)
            If Not (LKVATCodeViewModelCollection Is Nothing) Then
                ' The lookup item is fetched again from the server so the collection holds what
                ' the server now returns for this VATCode.
                Dim Res1 = Await VATCodeProxy.VATCodeLookupItemAsync(VATCode)
                If (Res1.Success) Then
                    If Not (Res1.Model Is Nothing) Then
                        ' A new record is appended to VMLK and made current; an existing one
                        ' replaces the model on the entry with the same ID, and no match means no
                        ' change.
                        If (ItemModel.WasAdded) Then
                            If Not (LKVATCodeViewModelCollection.VMLK Is Nothing) Then
                                Dim VMLK As New LKVATCodeViewModel() With {.LKVATCodeModel = Res1.Model}
                                LKVATCodeViewModelCollection.VMLK.Add(VMLK)
                                Await LKVATCodeViewModelCollection.SetCurrentLKViewModelAsync(VMLK)
                            End If
                        Else
                            If Not (LKVATCodeViewModelCollection Is Nothing) Then
                                If Not (LKVATCodeViewModelCollection.VMLK Is Nothing) Then
                                    Dim _LKVATCode As LKVATCodeViewModel = LKVATCodeViewModelCollection.VMLK.Where(Function(VM) VM.ID = VATCode).FirstOrDefault
                                    If Not (_LKVATCode Is Nothing) Then
                                        _LKVATCode.LKVATCodeModel = Res1.Model
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' Records that were neither added, modified nor deleted cause no work here.
            If (ItemModel.WasDeleted) Then
                Dim VMLK As LKVATCodeViewModel = Nothing

                If Not (LKVATCodeViewModelCollection Is Nothing) Then
                    ' Finds this record's entry by ID and removes it from VMLK; afterwards an
                    ' empty VMFilteredLK clears the current item, otherwise the selection is reset
                    ' with -1.
                    VMLK = LKVATCodeViewModelCollection.VMLK.Where(Function(VM) VM.ID = VATCode).FirstOrDefault
                    Dim _LKVATCode As LKVATCodeModel = If(VMLK Is Nothing, Nothing, VMLK.LKVATCodeModel)
                    LKVATCodeViewModelCollection.VMLK.Remove(VMLK)
                    If (LKVATCodeViewModelCollection.VMFilteredLK.Count = 0) Then
                        Await LKVATCodeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKVATCodeViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If
                ' The delete is sent with DeleteVATCodeToSyncAsync whether or not a collection was
                ' passed in.
                Await VATCodeProxy.DeleteVATCodeToSyncAsync(True, VATCode)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same sync rules as the overload above, but with no lookup collection to keep in step.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal VATCodeProxy As DataProxy.VATCodeProxy) As Task
        If (ItemModel.WasAddedOrModified) Then
            Dim VATCodeModelToSync As VATCodeModel = New VATCodeModel With {.VATCode = VATCode, .VATCodeDsc = VATCodeDsc, .VATRate = VATRate, .VATCodeRef = VATCodeRef}
            VATCodeModelToSync.Archive = Archive
            Await VATCodeProxy.UpdateVATCodeToSyncAsync(True, VATCodeModelToSync)
        Else
            If (ItemModel.WasDeleted) Then
                Await VATCodeProxy.DeleteVATCodeToSyncAsync(True, VATCode)
            End If
        End If
    End Function
#End Region

#Region "Lookup Methods"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to fetch, so the flag is set and a completed True is returned;
        ' GetItemAsync stores that result in LookupsLoaded again.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
