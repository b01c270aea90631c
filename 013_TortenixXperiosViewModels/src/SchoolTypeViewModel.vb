' Backs an editing card for one school type record: a code, a description of up to 50 characters,
' and a from/to school-year range. Each field property reads from the loaded ItemModel when there
' is one, falls back to the attached lookup view model, and writes only into ItemModel, recording
' each change so the card knows it is modified. Companion _Label, _Visible and _ToolTip properties
' let user overrides win over language-file defaults. GetItemAsync loads the record through
' SchoolTypeProxy, OKToSaveAsync checks the year range, and SaveDataAsync runs the user-code hooks
' around the server update before syncing the change into the shared lookup list.
Option Explicit On
Option Strict On
Option Compare Binary
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Convert
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Public Class SchoolTypeViewModel
    Inherits RecordCardBaseViewModel(Of SchoolTypeModel)

    ''' <summary>
    ''' Record key. The getter tries three sources in order: design mode, then the loaded ItemModel,
    ''' then the lookup row's "ID" column. With neither a model nor a lookup, Nothing gives the Guid
    ''' type's default value.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolType")>
    Public Property SchoolType As Guid
        Get
            ' Design mode returns a fixed Guid, so the designer never touches ItemModel or the
            ' lookups.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                Return ItemModel.SchoolType
            Else
                If Not LKSchoolTypeViewModel Is Nothing Then
                    Return LKSchoolTypeViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Writes are dropped when no ItemModel is loaded, because the lookup view model is
            ' only ever read. This also makes SetRecordID do nothing before a record exists.
            If Not ItemModel Is Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the field, so
                ' PropertyModified can be given the value before the edit.
                Dim o = ItemModel.SchoolType
                If Me.ChangePropertyValue(Of Guid)(ItemModel.SchoolType, value, "SchoolType") Then
                    Me.RaisePropertyChanged("SchoolType")
                End If
                ' PropertyModified runs whether or not ChangePropertyValue reported a change. Only
                ' the PropertyChanged notification depends on that result.
                Me.PropertyModified(Of Guid)("SchoolType", o, True)
            End If
        End Set
    End Property

#Region "Label and Visibility and Tooltip"

    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim tmp As String = ""
            ' A user-defined label wins. UserGetLabelDsc fills tmp by reference and returns False
            ' when there is none, in which case the language string is used with "School Type" as
            ' its default.
            If UserGetLabelDsc("SchoolType", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code decides the result. When user code does not
            ' specify, this field is shown in every view mode.
            Select Case UserCodeCheckVisibility("SchoolType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CardViewMode.Add
                            Return True
                        Case CardViewMode.Edit
                            Return True
                        Case CardViewMode.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases.
            Return False
        End Get
    End Property

    Public ReadOnly Property SchoolType_ToolTip As String
        Get
            ' An empty user tooltip falls through to the language file.
            Dim tmp As String = UserDefinedToolTip("SchoolType")
            If ("" = tmp) Then
                tmp = XperiosLanguage.GetLanguageString("SchoolType_ToolTip", "Enter School Type")
            End If
            Return tmp
        End Get
    End Property


#End Region

    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public Property SchoolTypeDsc As String
        Get

            ' In design mode a fixed sample text is shown instead of reading the model.
            If Bootstrapper.IsDesignMode Then Return "(SchoolTypeDsc Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.SchoolTypeDsc
            Else
                If Not LKSchoolTypeViewModel Is Nothing Then
                    Return LKSchoolTypeViewModel.GetValue(Of String)("SchoolTypeDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so binding a cleared control never writes Nothing into
            ' ItemModel.SchoolTypeDsc. An empty string is still accepted.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim o = ItemModel.SchoolTypeDsc
                    If Me.ChangePropertyValue(Of String)(ItemModel.SchoolTypeDsc, value, "SchoolTypeDsc") Then
                        Me.RaisePropertyChanged("SchoolTypeDsc")
                    End If
                    Me.PropertyModified(Of String)("SchoolTypeDsc", o, True)
                End If
            End If
        End Set
    End Property
#Region "Label and Visibility and Tooltip"

    Public ReadOnly Property SchoolTypeDsc_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("SchoolTypeDsc", tmp) = False Then
                ' This falls back to the same "School Type" default text as the key's label. Only
                ' the lookup key differs ("SchoolTypeDsc" instead of "SchoolType").
                tmp = XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CardViewMode.Add
                            Return True
                        Case CardViewMode.Edit
                            Return True
                        Case CardViewMode.View
                            ' In View mode an empty description hides the field. VB's = treats
                            ' Nothing as equal to "", so a missing description is hidden as well.
                            If SchoolTypeDsc = "" Then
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

    Public ReadOnly Property SchoolTypeDsc_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("SchoolTypeDsc")
            If ("" = tmp) Then
                tmp = XperiosLanguage.GetLanguageString("SchoolTypeDsc_ToolTip", "Enter School Type")
            End If
            Return tmp
        End Get
    End Property


#End Region

    <VSEditor("tblSchoolType", "SchoolYearFrom")>
    Public Property SchoolYearFrom As Integer
        Get

            ' Design mode shows 1, a non-zero value, so the field stays visible in the designer's
            ' View mode.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.SchoolYearFrom
            Else
                If Not LKSchoolTypeViewModel Is Nothing Then
                    Return LKSchoolTypeViewModel.GetValue(Of Integer)("SchoolYearFrom")
                Else
                    ' 0 acts as "no year" here. The View-mode visibility check and OKToSaveAsync
                    ' both treat 0 as unset.
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' Like the other fields, the year is written only into a loaded ItemModel. The old
            ' value is kept so PropertyModified can compare against it.
            If Not ItemModel Is Nothing Then
                Dim o = ItemModel.SchoolYearFrom
                If Me.ChangePropertyValue(Of Integer)(ItemModel.SchoolYearFrom, value, "SchoolYearFrom") Then
                    Me.RaisePropertyChanged("SchoolYearFrom")
                End If
                Me.PropertyModified(Of Integer)("SchoolYearFrom", o, True)
            End If
        End Set
    End Property
#Region "Label and Visibility and Tooltip"

    Public ReadOnly Property SchoolYearFrom_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("SchoolYearFrom", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("SchoolYearFrom", "School Year From")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property SchoolYearFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CardViewMode.Add
                            Return True
                        Case CardViewMode.Edit
                            Return True
                        Case CardViewMode.View
                            ' In View mode a year of 0 counts as unset and hides the field. For
                            ' example, a lookup-only card with no ItemModel gets 0 and hides it.
                            If SchoolYearFrom = 0 Then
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

    Public ReadOnly Property SchoolYearFrom_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("SchoolYearFrom")
            If ("" = tmp) Then
                tmp = XperiosLanguage.GetLanguageString("SchoolYearFrom_ToolTip", "Enter School Year From")
            End If
            Return tmp
        End Get
    End Property


#End Region

    <VSEditor("tblSchoolType", "SchoolYearTo")>
    Public Property SchoolYearTo As Integer
        Get

            ' Design mode shows 1 so the field is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.SchoolYearTo
            Else
                If Not LKSchoolTypeViewModel Is Nothing Then
                    Return LKSchoolTypeViewModel.GetValue(Of Integer)("SchoolYearTo")
                Else
                    ' With no model and no lookup the year is 0, the same unset value that the
                    ' validation below rejects.
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If Not ItemModel Is Nothing Then
                Dim o = ItemModel.SchoolYearTo
                ' ChangePropertyValue updates ItemModel.SchoolYearTo by reference and reports
                ' whether to raise PropertyChanged. PropertyModified is always told about the
                ' attempt.
                If Me.ChangePropertyValue(Of Integer)(ItemModel.SchoolYearTo, value, "SchoolYearTo") Then
                    Me.RaisePropertyChanged("SchoolYearTo")
                End If
                Me.PropertyModified(Of Integer)("SchoolYearTo", o, True)
            End If
        End Set
    End Property
#Region "Label and Visibility and Tooltip"

    Public ReadOnly Property SchoolYearTo_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("SchoolYearTo", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property SchoolYearTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearTo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case CardViewMode.Add
                            Return True
                        Case CardViewMode.Edit
                            Return True
                        Case CardViewMode.View
                            ' A To year of 0 is hidden in View mode, matching the rule for the
                            ' From year.
                            If SchoolYearTo = 0 Then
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

    Public ReadOnly Property SchoolYearTo_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("SchoolYearTo")
            If ("" = tmp) Then
                tmp = XperiosLanguage.GetLanguageString("SchoolYearTo_ToolTip", "Enter School Year To")
            End If
            Return tmp
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Short abbreviation text. GetAbbrv supplies a custom value first. Without one, the lookup's
    ''' abbreviation is used when a lookup is attached, otherwise one is derived from DisplayName.
    ''' </summary>
    ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim tmp As String = GetAbbrv()
            If "" = tmp Then
                If LKViewModel Is Nothing Then
                    tmp = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    tmp = LKViewModel.AbbrvDsc
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Card title, resolved in this order: the custom GetDisplayName value, the lookup row's
    ''' DisplayName, then this record's description. For example, with no custom name, no lookup, an
    ''' empty description and a newly added ItemModel, the title is "Adding New Record". If the
    ''' model is not newly added, the title stays "".
    ''' </summary>
    Overrides ReadOnly Property DisplayName As String
        Get
            Dim tmp As String = GetDisplayName()
            If "" = tmp Then
                If LKViewModel Is Nothing Then
                    ' SchoolTypeDsc may be Nothing, so it is turned into "" before the emptiness
                    ' check and the return.
                    tmp = If(SchoolTypeDsc Is Nothing, "", SchoolTypeDsc)
                    If "" = tmp Then
                        If Not Me.ItemModel Is Nothing Then
                            If Me.ItemModel.IsAdded Then
                                tmp = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    tmp = LKViewModel.DisplayName
                End If
            End If
            Return tmp
        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base LKViewModel. CType passes Nothing through, so callers must still
    ''' null-check the result. A lookup of another type makes the cast throw.
    ''' </summary>
    Public ReadOnly Property LKSchoolTypeViewModel As LKSchoolTypeViewModel
        Get
            Return CType(LKViewModel, LKSchoolTypeViewModel)
        End Get
    End Property


    ''' <summary>
    ''' Set only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As SchoolTypeViewModel

    Sub New()

    End Sub

    ''' <summary>
    ''' The root view model, the parent and the complex flag are all assigned before
    ''' InitialiseViewModel runs, so initialisation already sees them.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' This card has no lookup fields to fill, so the step always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The cast requires the parent extract to be a SchoolTypeViewModel. Nothing is stored as
        ' Nothing.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, SchoolTypeViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Routed through the SchoolType setter, so the ID is stored and change-tracked only when an
    ''' ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        SchoolType = ID
    End Sub

    ''' <summary>
    ''' Sets the record ID first, because the parameterless overload loads whichever ID the view
    ''' model holds.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the view model and then read back into the parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask
        IncludeDependantsMask = Me.IncludeDependantsMask
        ' When UpdateRequiredAsync says no reload is needed, an empty reply is returned and the
        ' current ItemModel is left as it is.
        If Await UpdateRequiredAsync().ConfigureAwait(False) = False Then Return New ServerReplyContext
        ' Lookups load before BeforeGetItem and the fetch, so hooks and bindings can rely on them.
        Await Me.LoadLookupsAsync
        BeforeGetItem()
        Dim p As New SchoolTypeProxy(UseMaster, False)
        Dim replyctx As ServerModelReplyContext(Of SchoolTypeModel) = Await p.GetSchoolTypeModelAsync(Me.ID).ConfigureAwait(False)
        If replyctx.Success Then
            ' A successful call that returns no model is turned into a failure. For example, an
            ' unknown ID gives the error "SchoolType with ID <id> not found" and ItemModel is left
            ' unchanged.
            If replyctx.Model Is Nothing Then
                replyctx.ResultInformation = ""
                replyctx.Success = False
                replyctx.ErrorContext = New ErrorContext("SchoolType with ID " & Me.ID.ToString & " not found", "", "")
                Return replyctx.ToServerReplyContext
            End If
            ' The new model is assigned before linked tables and AfterGetItemAsync run, so both
            ' work on the freshly loaded record.
            ItemModel = replyctx.Model
            Await LoadLinkedTablesAsync().ConfigureAwait(False)
            Await AfterGetItemAsync().ConfigureAwait(False)
            ' Cleared last, so the field writes made while loading do not leave the card marked as
            ' modified.
            Modified = False
        End If
        Return replyctx.ToServerReplyContext

    End Function
    ''' <summary>
    ''' Loads only the lookup row for Me.ID, and only when no lookup is attached yet. Otherwise an
    ''' empty reply is returned without calling the server.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        If LKViewModel Is Nothing Then
            Using p As New SchoolTypeProxy(UseMaster, False)
                Dim replyctx As ServerLKModelReplyContext(Of LKSchoolTypeModel) = Await p.SchoolTypeLookupItemAsync(Me.ID).ConfigureAwait(False)
                If replyctx.Success Then
                    ' On success the reply's model is wrapped in a new lookup view model and
                    ' attached, so the field getters can read from it while no ItemModel is
                    ' loaded.
                    Dim vml As New LKSchoolTypeViewModel With {.LKSchoolTypeModel = replyctx.Model}
                    LKViewModel = vml
                    Await LoadLookupsAsync().ConfigureAwait(False)
                End If
                Return replyctx
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Protected Overloads Overrides Async Function LoadLinkedTablesAsync() As task(Of ServerReplyContext)
        ' This record has no linked tables, so an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Updates the Item.
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Save pipeline in order: process-level before hook, item before hook, server update, item
        ' after hook, lookup sync, process-level after hook. Each step runs only if the previous
        ' reply succeeded, and the first failure is returned.
        Dim replyctx As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If replyctx.Success Then
            Using p As New SchoolTypeProxy(UseMaster, False)
                ' With no pending add, change or delete, the server update and the lookup sync are
                ' skipped. The process-level after hook still runs.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    replyctx = Await BeforeUpdateUserCodeAsync()
                    If replyctx.Success Then
                        ' UpdateStages is raised before the server call and UpdateProgress after
                        ' it, so progress counts one completed stage per update.
                        UpdateStages += 1
                        replyctx = Await p.UpdateSchoolTypeModelAsync(Me.ItemModel).ConfigureAwait(False)
                        UpdateProgress += 1
                    End If
                    If replyctx.Success Then
                        replyctx = Await AfterUpdateUserCodeAsync()
                    End If
                    If replyctx.Success Then
                        Me.Modified = False
                        Dim lookupvm As LKSchoolTypeViewModelCollection = Nothing
                        ' The shared lookup list is used only when the console's current display
                        ' container holds a school-type lookup collection. Otherwise lookupvm
                        ' stays Nothing and UpdateLKDataAsync just syncs without touching any
                        ' list.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKSchoolTypeViewModelCollection Then
                            lookupvm = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKSchoolTypeViewModelCollection)
                        End If
                        ' Runs before AcceptAllChanges, so UpdateLKDataAsync still sees this
                        ' save's WasAdded, WasModified and WasDeleted state.
                        Await UpdateLKDataAsync(p, lookupvm)
                        If Not lookupvm Is Nothing Then
                            lookupvm.RefreshLookupList()
                        End If
                        ' Notifies that LKViewModel changed so bindings re-read it after the
                        ' lookup list was updated.
                        RaisePropertyChanged("LKViewModel")
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
                If replyctx.Success Then
                    replyctx = Await AfterUpdateProcessUserCodeAsync()
                End If
                Return replyctx
            End Using
        End If
        Return replyctx

    End Function

    ''' <summary>
    ''' Pushes the saved record to the sync endpoint and mirrors it into the given lookup
    ''' collection. Adds and changes send a fresh SchoolTypeModel built from the four field values
    ''' plus Archive. Deletes remove the lookup entry first and then send the delete by key.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal SchoolTypeProxy As SchoolTypeProxy, ByVal LKSchoolTypeViewModelCollection As LKSchoolTypeViewModelCollection) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim tmpmodel As New SchoolTypeModel With {.SchoolType = SchoolType, .SchoolTypeDsc = SchoolTypeDsc, .SchoolYearFrom = SchoolYearFrom, .SchoolYearTo = SchoolYearTo}
            tmpmodel.Archive = Archive
            ' The reply from the sync call is not checked, so the lookup refresh below runs even
            ' if the sync failed.
            Dim savectx As ServerReplyContext = Await SchoolTypeProxy.UpdateSchoolTypeToSyncAsync(True, tmpmodel).ConfigureAwait(False)

            If LKSchoolTypeViewModelCollection Is Nothing Then
            Else
                ' The lookup row is re-fetched from the server by key, so the list shows the
                ' server's form of the record rather than local values.
                Dim tmplkctx As ServerLKModelReplyContext(Of LKSchoolTypeModel) = Await SchoolTypeProxy.SchoolTypeLookupItemAsync(SchoolType).ConfigureAwait(False)
                If tmplkctx.Success Then
                    If Not tmplkctx.Model Is Nothing Then
                        ' A new record gets a new lookup view model appended to VMLK and made the
                        ' current one, which moves the list selection to it.
                        If ItemModel.WasAdded Then
                            If Not LKSchoolTypeViewModelCollection.VMLK Is Nothing Then
                                Dim newmodel As LKSchoolTypeViewModel = New LKSchoolTypeViewModel With {.LKSchoolTypeModel = tmplkctx.Model}
                                LKSchoolTypeViewModelCollection.VMLK.Add(newmodel)
                                Await LKSchoolTypeViewModelCollection.SetCurrentLKViewModelAsync(newmodel).ConfigureAwait(False)
                            End If
                        Else
                            If Not LKSchoolTypeViewModelCollection Is Nothing Then
                                If Not LKSchoolTypeViewModelCollection.VMLK Is Nothing Then
                                    ' For an edited record, the existing lookup entry whose ID
                                    ' matches this card's ID has its model replaced in place. If
                                    ' no entry matches, nothing happens.
                                    Dim tmpmodelvm As LKSchoolTypeViewModel = LKSchoolTypeViewModelCollection.VMLK.Where(Function(p) p.ID = ID).FirstOrDefault
                                    If Not tmpmodelvm Is Nothing Then
                                        tmpmodelvm.LKSchoolTypeModel = tmplkctx.Model
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim delvm As LKSchoolTypeViewModel = Nothing
            If Not LKSchoolTypeViewModelCollection Is Nothing Then
                ' The entry matching this record's ID is removed from VMLK.
                delvm = LKSchoolTypeViewModelCollection.VMLK.Where(Function(p) p.ID = ID).FirstOrDefault
                If Not delvm Is Nothing Then
                    Dim model As LKSchoolTypeModel = delvm.LKSchoolTypeModel
                    LKSchoolTypeViewModelCollection.VMLK.Remove(delvm)
                    ' If the filtered list is empty after the removal, the current lookup is
                    ' cleared. Otherwise the selection is reset to -1.
                    If LKSchoolTypeViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKSchoolTypeViewModelCollection.SetCurrentLKViewModelAsync(Nothing).ConfigureAwait(False)
                    Else
                        Await LKSchoolTypeViewModelCollection.SetSelectedAsync(-1).ConfigureAwait(False)
                    End If
                End If
            End If

            ' The server delete is sent even when no collection was given or no matching entry was
            ' found.
            Dim savectx As ServerReplyContext = Await SchoolTypeProxy.DeleteSchoolTypeToSyncAsync(True, SchoolType).ConfigureAwait(False)
        End If
    End Function

    ''' <summary>
    ''' Sync-only overload: sends the same update or delete calls as the overload above but leaves
    ''' every lookup list untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal SchoolTypeProxy As SchoolTypeProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim tmpmodel As New SchoolTypeModel With {.SchoolType = SchoolType, .SchoolTypeDsc = SchoolTypeDsc, .SchoolYearFrom = SchoolYearFrom, .SchoolYearTo = SchoolYearTo}
            tmpmodel.Archive = Archive
            Dim savectx As ServerReplyContext = Await SchoolTypeProxy.UpdateSchoolTypeToSyncAsync(True, tmpmodel)

        ElseIf ItemModel.WasDeleted Then

            Dim savectx As ServerReplyContext = Await SchoolTypeProxy.DeleteSchoolTypeToSyncAsync(True, SchoolType)
        End If
    End Function
    ''' <summary>
    ''' Loads all table lookups, typically initiated by GUI.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to fetch, so the flag is set and success is returned right away.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim replyctx As New ServerReplyContext
        ' Both years are required, and 0 counts as missing. For example, From=0 and To=6 fails
        ' with the "specify From and To" error.
        If SchoolYearFrom = 0 Or SchoolYearTo = 0 Then
            replyctx.SetError("ValidateAsync School Years", "Please specify From and To School Years", "")
            Return replyctx
        End If
        ' Equal years pass, because only From greater than To is rejected. For example, From=5 and
        ' To=5 passes, while From=7 and To=5 fails.
        If SchoolYearFrom > SchoolYearTo Then
            replyctx.SetError("ValidateAsync School Years", "Please ensure From year is lower than to year", "")
            Return replyctx
        End If
        ' Base validation runs only after both year checks pass, and its reply is returned as it
        ' is.
        replyctx = Await MyBase.OKToSaveAsync()
        Return replyctx
    End Function

End Class
