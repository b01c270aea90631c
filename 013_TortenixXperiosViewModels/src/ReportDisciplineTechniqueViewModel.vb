' Presents one report-discipline-technique link record to the UI: five editable columns, each with
' a label, a visibility flag and a tooltip, plus read-only columns taken from the matching
' report-technique lookup entry. Each column getter reads from a design-mode placeholder, then the
' loaded ItemModel, then the lookup view model. Each setter writes into ItemModel and raises the
' dirty flags on both the item and its parent collection. Loading goes GetItemAsync → proxy fetch
' → LoadLinkedTablesAsync → AfterGetItemAsync. Saving goes BeforeUpdateUserCodeAsync → proxy
' update → AfterUpdateUserCodeAsync → UpdateLKDataAsync, and each step runs only if the previous
' one succeeded. When the item sits in a collection, the collection owns the technique lookup
' list; a standalone item loads and keeps its own.
Imports System.Collections.ObjectModel
Imports System.Linq
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportDisciplineTechniqueViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Backing list for ReportTechniqueLK. Its getter reads this only when there is no parent
    ''' collection.
    ''' </summary>
    Private m_ReportTechniqueLK As List(Of LKReportTechniqueViewModel)
    Private m_ReportTechnique_ReportTechniqueLK As LKReportTechniqueViewModel

#Region "Constructor"

    ''' <summary>
    ''' Any item that wants to use LK items will need to add the construction of the LKViewModel
    ''' as part of this constructor and also register the base LK ViewModel within the InitLookupViewModel
    ''' method in order for any LK's to be automatically resolved
    ''' </summary>
    ''' <param name="ParentCollection"></param>
    ''' <param name="Attach"></param>
    ''' <param name="ItemModel"></param>
    ''' <paramm name="LKViewModel">Used to define the view model across a collection of a given item. It
    ''' will not load the lookup models themselves</paramm>
    Public Sub New(ParentCollection As ReportDisciplineTechniqueViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' ParentViewModel uses a null-conditional, so a Nothing collection leaves it Nothing
        ' instead of throwing.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        ' Everything is assigned before InitialiseViewModel is called at the end, so that call
        ' sees the parent, model, lookup view model and flags already in place.
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' With Attach True the item registers itself in the collection's VmList, so Attach needs a
        ' non-null collection. Later edits flag ParentCollection.Modified only while Attached is
        ' True.
        If Attach Then Me.ParentCollection.VmList.Add(Me)

        ' Fixed item type description for this record type, set before initialisation.
        Me.ItemTypeDsc = "ReportDisciplineTechniques"

        InitialiseViewModel()
    End Sub

#End Region

#Region "Properties"

#Region "ViewModel Items"

#Region "Model"

    ''' <summary>
    ''' Overwrites LKViewModel with a lookup view model that wraps an empty lookup model. This lets
    ''' the LKReportDisciplineTechniqueViewModel cast succeed and gives the column getters a
    ''' fallback source when ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
    Me.LKViewModel = New LKReportDisciplineTechniqueViewModel With {
    .LKReportDisciplineTechniqueModel = New LKReportDisciplineTechniqueModel
    }

    End Sub

    ''' <summary>
    ''' Strongly typed view of ParentListCollection. CType throws InvalidCastException if the base
    ''' holds a different collection type; it returns Nothing when there is none.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ReportDisciplineTechniqueViewModelCollection
        Get
            Return CType(Me.ParentListCollection, ReportDisciplineTechniqueViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. Assigning here is what makes a loaded record visible to
    ''' every column getter and setter.
    ''' </summary>
    Public Shadows Property ItemModel As ReportDisciplineTechniqueModel
        Get
            Return CType(Me.ItemModelBase, ReportDisciplineTechniqueModel)
        End Get
        Set(ByVal value As ReportDisciplineTechniqueModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Properties"

#Region "tblReportDisciplineTechnique"        
    ''' <summary>
    ''' Gets or sets Archive
    ''' </summary>
#Region "Archive Property"
    <VSEditor("tblReportDisciplineTechnique", "Archive")>
    Public Property Archive As Boolean
        Get
            ' Order of sources: the designer placeholder first, then the loaded model, then the
            ' lookup row's "Archive" value. With neither model nor lookup view model, Nothing
            ' becomes False for a Boolean.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf Me.LKReportDisciplineTechniqueViewModel IsNot Nothing Then
                Return Me.LKReportDisciplineTechniqueViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return Nothing
            End If
        End Get

        Set(value As Boolean)

            ' Edits made while no ItemModel is loaded are silently dropped. The lookup fallback
            ' used by the getter is read-only.
            If ItemModel IsNot Nothing Then

                ' The old value is captured before ChangePropertyValue writes the new one, so
                ' PropertyModified receives the true before-value.
                Dim OldValue As Object = ItemModel.Archive

                ' ChangePropertyValue writes through to ItemModel.Archive. The change notification
                ' is raised only when it reports a change, but the dirty-marking below runs even
                ' when the same value is set again.
                If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If

                ' The model, the parent collection (when attached) and this view model are all
                ' flagged. SaveDataAsync later clears only this view model's flag.
                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Boolean)("Archive", OldValue, True)

            End If


        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim _Result As String = ""

            ' A user-defined label wins. Only when UserGetLabelDsc returns False is the language
            ' string used, keyed by the column name with the English text as its fallback.
            If UserGetLabelDsc("Archive", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")

            End If

            Return _Result
        End Get
    End Property


    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Hide and Show are explicit overrides. Notspecified defaults to visible, and any
            ' other enum value falls through to the final Return False.
            Select Case UserCodeCheckVisibility("Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Because the condition ends with AndAlso False, the read-only branch never
                    ' returns False, so Notspecified always shows Archive.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso False Then
                        Return False
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            ' An empty result from UserDefinedToolTip means no override, and the localised
            ' "Archive_ToolTip" text is used instead.
            Dim _Result As String = UserDefinedToolTip("Archive")

            If _Result = "" Then

                _Result = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")

            End If

            Return _Result
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Gets or sets Position
    ''' </summary>
#Region "Position Property"
    <VSEditor("tblReportDisciplineTechnique", "Position")>
    Public Property Position As Integer
        Get
            ' The designer shows 1. Without a model or lookup view model, Nothing becomes 0 for an
            ' Integer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Position
            ElseIf Me.LKReportDisciplineTechniqueViewModel IsNot Nothing Then
                Return Me.LKReportDisciplineTechniqueViewModel.GetValue(Of Integer)("Position")
            Else
                Return Nothing
            End If
        End Get

        Set(value As Integer)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Object = ItemModel.Position

                ' Same write-then-flag sequence as Archive. Position is stored as given, with no
                ' range check in this class.
                If ChangePropertyValue(ItemModel.Position, value, "Position") Then
                    RaisePropertyChanged("Position")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of Integer)("Position", OldValue, True)

            End If


        End Set
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("Position", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("Position", "Position")

            End If

            Return _Result
        End Get
    End Property


    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' This is the only own column whose read-only hiding depends on data. For
                    ' example, in ReadOnlyValues mode with Position 0 the field is hidden; with
                    ' Position 3, or in any other mode, it stays visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso Position = 0 Then
                        Return False
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("Position")

            If _Result = "" Then

                _Result = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")

            End If

            Return _Result
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Gets or sets ReportDiscipline
    ''' </summary>
#Region "ReportDiscipline Property"
    <VSEditor("tblReportDisciplineTechnique", "ReportDiscipline")>
    Public Property ReportDiscipline As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportDiscipline
            ElseIf Me.LKReportDisciplineTechniqueViewModel IsNot Nothing Then
                Return Me.LKReportDisciplineTechniqueViewModel.GetValue(Of System.Guid)("ReportDiscipline")
            Else
                Return Nothing
            End If
        End Get

        Set(value As System.Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Object = ItemModel.ReportDiscipline

                ' A change also raises ReportDiscipline_ReportDisciplineLK, so bindings that show
                ' the linked discipline entry re-resolve against the new key.
                If ChangePropertyValue(ItemModel.ReportDiscipline, value, "ReportDiscipline") Then
                    RaisePropertyChanged("ReportDiscipline")
                    RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of System.Guid)("ReportDiscipline", OldValue, True)

            End If


        End Set
    End Property

    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("ReportDiscipline", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")

            End If

            Return _Result
        End Get
    End Property


    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            ' Notspecified always resolves to visible here, since the read-only test below is
            ' combined with False.
            Select Case UserCodeCheckVisibility("ReportDiscipline")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso False Then
                        Return False
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("ReportDiscipline")

            If _Result = "" Then

                _Result = XperiosLanguage.GetLanguageString("ReportDiscipline_ToolTip", "Enter Report Discipline")

            End If

            Return _Result
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Gets or sets ReportDisciplineTechnique
    ''' </summary>
#Region "ReportDisciplineTechnique Property"
    ''' <summary>
    ''' This column is the record's primary key. GetItemAsync without an ID loads by this value, and
    ''' UpdateLKDataAsync syncs and deletes by it.
    ''' </summary>
    <VSEditor("tblReportDisciplineTechnique", "ReportDisciplineTechnique")>
    Public Property ReportDisciplineTechnique As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportDisciplineTechnique
            ElseIf Me.LKReportDisciplineTechniqueViewModel IsNot Nothing Then
                ' Without a loaded model, the key is read from the lookup row's "ID" column, not
                ' from a column named after the property. This is what lets EnsureItemLoadedAsync
                ' load an item that only has lookup data.
                Return Me.LKReportDisciplineTechniqueViewModel.GetValue(Of System.Guid)("ID")
            Else
                Return Nothing
            End If
        End Get

        Set(value As System.Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Object = ItemModel.ReportDisciplineTechnique

                ' Changing the key marks the model modified like any other column. It is not
                ' checked against existing records here.
                If ChangePropertyValue(ItemModel.ReportDisciplineTechnique, value, "ReportDisciplineTechnique") Then
                    RaisePropertyChanged("ReportDisciplineTechnique")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of System.Guid)("ReportDisciplineTechnique", OldValue, True)

            End If


        End Set
    End Property

    Public ReadOnly Property ReportDisciplineTechnique_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("ReportDisciplineTechnique", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("ReportDisciplineTechnique", "Report Discipline Technique")

            End If

            Return _Result
        End Get
    End Property


    Public ReadOnly Property ReportDisciplineTechnique_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDisciplineTechnique")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso False Then
                        Return False
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ReportDisciplineTechnique_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("ReportDisciplineTechnique")

            If _Result = "" Then

                _Result = XperiosLanguage.GetLanguageString("ReportDisciplineTechnique_ToolTip", "Enter Report Discipline Technique")

            End If

            Return _Result
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Gets or sets ReportTechnique
    ''' </summary>
#Region "ReportTechnique Property"
    <VSEditor("tblReportDisciplineTechnique", "ReportTechnique")>
    Public Property ReportTechnique As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportTechnique
            ElseIf Me.LKReportDisciplineTechniqueViewModel IsNot Nothing Then
                ' When only lookup data is present, the technique foreign key comes from the
                ' lookup row's "ReportTechnique" column.
                Return Me.LKReportDisciplineTechniqueViewModel.GetValue(Of System.Guid)("ReportTechnique")
            Else
                Return Nothing
            End If
        End Get

        Set(value As System.Guid)

            If ItemModel IsNot Nothing Then

                Dim OldValue As Object = ItemModel.ReportTechnique

                If ChangePropertyValue(ItemModel.ReportTechnique, value, "ReportTechnique") Then
                    RaisePropertyChanged("ReportTechnique")
                    ' Also notifies ReportTechnique_ReportTechniqueLK, so the derived technique
                    ' columns (description, category, archive) refresh when the foreign key
                    ' changes.
                    RaisePropertyChanged("ReportTechnique_ReportTechniqueLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(Of System.Guid)("ReportTechnique", OldValue, True)

            End If


        End Set
    End Property

    Public ReadOnly Property ReportTechnique_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("ReportTechnique", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")

            End If

            Return _Result
        End Get
    End Property


    Public ReadOnly Property ReportTechnique_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso False Then
                        Return False
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_ToolTip As String
        Get
            Dim _Result As String = UserDefinedToolTip("ReportTechnique")

            If _Result = "" Then

                _Result = XperiosLanguage.GetLanguageString("ReportTechnique_ToolTip", "Enter Report Technique")

            End If

            Return _Result
        End Get
    End Property

#End Region

#End Region

#Region "LK Properties"

    ''' <summary>
    ''' Cast view of LKViewModel. After InitLookupViewModel it is the lookup view model created
    ''' there; a different type in LKViewModel would make this cast throw.
    ''' </summary>
    Public ReadOnly Property LKReportDisciplineTechniqueViewModel As LKReportDisciplineTechniqueViewModel
        Get
            Return CType(Me.LKViewModel, LKReportDisciplineTechniqueViewModel)
        End Get
    End Property

    ''' <summary>
    ''' A detached item has no root. Otherwise the root is taken from the collection, so an item
    ''' never resolves it on its own.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get

            If ParentCollection Is Nothing Then Return Nothing

            Return ParentCollection.RootViewModel

        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' EnsureItemLoadedAsync
    ''' Any ReportDisciplineTechniqueViewModel instance that wants to should be able to load itself
    ''' if the ItemModel IsNot defined. This allows the ReportDisciplineTechniqueViewModel to be used in a 
    ''' FindViewModelAsItemInCollection so that if the item is not already loaded within a collection it
    ''' will individually load itself.
    ''' Return ReportDisciplineTechniqueViewModelActionResult(Of ServerReplyContext).Success = False if you do not wish the item to load itself
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' Loads only when no model is present; an already loaded item gets a fresh reply with no
        ' server call. The load key then comes from the lookup "ID" value through
        ' ReportDisciplineTechnique.
        If ItemModel Is Nothing Then

            Return Await GetItemAsync()

        End If

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' GetItemAsync
    ''' Loads self using the identifier. Only use this is you know the PK. If you
    ''' want to conditionally load a item you will need to write a new method like GetItemByAka(Aka as String)
    ''' </summary>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Uses the current ReportDisciplineTechnique value as the key, so the item must already
        ' hold a model or a lookup row carrying the ID.
        Return Await Me.GetItemAsync(ReportDisciplineTechnique, IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' GetItemAsync
    ''' Main method used to load the object when passing in the tbll primary key id
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before any early return, so later loading hooks can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        '1. Ensure the lookups have been loaded
        If Await UpdateRequiredAsync() = False Then

            ' When UpdateRequiredAsync returns False, the load stops with a fresh reply and the
            ' current model is left untouched.
            Return New ServerReplyContext()

        End If

        ' A collection shares one lookup list among its items, so only a standalone item fetches
        ' lookups itself.
        If Me.ParentCollection Is Nothing Then

        LookupsLoaded = Await LoadLookupsAsync()

        End If

        BeforeGetItem()

        ' A new proxy is created for each call, reading from the master source when UseMaster is
        ' set.
        Dim _GetResult As ServerModelReplyContext(Of ReportDisciplineTechniqueModel) = Await New ReportDisciplineTechniqueProxy(UseMaster, False).GetReportDisciplineTechniqueModelAsync(ID)

        If _GetResult.Success Then

            ' A successful call that finds no record is turned into a failure, with an error
            ' naming the ID, so callers can treat "missing" like any other failure.
            If _GetResult.Model Is Nothing Then

                _GetResult.ResultInformation = ""
                _GetResult.Success = False
                _GetResult.ErrorContext = New ErrorContext(String.Format("ReportDisciplineTechnique with ID {0} not found", ID), "", "")

                Return _GetResult.ToServerReplyContext()

            End If

            ' The model is replaced only on success. A failed fetch keeps the previous model and
            ' its Modified state.
            Me.ItemModel = _GetResult.Model

            ' Linked tables load after ItemModel is set and before AfterGetItemAsync, so that hook
            ' sees the fully loaded item.
            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            ' A fresh load is clean. Modified is cleared last, after the hooks, so any flagging
            ' they cause is discarded.
            Modified = False

        End If

        Return _GetResult.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' GetLinkedTables
    ''' This method is automatically called when a GetItem call is performed. Here you can perform the initialisation of
    ''' any collection. Please not the GetItem call is called on the server, it does not return any collections.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)


        ' Returns an already completed reply; this class sets up no collections.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' LoadLinkedTables
    ''' This method is automatically called when a GetItem call is performed following the Get.
    ''' Here you can load any associated collections
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)


        ' Awaited by GetItemAsync after every successful fetch. Here it completes at once, with no
        ' child collections to load.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' SaveDataAsync
    ''' Handle the save of self. This first call BeforeUpdateUserCodeAsync, saves
    ''' the main object and then calls AfterUppdateUserCodeAsync
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The pre-save hook can veto the save. A failed reply skips the server update and is
        ' returned unchanged.
        Dim Result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If Result.Success Then

            Dim DbProxy As New ReportDisciplineTechniqueProxy(UseMaster, False)

            ' Sends the whole ItemModel. The same proxy instance is later passed to
            ' UpdateLKDataAsync, so both calls use one UseMaster setting.
            Result = Await DbProxy.UpdateReportDisciplineTechniqueModelAsync(ItemModel)

            If Result.Success Then

                ' The after-update hook runs only when the server accepted the update, and its
                ' reply becomes the method's result.
                Result = Await AfterUpdateUserCodeAsync()

                If Result.Success Then

                    ' Only this view model's flag is cleared here; the parent collection's
                    ' Modified flag is left as it was.
                    Modified = False

                    ' The lookup sync runs last and only after every earlier step succeeded. Its
                    ' outcome does not change the returned Result.
                    Await UpdateLKDataAsync(DbProxy)

                End If

            End If

        End If


  Return Result

End Function

#Region "LK Data Update"

Public Async Function UpdateLKDataAsync(ReportDisciplineTechniqueProxy As ReportDisciplineTechniqueProxy) As Task

        ' WasAddedOrModified is checked before WasDeleted. A record in neither state triggers no
        ' sync call.
        If ItemModel.WasAddedOrModified() Then

            ' Builds a separate copy of the five columns instead of sending ItemModel, so the sync
            ' call gets plain column values read through this view model's getters.
            Dim _LKModel As New ReportDisciplineTechniqueModel() With {
    .ReportDisciplineTechnique = Me.ReportDisciplineTechnique,
    .ReportDiscipline = Me.ReportDiscipline,
    .ReportTechnique = Me.ReportTechnique,
    .Position = Me.Position,
    .Archive = Me.Archive
    }

            Await ReportDisciplineTechniqueProxy.UpdateReportDisciplineTechniqueToSyncAsync(True, _LKModel)

        ElseIf ItemModel.WasDeleted() Then

            ' A deletion needs only the primary key.
            Await ReportDisciplineTechniqueProxy.DeleteReportDisciplineTechniqueToSyncAsync(True, Me.ReportDisciplineTechnique)

        End If

    End Function

#End Region

Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

  ' The flag is set before the fetch is awaited, so a call that starts during the fetch skips it
  ' instead of loading twice.
  If LookupsLoaded = False Then

  LookupsLoaded = True

        ' ConfigureAwait(False) means the code after this await does not resume on the calling
        ' context. The empty string is passed as the lookup argument.
        Dim LKResult = Await New ReportTechniqueProxy(UseMaster, False).ReportTechniqueLookupAsync("").ConfigureAwait(False)

    Dim VMList As New List(Of LKReportTechniqueViewModel)

    If LKResult.Success Then

        ' Each lookup model is wrapped in its own view model. On failure the list is set empty
        ' rather than Nothing, so AvailableReportTechniqueLK still filters a list.
        For Each ModelItem In LKResult.ModelList

                VMList.Add(New LKReportTechniqueViewModel() With {.LKReportTechniqueModel = ModelItem
                           })

            Next

            ' Goes through the ReportTechniqueLK setter, which stores into the local backing list.
            Me.ReportTechniqueLK = VMList

        Else

            Me.ReportTechniqueLK = New List(Of LKReportTechniqueViewModel)

        End If

        ' Notifies the filtered list and the display name so combo boxes rebuild once the lookups
        ' arrive.
        RaisePropertyChanged("AvailableReportTechniqueLK")
        RaisePropertyChanged("ReportTechnique_DisplayName")

  End If

        ' The completion hook runs on every call, including ones where the lookups were already
        ' loaded.
        Await LoadLookupsCompletedAsync()


' Always returns True; a failed fetch shows up only as an empty list.
Return True

End Function

#Region "ReportTechnique_ReportTechniqueLK"

    Public Property ReportTechniqueLK As List(Of LKReportTechniqueViewModel)
        Get

            ' An item in a collection always reads the collection's list. Values set on the item
            ' are stored locally but stay hidden until it is detached.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ReportTechniqueLK

            Return m_ReportTechniqueLK

        End Get
        Set(value As List(Of LKReportTechniqueViewModel))

            ' Passes an empty property name to ChangePropertyValue, then raises a ReportTechnique
            ' notification only when the list reference changed.
            If ChangePropertyValue(m_ReportTechniqueLK, value, "") Then

                RaisePropertyChanged("ReportTechnique")
            End If

        End Set
    End Property

    Public ReadOnly Property AvailableReportTechniqueLK As List(Of LKReportTechniqueViewModel)
        Get

            ' Filtering from the base (GetAvailableLK) takes priority and is copied with ToList.
            Dim _ParentCollectionResult = GetAvailableLK(Of LKReportTechniqueViewModel)()

            If _ParentCollectionResult IsNot Nothing Then Return _ParentCollectionResult.ToList
            ' Otherwise Nothing when no list was loaded.
            If ReportTechniqueLK Is Nothing Then Return Nothing

            ' Otherwise the loaded list goes through FilterLookup for the "ReportTechnique"
            ' column.
            Return FilterLookup("ReportTechnique", ReportTechniqueLK)

        End Get
    End Property

    ''' <summary>
    ''' Whether the linked technique is archived; False when no lookup entry matches.
    ''' </summary>
    Public ReadOnly Property ReportTechnique_Archive As Boolean
        Get
            ' The null-conditional yields Nothing when no lookup entry matches the ReportTechnique
            ' key, and If turns that into False.
            Return If(Me.ReportTechnique_ReportTechniqueLK?.Archive, False)
        End Get
    End Property

    ''' <summary>
    ''' TechniqueDsc
    ''' </summary>
    <VSEditor("tblReportTechnique", "TechniqueDsc", MaxLength:=100)>
    Public ReadOnly Property ReportTechnique_TechniqueDsc As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(TechniqueDsc Value)"

            ' Nothing when no entry matches. The Visible check below treats Nothing as equal to ""
            ' under VB string comparison.
            Return Me.ReportTechnique_ReportTechniqueLK?.TechniqueDsc

        End Get
    End Property

    Public ReadOnly Property ReportTechnique_TechniqueDsc_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("ReportTechnique_TechniqueDsc", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("TechniqueDsc", "Technique")

            End If

            Return _Result
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_TechniqueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique_TechniqueDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' For example, in ReadOnlyValues mode with no matching technique, or a blank
                    ' description, the field is hidden; in edit mode it shows even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso ReportTechnique_TechniqueDsc = "" Then

                        Return False

                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ReportTechniqueCategory
    ''' </summary>
    <VSEditor("tblReportTechnique", "ReportTechniqueCategory")>
    Public ReadOnly Property ReportTechnique_ReportTechniqueCategory As System.Guid
        Get

            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The matched entry is read once and reused for the null check and the value.
            Dim _LKItem As LKReportTechniqueViewModel = Me.ReportTechnique_ReportTechniqueLK

            ' With no matching entry, Nothing becomes the default Guid for this value type.
            If _LKItem Is Nothing Then Return Nothing

            Return _LKItem.ReportTechniqueCategory

        End Get
    End Property

    Public ReadOnly Property ReportTechnique_ReportTechniqueCategory_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("ReportTechnique_ReportTechniqueCategory", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("ReportTechniqueCategory", "Report Technique Category")

            End If

            Return _Result
        End Get
    End Property


    Public ReadOnly Property ReportTechnique_ReportTechniqueCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique_ReportTechniqueCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso False Then
                        Return False
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive
    ''' </summary>
    Public ReadOnly Property ReportTechnique_Archive_Label As String
        Get
            Dim _Result As String = ""

            ' Uses its own user-label key, so it can be overridden apart from the record's Archive
            ' label, but it falls back to the same "Archive" language string.
            If UserGetLabelDsc("ReportTechnique_Archive", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")

            End If

            Return _Result
        End Get
    End Property

  Public ReadOnly Property ReportTechnique_Archive_Visible As Boolean
     Get
        Select Case UserCodeCheckVisibility("ReportTechnique_Archive")

           Case TortenixCoreEnums.CheckVisibilityEnum.Hide

              Return False

           Case TortenixCoreEnums.CheckVisibilityEnum.Show

              Return True

           Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The condition ends with AndAlso False, so Notspecified always shows the
                    ' technique's archive flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso False Then
                        Return False
                    End If

                    Return True

        End Select

           Return False
  End Get
End Property
    ''' <summary>
    ''' CategoryDsc
    ''' </summary>
    <VSEditor("tblReportTechniqueCategory", "CategoryDsc", MaxLength:=30)>
    Public ReadOnly Property ReportTechnique_CategoryDsc As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(CategoryDsc Value)"

            ' Category text comes from the technique lookup entry itself, so it changes with
            ' ReportTechnique without any further lookup load.
            Return Me.ReportTechnique_ReportTechniqueLK?.CategoryDsc

        End Get
    End Property

    Public ReadOnly Property ReportTechnique_CategoryDsc_Label As String
        Get
            Dim _Result As String = ""

            If UserGetLabelDsc("ReportTechnique_CategoryDsc", _Result) = False Then

                _Result = XperiosLanguage.GetLanguageString("CategoryDsc", "Category")

            End If

            Return _Result
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_CategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique_CategoryDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' As with TechniqueDsc, read-only mode hides the category when it is empty or
                    ' no entry matches.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyValues AndAlso ReportTechnique_CategoryDsc = "" Then

                        Return False

                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' ReportTechniqueArchive_ToolTip
    ''' </summary>
    Public ReadOnly Property ReportTechniqueArchive_ToolTip As String
        Get
            ' Has no user override: the text always comes from the language strings, with
            ' "Technique is archived" as the fallback.
            Return XperiosLanguage.GetLanguageString("ReportTechniqueArchive_ToolTip", "Technique is archived")
        End Get
    End Property

#End Region

#End Region

End Class
