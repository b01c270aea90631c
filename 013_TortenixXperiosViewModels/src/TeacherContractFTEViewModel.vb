Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class TeacherContractFTEViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary> Parent TeacherContractFTEViewModelCollection For This TeacherContractFTE</summary>
    Public ReadOnly Property ParentCollection() As TeacherContractFTEViewModelCollection
        Get
            ' Gives Nothing when no parent list is set. CType throws if the parent list is of
            ' another type.
            Return CType(Me.ParentListCollection, TeacherContractFTEViewModelCollection)
        End Get
    End Property

    ''' <summary> Underlying TeacherContractFTE Model Class For This TeacherContractFTE</summary>
    Public Shadows Property ItemModel As Models.TeacherContractFTEModel
        Get
            Return CType(MyBase.ItemModelBase, Models.TeacherContractFTEModel)
        End Get
        Set(ByVal value As Models.TeacherContractFTEModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


    ''' <summary> TeacherContractFTE.FTE </summary>
    Public ReadOnly Property FTE_Formatted() As String
        Get
            'Useful for base type being foramtted or extended types displayed as ID only and NB: Readonly Only
            Dim RetVal As String = ""
            ' When no user formatting is supplied, the plain value is used.
            If UserGetFormattedValue("FTE", RetVal) = False Then
                RetVal = String.Format("{0}", FTE)
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTE </summary>
    <VSEditor("tblTeacherContractFTE", "FTE")>
    Public Property FTE() As Single
        Get
            ' Design mode returns fixed sample values so designers have something to show without
            ' a model.
            If IsDesignMode Then
                Return 1
            Else
                ' With no model, the value is read from the lookup view model. With neither, it is
                ' the type's default.
                If Me.ItemModel Is Nothing Then
                    'Special Case LK Field
                    If (Me.LKTeacherContractFTEViewModel Is Nothing) Then
                        Return 0
                    Else
                        Return Me.LKTeacherContractFTEViewModel.GetValue(Of Single)("FTE")
                    End If
                Else
                    'Return underlying Model property value
                    Return Me.ItemModel.FTE
                End If
            End If
        End Get
        Set(ByVal value As Single)
            If Not ItemModel Is Nothing Then
                Dim PrevVal As Single = Me.ItemModel.FTE
                ' Only the change notifications depend on ChangePropertyValue. The model is marked
                ' modified, the flags are set and the change is reported even when the new value
                ' equals the old one.
                If Me.ChangePropertyValue(Me.ItemModel.FTE, value, "FTE") Then
                    Me.RaisePropertyChanged("FTE")
                    RaisePropertyChanged("FTE_Formatted")
                End If
                ItemModel.MarkAsModified()
                'Set Parent Binding Collection to Modified 
                If Attached Then
                    ' The parent collection is touched only when this item is attached. A detached
                    ' item may have no parent collection.
                    Me.ParentCollection.Modified = True
                End If
                'Notify UI of property change(s)
                Me.Modified = True
                'Notify Root CheckChanges() List - Null for Base
                Me.PropertyModified("FTE", PrevVal, True)
            End If
        End Set
    End Property

    ''' <summary> TeacherContractFTE.FTE UI label DSC</summary>
    Public ReadOnly Property FTE_Label() As String
        Get
            Dim RetVal As String = ""
            ' A user label takes precedence. Otherwise the language string is used, with the given
            ' text as its default.
            If UserGetLabelDsc("FTE", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("FTE", "FTE")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTE UI Visibile - Default True</summary>
    Public ReadOnly Property FTE_Visible() As Boolean
        Get
            Dim VisAction As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("FTE")
            Select Case VisAction
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Apply SmartView
                    If ViewMode = ViewModeEnum.Grid Then
                        ' In grid view with no user rule, a zero FTE hides the value. For example,
                        ' 0.5 shows and 0 hides.
                        If Me.FTE = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Any other visibility value hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTE UI ToolTip</summary>
    Public ReadOnly Property FTE_ToolTip() As String
        Get
            Dim RetVal As String = UserDefinedToolTip("FTE")
            ' An empty user tooltip falls back to the language string.
            If RetVal = "" Then RetVal = XperiosLanguage.GetLanguageString("FTE_ToolTip", "Enter FTE")
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTEDate </summary>
    Public ReadOnly Property FTEDate_Formatted() As String
        Get
            'Useful for base type being foramtted or extended types displayed as ID only and NB: Readonly Only
            Dim RetVal As String = ""
            If UserGetFormattedValue("FTEDate", RetVal) = False Then
                ' Formats with the current UI culture as day, abbreviated month and two-digit
                ' year, so month names follow the UI language.
                RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FTEDate)
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTEDate </summary>
    <VSEditor("tblTeacherContractFTE", "FTEDate")>
    Public Property FTEDate() As Date
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else
                If Me.ItemModel Is Nothing Then
                    'Special Case LK Field
                    If (Me.LKTeacherContractFTEViewModel Is Nothing) Then
                        Return Date.MinValue
                    Else
                        Return Me.LKTeacherContractFTEViewModel.GetValue(Of Date)("FTEDate")
                    End If
                Else
                    'Return underlying Model property value
                    Return Me.ItemModel.FTEDate
                End If
            End If
        End Get
        Set(ByVal value As Date)
            If Not ItemModel Is Nothing Then
                Dim PrevVal As Date = Me.ItemModel.FTEDate
                If Me.ChangePropertyValue(Me.ItemModel.FTEDate, value, "FTEDate") Then
                    Me.RaisePropertyChanged("FTEDate")
                    RaisePropertyChanged("FTEDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                'Set Parent Binding Collection to Modified 
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                'Notify UI of property change(s)
                Me.Modified = True
                'Notify Root CheckChanges() List - Null for Base
                Me.PropertyModified("FTEDate", PrevVal, True)
            End If
        End Set
    End Property

    ''' <summary> TeacherContractFTE.FTEDate UI label DSC</summary>
    Public ReadOnly Property FTEDate_Label() As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("FTEDate", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("FTEDate", "FTEDate")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTEDate UI Visibile - Default True</summary>
    Public ReadOnly Property FTEDate_Visible() As Boolean
        Get
            Dim VisAction As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("FTEDate")
            Select Case VisAction
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Apply SmartView
                    If ViewMode = ViewModeEnum.Grid Then
                        ' Date.MinValue counts as no date, so it is hidden in grids. It is also
                        ' the value returned when neither a model nor a lookup exists.
                        If Me.FTEDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary> TeacherContractFTE.FTEDate UI ToolTip</summary>
    Public ReadOnly Property FTEDate_ToolTip() As String
        Get
            Dim RetVal As String = UserDefinedToolTip("FTEDate")
            If RetVal = "" Then RetVal = XperiosLanguage.GetLanguageString("FTEDate_ToolTip", "Enter FTEDate")
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.TeacherContract </summary>
    <VSEditor("tblTeacherContractFTE", "TeacherContract")>
    Public Property TeacherContract() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel Is Nothing Then
                    'Special Case LK Field
                    If (Me.LKTeacherContractFTEViewModel Is Nothing) Then
                        ' Nothing converts to Guid.Empty for a Guid return.
                        Return Nothing
                    Else
                        Return Me.LKTeacherContractFTEViewModel.GetValue(Of Guid)("TeacherContract")
                    End If
                Else
                    'Return underlying Model property value
                    Return Me.ItemModel.TeacherContract
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If Not ItemModel Is Nothing Then
                Dim PrevVal As Guid = Me.ItemModel.TeacherContract
                If Me.ChangePropertyValue(Me.ItemModel.TeacherContract, value, "TeacherContract") Then
                    Me.RaisePropertyChanged("TeacherContract")
                    ' The lookup-based display property is notified too, so bound text for the
                    ' contract refreshes with the key.
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If
                ItemModel.MarkAsModified()
                'Set Parent Binding Collection to Modified 
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                'Notify UI of property change(s)
                Me.Modified = True
                'Notify Root CheckChanges() List - Null for Base
                Me.PropertyModified("TeacherContract", PrevVal, True)
            End If
        End Set
    End Property

    ''' <summary> TeacherContractFTE.TeacherContract UI label DSC</summary>
    Public ReadOnly Property TeacherContract_Label() As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("TeacherContract", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.TeacherContract UI Visibile - Default True</summary>
    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            Dim VisAction As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherContract")
            Select Case VisAction
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Apply SmartView
                    If ViewMode = ViewModeEnum.Grid Then
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary> TeacherContractFTE.TeacherContract UI ToolTip</summary>
    Public ReadOnly Property TeacherContract_ToolTip() As String
        Get
            Dim RetVal As String = UserDefinedToolTip("TeacherContract")
            If RetVal = "" Then RetVal = XperiosLanguage.GetLanguageString("TeacherContract_ToolTip", "Enter Teacher Contract")
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.TeacherContractFTE </summary>
    <VSEditor("tblTeacherContractFTE", "TeacherContractFTE")>
    Public Property TeacherContractFTE() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel Is Nothing Then
                    'Special Case LK Field
                    If (Me.LKTeacherContractFTEViewModel Is Nothing) Then
                        Return Nothing
                    Else
                        ' The lookup holds this item's key under "ID", not under
                        ' "TeacherContractFTE".
                        Return Me.LKTeacherContractFTEViewModel.GetValue(Of Guid)("ID")
                    End If
                Else
                    'Return underlying Model property value
                    Return Me.ItemModel.TeacherContractFTE
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If Not ItemModel Is Nothing Then
                Dim PrevVal As Guid = Me.ItemModel.TeacherContractFTE
                If Me.ChangePropertyValue(Me.ItemModel.TeacherContractFTE, value, "TeacherContractFTE") Then
                    Me.RaisePropertyChanged("TeacherContractFTE")
                End If
                ItemModel.MarkAsModified()
                'Set Parent Binding Collection to Modified 
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                'Notify UI of property change(s)
                Me.Modified = True
                'Notify Root CheckChanges() List - Null for Base
                Me.PropertyModified("TeacherContractFTE", PrevVal, True)
            End If
        End Set
    End Property

    ''' <summary> TeacherContractFTE.TeacherContractFTE UI label DSC</summary>
    Public ReadOnly Property TeacherContractFTE_Label() As String
        Get
            Dim RetVal As String = ""
            If UserGetLabelDsc("TeacherContractFTE", RetVal) = False Then
                RetVal = XperiosLanguage.GetLanguageString("TeacherContractFTE", "Teacher Contract FTE")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary> TeacherContractFTE.TeacherContractFTE UI Visibile - Default True</summary>
    Public ReadOnly Property TeacherContractFTE_Visible() As Boolean
        Get
            Dim VisAction As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherContractFTE")
            Select Case VisAction
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Apply SmartView
                    If ViewMode = ViewModeEnum.Grid Then
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary> TeacherContractFTE.TeacherContractFTE UI ToolTip</summary>
    Public ReadOnly Property TeacherContractFTE_ToolTip() As String
        Get
            Dim RetVal As String = UserDefinedToolTip("TeacherContractFTE")
            If RetVal = "" Then RetVal = XperiosLanguage.GetLanguageString("TeacherContractFTE_ToolTip", "Enter Teacher Contract FTE")
            Return RetVal
        End Get
    End Property

    ''' <summary> Underlying LK TeacherContractFTE  ViewModel for this TeacherContractFTE </summary>
    Public ReadOnly Property LKTeacherContractFTEViewModel() As LKTeacherContractFTEViewModel
        Get
            ' Gives Nothing when no lookup is set. CType throws if the lookup is of another type.
            Return CType(MyBase.LKViewModel, LKTeacherContractFTEViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The root comes from the parent collection. A standalone item has no root.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property


    Public Sub New(ParentCollection As TeacherContractFTEViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.ParentListCollection = ParentCollection
        ' The null-conditional allows a Nothing collection, leaving ParentViewModel as Nothing.
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        MyBase.LKViewModel = LKViewModel
        MyBase.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach = True Then
            ' Attach must only be True when a collection is passed, since this dereferences it.
            ' Parent, model, lookup and Attached are all set before the item is added to the list.
            Me.ParentCollection.VmList.Add(Me)
        End If
        'Specfif Implementation
        Me.ItemTypeDsc = "TeacherContractFTEs"
        ' Must run last, after every base field above is assigned.
        InitialiseViewModel() 'Initialise ViewModel for UI Binding
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Starts an empty lookup with its own new model. It is assigned to LKViewModel only once
        ' it is filled in.
        Dim NewLKViewModel As LKTeacherContractFTEViewModel = New LKTeacherContractFTEViewModel
        NewLKViewModel.LKTeacherContractFTEModel = New Models.LKTeacherContractFTEModel()
        LKViewModel = NewLKViewModel
    End Sub
#Region " Async Methods "
    ''' <summary>
    ''' If Not Already Loaded: Load TeacherContractFTE from Database by currently assigned Item Primary Key, else Create a New TeacherContractFTE Model 
    ''' </summary>

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' An existing model is never reloaded. Callers get a new empty reply instead.
        If Me.ItemModel Is Nothing Then
            'Attempt to Load TeacherContractFTEModel from Database
            Return Await GetItemAsync()
        Else
            'Success - TeacherContractFTE now loaded already 
            Return New ServerReplyContext()
        End If
    End Function

    ''' <summary> 
    ''' Get the Underlying TeacherContractFTES (& Custom Entities) TeacherContractFTEModel for this List Item ViewModel. 
    ''' LK Lists are also loaded if not already as is DataType Lookup Values (if any exist).
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Loads by the current key. With no model and no lookup, that key is Guid.Empty.
        Return Await GetItemAsync(Me.TeacherContractFTE(), IncludeDependantsMask)
    End Function

    ''' <summary> 
    ''' Get the Underlying Model for a TeacherContractFTEViewModel from Database using the ID (& Custom Entities) then Load all LK ViewModels for the model data. 
    ''' ItemModel property populated If Return.Success = True
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Check only data useage has changed (not UseMaster toggle)
        MyBase.IncludeDependantsMask = IncludeDependantsMask
        ' The mask is stored first because UpdateRequiredAsync decides from it. When nothing needs
        ' updating, a new empty reply is returned without querying.
        If Await UpdateRequiredAsync() = False Then
            'No Change in data useage (already updated) 
            Return New ServerReplyContext
        End If
        'Load LKs if not already loaded 
        If Me.ParentCollection Is Nothing Then
            Dim TempViewModel As TeacherContractFTEViewModel = Me
            TempViewModel.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Me.BeforeGetItem()

        'Call DB to Get Model Async 
        Dim PrxTeacherContractFTE As TeacherContractFTEProxy = New TeacherContractFTEProxy(UseMaster, False)
        Dim ReplyContext As ServerModelReplyContext(Of Models.TeacherContractFTEModel) = Await PrxTeacherContractFTE.GetTeacherContractFTEModelAsync(ID)

        'DB Reply Sucess?
        If ReplyContext.Success Then
            'Yes: Check we have a TeacherContractFTE object returned
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New ErrorContext(String.Format("TeacherContractFTE with ID {0} not found", ID), "", "")
                Return ReplyContext.ToServerReplyContext
            Else
                'Assign TeacherContractFTE Model to ItemModel property (Update UI binding)
                Me.ItemModel = ReplyContext.Model
            End If

            'Load Child LK ViewModels 
            Dim LinkedReplyContext As ServerReplyContext = Await LoadLinkedTablesAsync()
            'Now After Get TeacherContractFTE Async Tasks 
            Dim AfterGetReplyContext As ServerReplyContext = Await AfterGetItemAsync()
            ' Cleared after the load and the after-get step, so neither the loaded values nor
            ' changes made in that step count as user edits.
            Me.Modified = False
        End If
        'Return Result - Either Sucess or Failed 
        Return ReplyContext.ToServerReplyContext()
    End Function

    ''' <summary> 
    ''' Get Model LK ViewModel Contents from Database
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no linked tables to fetch, so this always returns a new empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary> 
    ''' Populate All LK ViewModel for TeacherContractFTE Model
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no lookup view models to populate, so this always returns a new empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary> 
    ''' Save TeacherContractFTE Data to Database (Auto Select Update/Insert)
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'Before Save Async
        Dim ReplyContext As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        ' Each step runs only if the one before succeeded. The reply returned comes from the first
        ' step that failed, or from the after-save step.
        If ReplyContext.Success Then
            'Update Data to SQL via Data Access Proxy
            Dim PrxTeacherContractFTE As TeacherContractFTEProxy = New TeacherContractFTEProxy(UseMaster, False)
            ReplyContext = Await PrxTeacherContractFTE.UpdateTeacherContractFTEModelAsync(Me.ItemModel)

            If ReplyContext.Success Then
                'Data Save- Now After Save Methods
                ReplyContext = Await AfterUpdateUserCodeAsync()

                ' Modified is cleared and the sync is queued only after the save and both
                ' user-code steps succeed.
                If ReplyContext.Success Then
                    'Mark as not Modified 
                    Me.Modified = False
                    ' Reuses the proxy from the save. This runs after Modified is cleared, so the
                    ' sync is queued from the saved state.
                    Await UpdateLKDataAsync(PrxTeacherContractFTE)
                End If
            End If
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Requires a loaded ItemModel, which is dereferenced without a check. WasAddedOrModified is
    ''' tested first, so a deletion is queued only when that flag is not set.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeacherContractFTEProxy As TeacherContractFTEProxy) As Task
        'Update (Save) LK - User Code 
        If Me.ItemModel.WasAddedOrModified Then
            ' A fresh model carries just the four fields to the sync queue.
            Dim TeacherContractFTEModel As Models.TeacherContractFTEModel = New Models.TeacherContractFTEModel
            TeacherContractFTEModel.TeacherContractFTE = Me.TeacherContractFTE
            TeacherContractFTEModel.TeacherContract = Me.TeacherContract
            TeacherContractFTEModel.FTEDate = Me.FTEDate
            TeacherContractFTEModel.FTE = Me.FTE
            Await TeacherContractFTEProxy.UpdateTeacherContractFTEToSyncAsync(True, TeacherContractFTEModel)
        ElseIf Me.ItemModel.WasDeleted Then
            ' A deletion is queued by key only.
            Await TeacherContractFTEProxy.DeleteTeacherContractFTEToSyncAsync(True, Me.TeacherContractFTE)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This entity has no lookups, so this always reports them as loaded.
        Me.LookupsLoaded = True 'No Lookups for Edit TeacherContractFTE
        Return Await Task.FromResult(True)
    End Function


#End Region

End Class
