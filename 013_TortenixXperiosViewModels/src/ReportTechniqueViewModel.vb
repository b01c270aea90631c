' View model for one report-technique record card: it exposes the record's key, category and
' description for binding, each with a label, tooltip and visibility companion that prefers user
' overrides and otherwise uses language strings. GetItemAsync loads the report-level and category
' lookup lists, fetches the model through the proxy, loads the technique-level link rows and wires
' the report-level tick boxes so that ticking adds a link row and unticking marks one deleted.
' SaveDataAsync runs user-code hooks around the proxy update, then pushes the saved values to the
' sync store and the shared lookup list and refreshes the link rows. When no item model is loaded,
' the field getters read from the lookup view model instead.
Imports System
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Linq
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.CoreExt

Partial Public Class ReportTechniqueViewModel
    Inherits RecordCardBaseViewModel(Of ReportTechniqueModel)

    Private m_ReportTechniqueCategory_ReportTechniqueCategoryLK As LKReportTechniqueCategoryViewModel

#Region "Model Properties"
    ''' <summary>
    ''' The getter checks three sources in order: a fixed value in design mode, then the loaded item
    ''' model, then the lookup view model's "ID" column, so a card built only from its lookup row
    ''' still reports its key. The setter does nothing while no item model is loaded.
    ''' </summary>
    <VSEditor("tblReportTechnique", "ReportTechnique")>
    Public Shadows Property [ReportTechnique] As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportTechnique
            ElseIf LKReportTechniqueViewModel IsNot Nothing Then
                Return LKReportTechniqueViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReportTechnique
                ' ChangePropertyValue returns True only when the stored value actually changed, so
                ' PropertyChanged is raised only then.
                If ChangePropertyValue(ItemModel.ReportTechnique, value, NameOf(ReportTechnique)) Then
                    RaisePropertyChanged(NameOf(ReportTechnique))
                End If
                ' PropertyModified receives the value from before the assignment, and it runs even
                ' when the new value equals the old one.
                PropertyModified(NameOf([ReportTechnique]), OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc, returned through its ByRef argument, takes priority; otherwise
    ''' the language string keyed by the property name is used, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property ReportTechnique_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc(NameOf(ReportTechnique), UserLabel) Then
                Return UserLabel
            End If

            Return XperiosLanguage.GetLanguageString(NameOf(ReportTechnique), "Report Technique")
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_Visible As Boolean
        Get
            ' User code can force Hide or Show; Notspecified falls through to the view mode, and
            ' for this field every mode shows it. Any other enum value reaches the final Return
            ' False.
            Select Case UserCodeCheckVisibility(NameOf(ReportTechnique))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_ToolTip As String
        Get
            ' An empty user tooltip means none is defined, so the language string keyed
            ' "<property>_ToolTip" is used instead.
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(ReportTechnique))
            If UserToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(ReportTechnique) & "_ToolTip", "Enter Report Technique")
            Else
                Return UserToolTip
            End If
        End Get
    End Property


    <VSEditor("tblReportTechnique", "ReportTechniqueCategory")>
    Public Shadows Property [ReportTechniqueCategory] As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReportTechniqueCategory
            ElseIf LKReportTechniqueViewModel IsNot Nothing Then
                Return LKReportTechniqueViewModel.GetValue(Of Guid)("ReportTechniqueCategory")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ReportTechniqueCategory
                If ChangePropertyValue(ItemModel.ReportTechniqueCategory, value, NameOf(ReportTechniqueCategory)) Then
                    RaisePropertyChanged(NameOf(ReportTechniqueCategory))
                    ' The category lookup entry is derived from this key, so its change is also
                    ' announced, which lets a bound selector follow the new value.
                    RaisePropertyChanged("ReportTechniqueCategory_ReportTechniqueCategoryLK")
                End If
                PropertyModified(NameOf([ReportTechniqueCategory]), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportTechniqueCategory_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc(NameOf(ReportTechniqueCategory), UserLabel) Then
                Return UserLabel
            End If

            Return XperiosLanguage.GetLanguageString(NameOf(ReportTechniqueCategory), "Report Technique Category")
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportTechniqueCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueCategory_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(ReportTechniqueCategory))
            If UserToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(ReportTechniqueCategory) & "_ToolTip", "Enter Report Technique Category")
            Else
                Return UserToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' The getter uses the same source order as the key, reading the "TechniqueDsc" column from the
    ''' lookup view model when no item model is loaded.
    ''' </summary>
    <VSEditor("tblReportTechnique", "TechniqueDsc", MaxLength:=100)>
    Public Shadows Property [TechniqueDsc] As String
        Get
            If IsDesignMode Then
                Return "(TechniqueDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TechniqueDsc
            ElseIf LKReportTechniqueViewModel IsNot Nothing Then
                Return LKReportTechniqueViewModel.GetValue(Of String)("TechniqueDsc")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            If ItemModel IsNot Nothing Then
                ' Assigning Nothing is ignored, so binding cannot null the description. An empty
                ' string still goes through.
                If value IsNot Nothing Then
                    Dim OldValue = ItemModel.TechniqueDsc
                    If ChangePropertyValue(ItemModel.TechniqueDsc, value, NameOf(TechniqueDsc)) Then
                        RaisePropertyChanged(NameOf(TechniqueDsc))
                    End If
                    PropertyModified(NameOf([TechniqueDsc]), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TechniqueDsc_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc(NameOf(TechniqueDsc), UserLabel) Then
                Return UserLabel
            End If

            Return XperiosLanguage.GetLanguageString(NameOf(TechniqueDsc), "Technique")
        End Get
    End Property

    Public ReadOnly Property TechniqueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TechniqueDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Header mode an empty description hides the field. VB string equality
                        ' treats Nothing as equal to "", so a missing description is hidden as
                        ' well.
                        Case TortenixCoreEnums.ViewModes.Header
                            If TechniqueDsc = "" Then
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

    Public ReadOnly Property TechniqueDsc_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip(NameOf(TechniqueDsc))
            If UserToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(TechniqueDsc) & "_ToolTip", "Enter Technique")
            Else
                Return UserToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation comes from GetAbbrv first. If that is empty, it comes from the lookup view
    ''' model's AbbrvDsc when one exists, and otherwise from DisplayName through
    ''' CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then
                Return "AB"
            End If
            Dim LookupDisplay As String = GetAbbrv()
            If LookupDisplay = "" Then
                If LKViewModel Is Nothing Then
                    LookupDisplay = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    LookupDisplay = LKViewModel.AbbrvDsc
                End If
            End If
            Return LookupDisplay
        End Get
    End Property

    ''' <summary>
    ''' The name is resolved in a chain: GetDisplayName, then the lookup view model's name, then the
    ''' description. For example, a newly added record with no description shows "Adding New
    ''' Record", while an existing record with a blank description shows "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim LookupDisplay As String = GetDisplayName()
            If LookupDisplay = "" Then
                If LKViewModel Is Nothing Then
                    LookupDisplay = If(TechniqueDsc Is Nothing, "", TechniqueDsc)
                    If LookupDisplay = "" Then
                        If ItemModel IsNot Nothing Then
                            If ItemModel.IsAdded Then
                                LookupDisplay = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    LookupDisplay = LKViewModel.DisplayName
                End If
            End If
            Return LookupDisplay
        End Get
    End Property
#End Region

#Region "Collection ViewModel Properties"
    Private _ReportTechniqueLevelViewModelCollection As ReportTechniqueLevelViewModelCollection
    Public Property ReportTechniqueLevelViewModelCollection As ReportTechniqueLevelViewModelCollection
        Get
            Return _ReportTechniqueLevelViewModelCollection
        End Get
        Set(value As ReportTechniqueLevelViewModelCollection)
            _ReportTechniqueLevelViewModelCollection = value
        End Set
    End Property
#End Region

#Region "Extract Current ListViewModels"
    ''' <summary>
    ''' This property reads and writes the current row of the level collection, so it needs
    ''' DefineDependantViewModels to have created that collection first.
    ''' </summary>
    Public Property CurrentReportTechniqueLevelViewModel() As ReportTechniqueLevelViewModel
        Get
            Return ReportTechniqueLevelViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ReportTechniqueLevelViewModel)
            If ChangePropertyValue(ReportTechniqueLevelViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentReportTechniqueLevelViewModel))
            End If
        End Set
    End Property

#End Region

#Region "LKViewModel Property"
    ''' <summary>
    ''' Typed access to the base LKViewModel. It is Nothing until GetLookupItemAsync or other code
    ''' assigns one, which makes the field getters above fall through to their final branch.
    ''' </summary>
    Public ReadOnly Property LKReportTechniqueViewModel As LKReportTechniqueViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region

#Region "ParentViewModel Properties"
    ' These work like LKViewModel and must be defined in partial class together with the 
    ' initialisation code in the constructors.

#End Region

#Region "ParentExtractViewModel Property"
    Private _ParentExtractViewModel As ReportTechniqueViewModel
    Private Property ParentExtractViewModel As ReportTechniqueViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As ReportTechniqueViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The parameterless constructor sets no root or parent and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are stored first, and only then does the base
    ''' initialisation run. ComplexViewModel defaults to True.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub
#End Region

#Region "Define Dependant ViewModels"
    Public Overrides Sub DefineDependantViewModels()
        ' The level collection gets the root and this card as its parent. ClearDependencyLists,
        ' LoadLinkedTablesAsync, AddReportTechniqueLevel, the tick-box callback and SaveDataAsync
        ' all use it.
        ReportTechniqueLevelViewModelCollection = New ReportTechniqueLevelViewModelCollection(RootViewModel, Me, True)
    End Sub

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The interface-typed argument is converted to ReportTechniqueViewModel on assignment, so
        ' it must be an instance of that type.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub
#End Region

    Protected Overrides Sub ClearDependencyLists()
        ReportTechniqueLevelViewModelCollection.ClearCollection(True)
    End Sub

#Region "Dependant Record Add Methods"
    ''' <summary>
    ''' The item model creates the child model, and a view model attached to the level collection
    ''' wraps it. The card is then marked modified, and the collection is refreshed with SetNew so
    ''' the new row becomes current. ItemModel must already be loaded.
    ''' </summary>
    Public Function AddReportTechniqueLevel() As ReportTechniqueLevelViewModel
        Dim NewtblReportTechniqueLevel = ItemModel.AddReportTechniqueLevel()
        Dim NewtblReportTechniqueLevelViewModel = New ReportTechniqueLevelViewModel(ReportTechniqueLevelViewModelCollection, True, NewtblReportTechniqueLevel, Nothing, False)
        Modified = True
        ReportTechniqueLevelViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetNew)
        Return NewtblReportTechniqueLevelViewModel
    End Function

#End Region

    ''' <summary>
    ''' The ID goes through the ReportTechnique setter, so it is ignored while no item model is
    ''' loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        [ReportTechnique] = ID
    End Sub

    Private _ReportLevelLK As List(Of LKReportLevelViewModel)
    Public Property ReportLevelLK As List(Of LKReportLevelViewModel)
        Get
            Return _ReportLevelLK
        End Get
        Set(value As List(Of LKReportLevelViewModel))
            _ReportLevelLK = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until LoadLookupsAsync has filled ReportLevelLK. After that the list is filtered by
    ''' FilterLookup under the key "ReportLevel".
    ''' </summary>
    Public ReadOnly Property AvailableReportLevelLK As List(Of LKReportLevelViewModel)
        Get
            If ReportLevelLK IsNot Nothing Then
                Return FilterLookup("ReportLevel", ReportLevelLK)
            End If
            Return Nothing
        End Get
    End Property


    Private _ReportTechniqueCategoryLK As List(Of LKReportTechniqueCategoryViewModel)
    Public Property ReportTechniqueCategoryLK As List(Of LKReportTechniqueCategoryViewModel)
        Get
            Return _ReportTechniqueCategoryLK
        End Get
        Set(value As List(Of LKReportTechniqueCategoryViewModel))
            _ReportTechniqueCategoryLK = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until the category lookups are loaded. A failed lookup load leaves an empty list,
    ''' which is filtered rather than returning Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableReportTechniqueCategoryLK As List(Of LKReportTechniqueCategoryViewModel)
        Get
            If ReportTechniqueCategoryLK IsNot Nothing Then
                Return FilterLookup(NameOf(ReportTechniqueCategory), ReportTechniqueCategoryLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The entry of the category lookup list whose ID is ReportTechniqueCategory; setting it sets the key.
    ''' </summary>
    Public Property ReportTechniqueCategory_ReportTechniqueCategoryLK As LKReportTechniqueCategoryViewModel
        Get
            ' The entry is matched by ID against the current category key. The result is Nothing
            ' when the list is not loaded or no entry matches.
            Return ReportTechniqueCategoryLK?.FirstOrDefault(Function(x) x.ID = ReportTechniqueCategory)
        End Get
        Set(value As LKReportTechniqueCategoryViewModel)
            ' A Nothing selection leaves the current category key unchanged.
            If value IsNot Nothing Then ReportTechniqueCategory = value.ID
        End Set
    End Property

#Region "LK Model Properties"
    <VSEditor("tblReportTechniqueCategory", "CategoryDsc", MaxLength:=30)>
    Public ReadOnly Property ReportTechniqueCategory_CategoryDsc As String
        Get
            If IsDesignMode Then
                Return "(CategoryDsc Value)"
            Else
                ' The text comes from the matched lookup entry, so it is Nothing when the lookups
                ' are missing or no entry matches the key.
                Return ReportTechniqueCategory_ReportTechniqueCategoryLK?.CategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueCategory_CategoryDsc_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ReportTechniqueCategory_" & "CategoryDsc", UserLabel) Then
                Return UserLabel
            End If

            Return XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueCategory_CategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechniqueCategory_" & "CategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Header
                            ' In Header mode the field hides when no category text resolves,
                            ' including when no entry matches.
                            If ReportTechniqueCategory_CategoryDsc = "" Then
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

    ''' <summary>
    ''' The user override is looked up under "ReportTechniqueCategory_Archive", but the language
    ''' string uses the plain "Archive" key.
    ''' </summary>
    Public ReadOnly Property [ReportTechniqueCategory_Archive_Label] As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ReportTechniqueCategory_" & NameOf([Archive]), UserLabel) Then
                Return UserLabel
            End If

            Return XperiosLanguage.GetLanguageString(NameOf([Archive]), "Archive")
        End Get
    End Property

    Public ReadOnly Property [ReportTechniqueCategory_Archive_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechniqueCategory_" & NameOf([Archive]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region


    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
        ' The mask is set to 1 after the base call. Because GetItemAsync calls this after storing
        ' the caller's mask, a call such as GetItemAsync(0) still sends 1 to the proxy and still
        ' loads the level rows.
        IncludeDependantsMask = 1
    End Sub

    ''' <summary>
    ''' Ticking a report level adds its link row; unticking marks the linked row deleted.
    ''' </summary>
    Private Sub IsSelectedTechniqueLevels(LKReportLevelViewModel As LKReportLevelViewModel, IsSelected As Boolean)
        ' Only the first row linked to this report level is considered.
        Dim LinkedLevel = ReportTechniqueLevelViewModelCollection.VmList.Where(Function(x) x.ReportLevel = LKReportLevelViewModel.ID).FirstOrDefault
        If IsSelected Then
            ' A row is added only when none is linked yet, so ticking an already linked level does
            ' not create a duplicate. The level ID is set on the new row after
            ' AddReportTechniqueLevel returns it.
            If LinkedLevel Is Nothing Then AddReportTechniqueLevel().ReportLevel = LKReportLevelViewModel.ID
        ElseIf LinkedLevel IsNot Nothing Then
            ' The row is only marked deleted and stays in the collection; it is removed from the
            ' database when the card is saved.
            LinkedLevel.ItemModelBase.MarkAllAsDeleted()
            Modified = True
        End If
    End Sub

    Public Overrides Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        'Mark the report levels already linked to this technique as selected
        For Each ReportTechniqueLevel In Me.ReportTechniqueLevelViewModelCollection.VmList
            ' Ticks are set in the level collection's own ReportLevelLK list, not in this card's
            ' ReportLevelLK. Each loaded link row ticks the entry whose ID matches its
            ' ReportLevel.
            Me.ReportTechniqueLevelViewModelCollection.ReportLevelLK.Where(Function(R) R.ID = ReportTechniqueLevel.ReportLevel).FirstOrDefault.IsSelected = True
        Next

        ' Every entry in that list then gets IsSelectedTechniqueLevels as its selection callback,
        ' so later ticks and unticks edit the link rows.
        For Each ReportLevelvmLK In Me.ReportTechniqueLevelViewModelCollection.ReportLevelLK
            ReportLevelvmLK.IsSelectedChangedAction = AddressOf IsSelectedTechniqueLevels
        Next

        ' The category list and the selected category are re-announced now that both the lookups
        ' and the model are present, so bound selectors show the loaded category.
        RaisePropertyChanged(NameOf(AvailableReportTechniqueCategoryLK))
        RaisePropertyChanged("ReportTechniqueCategory_ReportTechniqueCategoryLK")

        Return MyBase.AfterGetItemAsync()
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        ' The ID is stored first because the other overload and the proxy call read Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a new ServerReplyContext is returned and nothing is loaded.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If

        'Get lookups 
        Dim DataLoaded As Task(Of Boolean) = LoadLookupsAsync()
        ' Lookups load before the item, so the category selector can resolve as soon as the model
        ' arrives. LoadLookupsAsync returns True on every path shown.
        LookupsLoaded = Await DataLoaded

        BeforeGetItem()

        ' The proxy is given the mask as left by BeforeGetItem, not the argument of this call.
        Dim GetTask = Await New ReportTechniqueProxy(UseMaster, False).GetReportTechniqueModelAsync(ID,
                                                                            Me.IncludeDependantsMask)

        Dim ReplyContext As ServerModelReplyContext(Of ReportTechniqueModel)
        ReplyContext = GetTask

        'If OK then load all fields and requested list ViewModels
        If ReplyContext.Success Then
            ' A successful reply with no model is turned into a failure whose error message
            ' contains the requested ID.
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New ErrorContext(String.Format("ReportTechnique with ID {0} not found", ID), "", "")
                Return ReplyContext.ToServerReplyContext
            End If

            ' The model is assigned before the linked tables load, because LoadLinkedTablesAsync
            ' reads ItemModel.ReportTechniqueLevelModels.
            ItemModel = ReplyContext.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Modified is cleared last, after loading and the after-load hook, so the card starts
            ' unchanged.
            Modified = False
        End If
        Return ReplyContext.ToServerReplyContext
    End Function


#Region "MEO Link Table Methods"

#End Region

    ''' <summary>
    ''' The method returns at once when a lookup view model already exists. Otherwise it fetches the
    ''' lookup row for ID, and only on success builds LKViewModel and loads the lookup lists. The
    ''' proxy is disposed by the Using block on every path.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim LookupReplycontext As ServerLKModelReplyContext(Of LKReportTechniqueModel)
        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Using ReportTechniqueProxy = New ReportTechniqueProxy(UseMaster, False)
            LookupReplycontext = Await ReportTechniqueProxy.ReportTechniqueLookupItemAsync(ID)

            If LookupReplycontext.Success Then
                LKViewModel = New LKReportTechniqueViewModel With {
                    .LKReportTechniqueModel = LookupReplycontext.Model
                }
                'Get lookups 
                Await LoadLookupsAsync()
            End If
            Return LookupReplycontext
        End Using
    End Function

    'Code in ViewModelCore overwritten - When there are multiple ModelViews
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bit 1 of the mask selects the level rows. The Integer And result converts to Boolean, so
        ' any nonzero result counts as True.
        If IncludeDependantsMask And 1 Then
            Await ReportTechniqueLevelViewModelCollection.LoadDependantListAsync(ItemModel.ReportTechniqueLevelModels)
            ReportTechniqueLevelViewModelCollection.RefreshCollectionList()
        End If
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#Region "Normal Save Methods"
    ''' <summary>
    ''' The order is: the pre-process hook, then the proxy update with before and after user-code
    ''' hooks, then the lookup and sync refresh, then the post-process hook. Each later stage runs
    ''' only while the reply stays successful.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext
        ReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        ' A failed pre-process hook returns before any proxy is created or any data is sent.
        If ReplyContext.Success = False Then Return ReplyContext

        Dim ReportTechniqueProxy = New ReportTechniqueProxy(UseMaster, False)
        ' An unchanged model skips the update and goes straight to the post-process hook.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
            ReplyContext = Await BeforeUpdateUserCodeAsync()

            ' UpdateStages is counted before the proxy call and UpdateProgress after it returns,
            ' whatever the outcome.
            UpdateStages += 1
            ReplyContext = Await ReportTechniqueProxy.UpdateReportTechniqueModelAsync(ItemModel)

            UpdateProgress += 1

            If ReplyContext.Success Then
                ReplyContext = Await AfterUpdateUserCodeAsync()
            End If

            If ReplyContext.Success Then
                Modified = False
                Dim LookupVMCollection As LKReportTechniqueViewModelCollection = Nothing
                ' The shared lookup list is used only when the console's display container
                ' currently holds a report-technique lookup collection. Otherwise Nothing is
                ' passed, and UpdateLKDataAsync only updates the sync store.
                If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKReportTechniqueViewModelCollection Then
                    LookupVMCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                End If
                Await UpdateLKDataAsync(ReportTechniqueProxy, LookupVMCollection)
                If LookupVMCollection IsNot Nothing Then
                    LookupVMCollection.RefreshLookupList()
                End If

                'Update any UNMODIFIED model's dependant tables with the new LKModel data
                Dim ReportTechniqueLevelProxy = New ReportTechniqueLevelProxy(UseMaster, False)

                ' Each filtered link row that has an item model pushes its own lookup data through
                ' one shared level proxy.
                For Each ReportTechniqueLevel In ReportTechniqueLevelViewModelCollection.VmFilteredList
                    If ReportTechniqueLevel.ItemModel IsNot Nothing Then
                        Await ReportTechniqueLevel.UpdateLKDataAsync(ReportTechniqueLevelProxy)
                    End If
                Next
                ReportTechniqueLevelViewModelCollection.RefreshDependantList()

                RaisePropertyChanged(NameOf(LKViewModel))
                ' Changes are accepted last, because UpdateLKDataAsync and the row updates read
                ' WasAdded, WasModified and WasDeleted, which must still describe the save that
                ' just happened.
                ItemModel.AcceptAllChanges()
            End If
        End If

        If ReplyContext.Success Then
            ReplyContext = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' For an added or modified record, the saved values go to the sync store, and then the lookup
    ''' row is fetched again to update the shared lookup list. For a deleted record, its lookup
    ''' entry is removed and the row is deleted from the sync store.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportTechniqueProxy As ReportTechniqueProxy, LKReportTechniqueViewModelCollection As LKReportTechniqueViewModelCollection) As Task
        'Update new LK data before updating collections and other records who use this data via a linked tables
        If ItemModel.WasAddedOrModified Then
            ' A separate model holding only the lookup fields (key, description, category and
            ' archive) is built for the sync store.
            Dim ReportTechniqueModel = New ReportTechniqueModel With
                {
                .[ReportTechnique] = Me.[ReportTechnique],
                .[TechniqueDsc] = Me.[TechniqueDsc],
                .[ReportTechniqueCategory] = Me.[ReportTechniqueCategory]
                }
            ReportTechniqueModel.Archive = Me.Archive

            Await ReportTechniqueProxy.UpdateReportTechniqueToSyncAsync(True, ReportTechniqueModel)

            ' The lookup row is fetched again only when a shared list was passed, and it is
            ' applied only when that fetch succeeds with a model.
            If LKReportTechniqueViewModelCollection IsNot Nothing Then
                Dim LookupReplycontext = Await ReportTechniqueProxy.ReportTechniqueLookupItemAsync(ReportTechnique)
                If LookupReplycontext.Success Then
                    Dim Lkp = LookupReplycontext.Model
                    If LookupReplycontext.Model IsNot Nothing Then
                        ' A new record's entry is appended to VMLK and made current. An existing
                        ' record's matching entry gets the fetched model in place.
                        If ItemModel.WasAdded() Then
                            If LKReportTechniqueViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKVM = New LKReportTechniqueViewModel With {
                                    .LKReportTechniqueModel = Lkp
                                }
                                LKReportTechniqueViewModelCollection.VMLK.Add(LKVM)
                                Await LKReportTechniqueViewModelCollection.SetCurrentLKViewModelAsync(LKVM)
                            End If
                        Else
                            If LKReportTechniqueViewModelCollection IsNot Nothing AndAlso LKReportTechniqueViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKVM = LKReportTechniqueViewModelCollection.VMLK.Where(Function(vm) vm.ID = ReportTechnique).FirstOrDefault
                                If LKVM IsNot Nothing Then
                                    LKVM.LKReportTechniqueModel = Lkp
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            Dim LKVMToDelete As LKReportTechniqueViewModel = Nothing
            If LKReportTechniqueViewModelCollection IsNot Nothing Then
                ' The entry to remove is matched by the record's key.
                LKVMToDelete = LKReportTechniqueViewModelCollection.VMLK.Where(Function(vm) vm.ID = ReportTechnique).FirstOrDefault
                Dim Lkp = LKVMToDelete?.LKReportTechniqueModel
                LKReportTechniqueViewModelCollection.VMLK.Remove(LKVMToDelete)
                ' An empty filtered list clears the current entry. Otherwise SetSelectedAsync is
                ' called with -1.
                If LKReportTechniqueViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKReportTechniqueViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKReportTechniqueViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync store delete runs whether or not a shared list was passed.
            Await ReportTechniqueProxy.DeleteReportTechniqueToSyncAsync(True, ReportTechnique)
        End If
    End Function

    ''' <summary>
    ''' This overload updates only the sync store and leaves every lookup list untouched, as the
    ''' link rows need during save.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportTechniqueProxy As ReportTechniqueProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim ReportTechniqueModel = New ReportTechniqueModel With
                {
                .[ReportTechnique] = Me.[ReportTechnique],
                .[TechniqueDsc] = Me.[TechniqueDsc],
                .[ReportTechniqueCategory] = Me.[ReportTechniqueCategory]
                }
            ReportTechniqueModel.Archive = Me.Archive

            Await ReportTechniqueProxy.UpdateReportTechniqueToSyncAsync(True, ReportTechniqueModel)
        ElseIf ItemModel.WasDeleted() Then
            Await ReportTechniqueProxy.DeleteReportTechniqueToSyncAsync(True, ReportTechnique)
        End If
    End Function
#End Region

#Region "LookupListViewModel Collections"
    ''' <summary>
    ''' The flag is set before the first await, so a repeated call skips both fetches.
    ''' LoadLookupsCompletedAsync still runs on every call, and the method returns True on every
    ''' path.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            Dim ReportLevelProxy = New ReportLevelProxy(UseMaster, False)
            Dim LookupReplyContext As ServerLKModelListReplyContext(Of LKReportLevelModel) = Await ReportLevelProxy.ReportLevelLookupAsync("").ConfigureAwait(False)
            Dim Lkpvm As List(Of LKReportLevelViewModel)
            Dim Lkp As LKReportLevelModel
            Lkpvm = New List(Of LKReportLevelViewModel)
            If LookupReplyContext.Success Then
                For Each Lkp In LookupReplyContext.ModelList
                    Lkpvm.Add(New LKReportLevelViewModel() With {.LKReportLevelModel = Lkp})
                Next
                ReportLevelLK = Lkpvm
            Else
                ' A failed fetch leaves an empty list rather than Nothing, so the Available lists
                ' become empty instead of Nothing.
                ReportLevelLK = New List(Of LKReportLevelViewModel)()
            End If
            RaisePropertyChanged(NameOf(AvailableReportLevelLK))

            Dim ReportTechniqueCategoryProxy = New ReportTechniqueCategoryProxy(UseMaster, False)
            Dim CategoryReplyContext As ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel) = Await ReportTechniqueCategoryProxy.ReportTechniqueCategoryLookupAsync("").ConfigureAwait(False)
            Dim CategoryLkpvm As List(Of LKReportTechniqueCategoryViewModel)
            Dim CategoryLkp As LKReportTechniqueCategoryModel
            CategoryLkpvm = New List(Of LKReportTechniqueCategoryViewModel)
            If CategoryReplyContext.Success Then
                For Each CategoryLkp In CategoryReplyContext.ModelList
                    CategoryLkpvm.Add(New LKReportTechniqueCategoryViewModel() With {.LKReportTechniqueCategoryModel = CategoryLkp})
                Next
                ReportTechniqueCategoryLK = CategoryLkpvm
            Else
                ReportTechniqueCategoryLK = New List(Of LKReportTechniqueCategoryViewModel)()
            End If
            RaisePropertyChanged(NameOf(AvailableReportTechniqueCategoryLK))
            RaisePropertyChanged("ReportTechniqueCategory_DisplayName")
        End If

        ' This completion hook runs whether or not the lists were fetched on this call.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function
#End Region

End Class
