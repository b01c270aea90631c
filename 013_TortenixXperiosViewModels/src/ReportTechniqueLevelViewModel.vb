' Presents one report technique level record to the UI. It exposes three Guid keys, read from the
' loaded item model or, when none is loaded, from the lookup view model. Each key has label,
' visibility and tooltip properties that user code can override before they fall back to language
' strings. Report level details (description, position, numeric value, colour) are read-only
' values taken from a report level lookup entry. The report level list comes from the parent
' collection when there is one, otherwise from this instance's own list filled by
' LoadLookupsAsync. GetItemAsync fetches through ReportTechniqueLevelProxy, and SaveDataAsync
' chains user code, the proxy update and the lookup sync, stopping at the first failed step.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportTechniqueLevelViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Returns the base ParentListCollection cast to the concrete collection type. It is Nothing
    ''' when the item was created without a collection, which RootViewModel and ReportLevelLK check
    ''' for.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ReportTechniqueLevelViewModelCollection
        Get
            Return CType(ParentListCollection, ReportTechniqueLevelViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Strongly typed GetItemModel
    ''' </summary>
    Public Property ItemModel As ReportTechniqueLevelModel
        Get
            ' Reads and writes the same storage as ItemModelBase, so assigning here is how
            ' GetItemAsync installs the fetched record.
            Return CType(ItemModelBase, ReportTechniqueLevelModel)
        End Get
        Set(ByVal value As ReportTechniqueLevelModel)
            ItemModelBase = value
        End Set
    End Property

    <Xperios.Core.VSEditor("tblReportTechniqueLevel", "ReportLevel")>
    Public Property ReportLevel As Guid
        Get
            ' In design mode a fixed value is returned before ItemModel or the lookup is touched.
            ' Otherwise the loaded item wins, and without one the value is read by column name
            ' from the lookup view model, so an item built only from a lookup row reports that
            ' row's ReportLevel.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ReportLevel
            If Me.LKReportTechniqueLevelViewModel IsNot Nothing Then Return Me.LKReportTechniqueLevelViewModel.GetValue(Of Guid)("ReportLevel")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' Changes are written only when an item model is loaded; with only a lookup view model
            ' the assignment has no effect.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the field, so
                ' PropertyModified receives the value from before the edit.
                Dim OldValue As Guid = Me.ItemModel.ReportLevel
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ReportLevel, value, "ReportLevel") Then
                    RaisePropertyChanged("ReportLevel")
                    ' ReportLevel_ReportLevelLK is also announced because it depends on the chosen
                    ' report level.
                    RaisePropertyChanged("ReportLevel_ReportLevelLK")
                End If
                ' These steps run even when ChangePropertyValue reports no change. Assigning the
                ' same value still marks the item, this view model and, when attached, the parent
                ' collection as modified.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ReportLevel", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportLevel_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc through its ByRef argument. Only when it returns
            ' False is the language string used, with the given text as default.
            If Not Me.UserGetLabelDsc("ReportLevel", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportLevel_Visible As Boolean
        Get
            ' Hide and Show from user code decide directly. Notspecified is shown in every view
            ' mode, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("ReportLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ReportLevel_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ReportLevel")
            ' An empty user-defined tooltip falls back to the language string and its default
            ' text.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ReportLevel_ToolTip", "Enter Report Level")
            Return ToolTip
        End Get
    End Property

    <Xperios.Core.VSEditor("tblReportTechniqueLevel", "ReportTechnique")>
    Public Property ReportTechnique As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same order as ReportLevel: design value, loaded item, then the ReportTechnique
            ' column of the lookup.
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ReportTechnique
            If Me.LKReportTechniqueLevelViewModel IsNot Nothing Then Return Me.LKReportTechniqueLevelViewModel.GetValue(Of Guid)("ReportTechnique")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ReportTechnique
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ReportTechnique, value, "ReportTechnique") Then
                    RaisePropertyChanged("ReportTechnique")
                    RaisePropertyChanged("ReportTechnique_ReportTechniqueLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ReportTechnique", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportTechnique_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportTechnique", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportTechnique")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ReportTechnique")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ReportTechnique_ToolTip", "Enter Report Technique")
            Return ToolTip
        End Get
    End Property

    <Xperios.Core.VSEditor("tblReportTechniqueLevel", "ReportTechniqueLevel")>
    Public Property ReportTechniqueLevel As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ReportTechniqueLevel
            ' Unlike the other keys, the lookup fallback reads the column ID. GetItemAsync without
            ' an ID relies on this to fetch an item known only through its lookup row.
            If Me.LKReportTechniqueLevelViewModel IsNot Nothing Then Return Me.LKReportTechniqueLevelViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.ReportTechniqueLevel
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ReportTechniqueLevel, value, "ReportTechniqueLevel") Then
                    ' Only the key itself is announced here, unlike the other two key setters,
                    ' which also announce a lookup-related name.
                    RaisePropertyChanged("ReportTechniqueLevel")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ReportTechniqueLevel", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportTechniqueLevel_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportTechniqueLevel", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ReportTechniqueLevel", "Report Technique Level")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportTechniqueLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueLevel_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("ReportTechniqueLevel")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ReportTechniqueLevel_ToolTip", "Enter Report Technique Level")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' This item's own report level list, returned by ReportLevelLK only when the item has no
    ''' parent collection.
    ''' </summary>
    Private m_ReportLevelLK As List(Of LKReportLevelViewModel)
    Private m_ReportLevel_ReportLevelLK As LKReportLevelViewModel

    Public ReadOnly Property LKReportTechniqueLevelViewModel As LKReportTechniqueLevelViewModel
        Get
            ' Casts the base LKViewModel, which InitLookupViewModel may replace with a fresh
            ' lookup view model.
            Return CType(LKViewModel, LKReportTechniqueLevelViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A standalone item has no root; otherwise the collection's root is reported.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    Sub New(ByVal ParentCollection As ReportTechniqueLevelViewModelCollection, ByVal Attach As Boolean,
            ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
            Optional ByVal ComplexViewModel As Boolean = False)

        ' The collection is stored first so ParentViewModel can be taken from it. The
        ' null-conditional leaves ParentViewModel Nothing for a standalone item.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers the item in the collection's VmList, so Attach = True needs a
        ' non-null collection or this line throws.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ReportTechniqueLevels"
        ' InitialiseViewModel runs last, after model, lookup, attachment and type description are
        ' all set.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Initialises the lookup view model. Override for custom lookup view plugins
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Replaces LKViewModel with a new lookup view model around a newly created lookup model.
        ' After that, the key getters' lookup fallback reads from that model.
        Dim LKVM = New LKReportTechniqueLevelViewModel() With {.LKReportTechniqueLevelModel = New LKReportTechniqueLevelModel()}
        LKViewModel = LKVM
    End Sub

    Public Property ReportLevelLK() As List(Of LKReportLevelViewModel)
        Get
            ' Items in a collection share the collection's list. While a collection is set, the
            ' getter does not return the value stored by the setter.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ReportLevelLK

            Return Me.m_ReportLevelLK
        End Get
        Set(ByVal value As List(Of LKReportLevelViewModel))
            ' The setter always writes this item's own field, and announces ReportLevel so
            ' bindings to the key re-resolve against the new list.
            If ChangePropertyValue(Me.m_ReportLevelLK, value, "") Then
                RaisePropertyChanged("ReportLevel")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableReportLevelLK As List(Of LKReportLevelViewModel)
        Get
            ' GetAvailableLK takes precedence, and its result is copied with ToList. Otherwise the
            ' full list is filtered under the key ReportLevel, and with no list at all the result
            ' is Nothing.
            Dim CheckAvailableLK = GetAvailableLK(Of LKReportLevelViewModel)()
            If CheckAvailableLK IsNot Nothing Then Return CheckAvailableLK.ToList()
            ' Return filtered or 
            If Me.ReportLevelLK IsNot Nothing Then Return FilterLookup(Of LKReportLevelViewModel)("ReportLevel", Me.ReportLevelLK)
            Return Nothing
        End Get
    End Property

    <Xperios.Core.VSEditor("tblReportLevel", "LevelDsc", MaxLength:=30)>
    Public ReadOnly Property ReportLevel_LevelDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LevelDsc Value)"
            ' Nothing when no report level lookup entry is resolved.
            Return ReportLevel_ReportLevelLK?.LevelDsc
        End Get
    End Property

    Public ReadOnly Property ReportLevel_LevelDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportLevel_LevelDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LevelDsc", "Level")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportLevel_LevelDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportLevel_LevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty description hides the field. VB string
                            ' comparison treats Nothing as equal to an empty string, so a missing
                            ' lookup entry also hides it.
                            If Me.ReportLevel_LevelDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <Xperios.Core.VSEditor("tblReportLevel", "Position")>
    Public ReadOnly Property ReportLevel_Position As Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup entry yields 0 rather than Nothing.
            Return If(ReportLevel_ReportLevelLK?.Position, 0)
        End Get
    End Property

    Public ReadOnly Property ReportLevel_Position_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportLevel_Position", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportLevel_Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportLevel_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing an Int32 with Nothing compares it with 0. In View mode a
                            ' position of 0, including the 0 returned when no lookup entry exists,
                            ' hides the field, while a position of 3 shows it.
                            If Me.ReportLevel_Position = Nothing Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <Xperios.Core.VSEditor("tblReportLevel", "NumericValue")>
    Public ReadOnly Property ReportLevel_NumericValue As Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(ReportLevel_ReportLevelLK?.NumericValue, 0)
        End Get
    End Property

    Public ReadOnly Property ReportLevel_NumericValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportLevel_NumericValue", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("NumericValue", "Numeric Value")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportLevel_NumericValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportLevel_NumericValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with Position, a numeric value of 0, or a missing lookup entry,
                            ' hides the field in View mode.
                            If Me.ReportLevel_NumericValue = Nothing Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    <Xperios.Core.VSEditor("tblReportLevel", "ColourHex", MaxLength:=9)>
    Public ReadOnly Property ReportLevel_ColourHex As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ColourHex Value)"
            Return ReportLevel_ReportLevelLK?.ColourHex
        End Get
    End Property

    Public ReadOnly Property ReportLevel_ColourHex_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportLevel_ColourHex", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ReportLevel_ColourHex_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportLevel_ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with LevelDsc, an empty or missing colour hides the field in View
                            ' mode.
                            If Me.ReportLevel_ColourHex = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property ReportLevel_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReportLevel_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility here, and its visibility never depends on a value.
    ''' </summary>
    Public ReadOnly Property ReportLevel_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Fetches only when no item model is loaded; otherwise returns a new reply without
        ' contacting the server.
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync()
        End If

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' Uses the current ReportTechniqueLevel key, which comes from the lookup ID when no item
        ' model is loaded yet.
        Return Await GetItemAsync(Me.ReportTechniqueLevel, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before the UpdateRequiredAsync check, so it is kept even when no
        ' fetch follows.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no update is needed, an empty reply is returned
        ' and the item model is left unchanged.
        If Not Await Me.UpdateRequiredAsync Then Return New ServerReplyContext

        ' Only a standalone item loads its own lookups here; items in a collection read
        ' ReportLevelLK from the collection. LoadLookupsAsync always returns True, so
        ' LookupsLoaded ends up True.
        If Not Me.ParentCollection Is Nothing Then
        Else
            ' NOTE: This forces Lookup data to load. Calls to LKModels will not store unnecessary data!
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' BeforeGetItem runs after lookups are in place and before the server request.
        Me.BeforeGetItem()

        ' ** Get data from server
        Dim mr = Await New Tortenix.Xperios.DataProxy.ReportTechniqueLevelProxy(Me.UseMaster, False).GetReportTechniqueLevelModelAsync(ID)

        ' A failed request returns its reply directly, leaving ItemModel as it was.
        If Not mr.Success Then Return mr.ToServerReplyContext

        ' * Check for deleted items
        If mr.Model Is Nothing Then
            ' Setup reply
            mr.ResultInformation = ""
            ' A successful reply with no model means the record was not found. The reply is turned
            ' into a failure whose error message carries the requested ID.
            mr.Success = False
            mr.ErrorContext = New ErrorContext(String.Format("ReportTechniqueLevel with ID {0} not found", ID), "", "")
            Return mr.ToServerReplyContext
        End If

        ' The model is installed before linked tables and AfterGetItemAsync run, so both see the
        ' fetched record.
        Me.ItemModel = mr.Model
        ' The replies of LoadLinkedTablesAsync and AfterGetItemAsync are not inspected; only the
        ' proxy reply is returned.
        Dim lr = Await LoadLinkedTablesAsync()

        Dim ar = Await Me.AfterGetItemAsync()

        ' Reset last so changes made by the after-get hook do not leave the item flagged as
        ' modified.
        Me.Modified = False ' reset modified state
        Return mr.ToServerReplyContext
    End Function   ' GetItemAsync

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Returns an already completed, empty reply without any server call.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Returns an already completed, empty reply, so GetItemAsync loads no linked tables for
        ' this record.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function   ' LoadLinkedTablesAsync

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Each step runs only if the previous reply succeeded, and pr always holds the latest
        ' reply. The caller therefore gets the first failure or the final success.
        Dim pr = Await Me.BeforeUpdateUserCodeAsync()

        If pr.Success Then
            Dim ur As ServerReplyContext
            Dim rp As New Tortenix.Xperios.DataProxy.ReportTechniqueLevelProxy(Me.UseMaster, False)
            ' The whole ItemModel is sent, and the proxy reply replaces the before-update reply.
            ur = Await rp.UpdateReportTechniqueLevelModelAsync(Me.ItemModel)
            pr = ur

            If pr.Success Then
                pr = Await Me.AfterUpdateUserCodeAsync

                If pr.Success Then
                    Me.Modified = False ' reset modified flag in case code has modified settings in before or after usercode

                    ' Update LK
                    Await Me.UpdateLKDataAsync(rp)
                End If
            End If
        End If

        Return pr
    End Function

    Public Async Function UpdateLKDataAsync(ByVal ReportTechniqueLevelProxy As DataProxy.ReportTechniqueLevelProxy) As Task

        ' Requires a loaded ItemModel. An added or modified item is sent to sync as a new model
        ' holding only its three keys, a deleted one is removed by its key, and any other state
        ' sends nothing.
        If Me.ItemModel.WasAddedOrModified() Then
            ' Update LKModel
            Dim LKM As New ReportTechniqueLevelModel() With {
        .ReportTechniqueLevel = Me.ReportTechniqueLevel,
        .ReportTechnique = Me.ReportTechnique,
        .ReportLevel = Me.ReportLevel
    }

            Await ReportTechniqueLevelProxy.UpdateReportTechniqueLevelToSyncAsync(True, LKM)

        ElseIf Me.ItemModel.WasDeleted() Then
            ' Remove from LKModel
            Await ReportTechniqueLevelProxy.DeleteReportTechniqueLevelToSyncAsync(True, Me.ReportTechniqueLevel)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then
            ' The flag is set before the first await, so a second call arriving during the request
            ' skips the load instead of fetching again.
            Me.LookupsLoaded = True ' Mark upfront to prevent possible reentrancy
            ' ConfigureAwait(False) lets the rest of this method resume on a thread other than the
            ' caller's, including the assignments and change notifications below.
            Dim mr = Await New DataProxy.ReportLevelProxy(Me.UseMaster, False).ReportLevelLookupAsync("").ConfigureAwait(False)


            ' Ideally we use the standard Lookups loaded model here, however we create the LKViewModel with the normal procedure
            ' here saves the ReportLevel_Xxxx proprties re-looking up. 
            Dim LKViewModelList = New List(Of LKReportLevelViewModel)

            If mr.Success Then
                For Each CurrentModel As LKReportLevelModel In mr.ModelList
                    LKViewModelList.Add(New LKReportLevelViewModel() With {.LKReportLevelModel = CurrentModel})
                Next

                ' Assigning through the property stores the list in this item's own field and
                ' announces ReportLevel.
                Me.ReportLevelLK = LKViewModelList
            Else
                ' On failure an empty list is stored, so AvailableReportLevelLK filters an empty
                ' list instead of returning Nothing.
                Me.ReportLevelLK = New List(Of LKReportLevelViewModel)
            End If


            ' Bindings to the available list and display name are refreshed once the list is in
            ' place.
            RaisePropertyChanged("AvailableReportLevelLK")
            RaisePropertyChanged("ReportLevel_DisplayName")

        End If

        ' LoadLookupsCompletedAsync runs on every call, including when lookups were already
        ' loaded.
        Await Me.LoadLookupsCompletedAsync()

        Return True    ' Let async caller know we are done
    End Function

End Class
