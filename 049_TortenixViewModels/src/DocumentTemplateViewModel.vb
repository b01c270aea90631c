' Turns a document template record into a bindable view model for a record card. GetItem loads the
' record and its version rows through DocumentTemplateProxy. Each field property reads the loaded
' ItemModel, falls back to the lookup view model when no model is loaded, and returns fixed sample
' values in design mode. Label, visibility, tooltip and formatted companions let user code
' override the defaults. Save writes the record, then pushes the same fields to the sync store and
' to any lookup list on screen, and only then accepts the model's changes.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports System.Threading.Tasks
Imports Tortenix.Core.CoreFunctions
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
''' <summary>
''' Field access, loading and saving come from RecordCardBaseViewModel; this class supplies the
''' document template fields, the version child list and the proxy calls.
''' </summary>
Public Class DocumentTemplateViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.DocumentTemplateModel)

    ''' <summary>
    ''' Backing store for CurrentDocumentTemplateVersionViewModel; nothing in this class sets it
    ''' except that property's setter.
    ''' </summary>
    Private m_CurrentDocumentTemplateVersionViewModel As DocumentTemplateVersionViewModel

#Region "Properties"

    ''' <summary>
    ''' Record key. The getter checks sources in a fixed order: design mode, then the full
    ''' ItemModel, then the lookup view model's "ID" value. The setter is reached both from bindings
    ''' and from SetRecordID.
    ''' </summary>
    <VSEditor("tblDocumentTemplate", "DocumentTemplate")>
    Public Property DocumentTemplate As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DocumentTemplate
            ElseIf Me.LKDocumentTemplateViewModel IsNot Nothing Then
                Return Me.LKDocumentTemplateViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The setter reads ItemModel with no null check, so it needs a loaded or newly created
            ' model. The old value is captured first so PropertyModified can receive it.
            ' PropertyModified then runs whether or not ChangePropertyValue reported a change.
            Dim OldValue As Guid = ItemModel.DocumentTemplate
            If ChangePropertyValue(ItemModel.DocumentTemplate, value, "DocumentTemplate") Then
                RaisePropertyChanged("DocumentTemplate")
            End If
            Me.PropertyModified("DocumentTemplate", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can supply the label through its ByRef argument. Only when it returns False
    ''' is the text looked up by key, with the English caption as the default.
    ''' </summary>
    Public ReadOnly Property DocumentTemplate_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("DocumentTemplate", Label) Then
                Label = EnsembleViewModel.GetTextString("DocumentTemplate", "Document Template")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' User code picks the mode. For CheckValue this field returns True in display mode and in
    ''' every other mode alike, unlike the other fields, which hide empty values in display mode.
    ''' </summary>
    Public ReadOnly Property DocumentTemplate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DocumentTemplate")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.CheckValue
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty user tooltip wins; an empty one is replaced by the fixed prompt.
    ''' </summary>
    Public ReadOnly Property DocumentTemplate_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DocumentTemplate")
            If ToolTip = "" Then ToolTip = "Enter DocumentTemplate"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Variation name, capped at 128 characters by the editor attribute. DisplayName uses it as the
    ''' record's display text.
    ''' </summary>
    <VSEditor("tblDocumentTemplate", "DocumentTemplateVariationName", MaxLength:=128)>
    Public Property DocumentTemplateVariationName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DocumentTemplateVariationName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DocumentTemplateVariationName
            ElseIf Me.LKDocumentTemplateViewModel IsNot Nothing Then
                Return Me.LKDocumentTemplateViewModel.GetValue(Of String)("DocumentTemplateVariationName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so a binding can never clear the stored name to Nothing. An
            ' empty string is still stored.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.DocumentTemplateVariationName
                If ChangePropertyValue(ItemModel.DocumentTemplateVariationName, value, "DocumentTemplateVariationName") Then
                    RaisePropertyChanged("DocumentTemplateVariationName")
                End If
                Me.PropertyModified("DocumentTemplateVariationName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DocumentTemplateVariationName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("DocumentTemplateVariationName", Label) Then
                Label = EnsembleViewModel.GetTextString("DocumentTemplateVariationName", "Document Template Variation Name")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateVariationName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DocumentTemplateVariationName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.CheckValue
                    If ViewMode = ViewModeEnum.Display Then
                        ' VB string equality treats Nothing as equal to "". So in display mode a
                        ' name that is missing or empty hides the field.
                        If DocumentTemplateVariationName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateVariationName_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DocumentTemplateVariationName")
            If ToolTip = "" Then ToolTip = "Enter DocumentTemplateVariationName"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Template name, limited to 128 characters. Reading and writing follow the same model, then
    ''' lookup, then default order as the other fields.
    ''' </summary>
    <VSEditor("tblDocumentTemplate", "DocumentTemplateName", MaxLength:=128)>
    Public Property DocumentTemplateName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DocumentTemplateName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DocumentTemplateName
            ElseIf Me.LKDocumentTemplateViewModel IsNot Nothing Then
                Return Me.LKDocumentTemplateViewModel.GetValue(Of String)("DocumentTemplateName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the variation name, a Nothing value leaves the model untouched and raises no
            ' notification.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.DocumentTemplateName
                If ChangePropertyValue(ItemModel.DocumentTemplateName, value, "DocumentTemplateName") Then
                    RaisePropertyChanged("DocumentTemplateName")
                End If
                Me.PropertyModified("DocumentTemplateName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DocumentTemplateName_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("DocumentTemplateName", Label) Then
                Label = EnsembleViewModel.GetTextString("DocumentTemplateName", "Document Template Name")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DocumentTemplateName")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.CheckValue
                    If ViewMode = ViewModeEnum.Display Then
                        ' Hidden in display mode when the name is Nothing or empty, through VB's
                        ' string comparison.
                        If DocumentTemplateName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateName_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DocumentTemplateName")
            If ToolTip = "" Then ToolTip = "Enter DocumentTemplateName"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' If user code gives no formatted text, the date is shown as a two-digit day, the abbreviated
    ''' month name and a two-digit year. Month names come from the current UI culture, so they
    ''' follow the user's language.
    ''' </summary>
    Public ReadOnly Property DocumentTemplateDateModified_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("DocumentTemplateDateModified", FormattedValue) Then
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DocumentTemplateDateModified)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblDocumentTemplate", "DocumentTemplateDateModified")>
    Public Property DocumentTemplateDateModified As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DocumentTemplateDateModified
            ElseIf Me.LKDocumentTemplateViewModel IsNot Nothing Then
                Return Me.LKDocumentTemplateViewModel.GetValue(Of DateTime)("DocumentTemplateDateModified")
            Else
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            Dim OldValue As DateTime = ItemModel.DocumentTemplateDateModified
            ' When the value really changes, the _Formatted companion is also notified so bound
            ' text refreshes with it.
            If ChangePropertyValue(ItemModel.DocumentTemplateDateModified, value, "DocumentTemplateDateModified") Then
                RaisePropertyChanged("DocumentTemplateDateModified")
                RaisePropertyChanged("DocumentTemplateDateModified_Formatted")
            End If
            Me.PropertyModified("DocumentTemplateDateModified", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DocumentTemplateDateModified_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("DocumentTemplateDateModified", Label) Then
                Label = EnsembleViewModel.GetTextString("DocumentTemplateDateModified", "Document Template Date Modified")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateDateModified_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DocumentTemplateDateModified")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.CheckValue
                    If ViewMode = ViewModeEnum.Display Then
                        ' The getter returns DateTime.MinValue when neither a model nor a lookup
                        ' row is present. This check therefore hides the field in display mode
                        ' both then and when the stored date is MinValue.
                        If DocumentTemplateDateModified = DateTime.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateDateModified_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DocumentTemplateDateModified")
            If ToolTip = "" Then ToolTip = "Enter DocumentTemplateDateModified"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored type code to text unless user code supplies a formatted value. For example,
    ''' 4 gives "Word Template" and 5 gives "PDF Doc". A code of 0, 6, or no value falls to Case
    ''' Else and gives an empty string.
    ''' </summary>
    Public ReadOnly Property DocumentTemplateType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("DocumentTemplateType", FormattedValue) Then
                Select Case DocumentTemplateType
                    Case 1
                        FormattedValue = "Report Definition"
                    Case 2
                        FormattedValue = "letter Definition"
                    Case 3
                        FormattedValue = "Label Definition"
                    Case 4
                        FormattedValue = "Word Template"
                    Case 5
                        FormattedValue = "PDF Doc"
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable type code. In design mode the getter returns 1, which the formatter shows as
    ''' "Report Definition".
    ''' </summary>
    <VSEditor("tblDocumentTemplate", "DocumentTemplateType")>
    Public Property DocumentTemplateType As Integer?
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DocumentTemplateType
            ElseIf Me.LKDocumentTemplateViewModel IsNot Nothing Then
                Return Me.LKDocumentTemplateViewModel.GetValue(Of Integer?)("DocumentTemplateType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Setting Nothing is ignored, so once a code is stored, bindings cannot clear it back
            ' to no value. A real value is passed on unwrapped through value.Value.
            If value.HasValue Then
                Dim OldValue As Integer? = ItemModel.DocumentTemplateType
                If ChangePropertyValue(ItemModel.DocumentTemplateType, value.Value, "DocumentTemplateType") Then
                    RaisePropertyChanged("DocumentTemplateType")
                    ' The formatted text depends on the code, so it is refreshed together with the
                    ' code.
                    RaisePropertyChanged("DocumentTemplateType_Formatted")
                End If
                Me.PropertyModified("DocumentTemplateType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DocumentTemplateType_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("DocumentTemplateType", Label) Then
                Label = EnsembleViewModel.GetTextString("DocumentTemplateType", "Document Template Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DocumentTemplateType")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.CheckValue
                    If ViewMode = ViewModeEnum.Display Then
                        ' Comparing a Nullable with 0 gives Nothing when there is no value, which
                        ' If treats as False. So only a stored 0 hides the field in display mode;
                        ' a missing code still shows it.
                        If DocumentTemplateType = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DocumentTemplateType_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("DocumentTemplateType")
            If ToolTip = "" Then ToolTip = "Enter DocumentTemplateType"
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Picks the first non-empty source: the user abbreviation, then the lookup view model's
    ''' abbreviation, then one derived from DisplayName when no lookup exists. Design mode always
    ''' returns the sample "AB".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    If LKViewModel Is Nothing Then
                        Abbrv = GetAbbreviation(DisplayName)
                    Else
                        Abbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' User code gets the first chance to name the record. Otherwise the lookup view
            ' model's name wins when one exists, else the variation name is used.
            Dim Name As String = GetDisplayName()
            If Name = "" Then
                If LKViewModel Is Nothing Then
                    Name = CoreFunctions.IIf(Of String)(DocumentTemplateVariationName Is Nothing, "", DocumentTemplateVariationName)
                    ' A brand-new record with no variation name yet gets a placeholder, so the
                    ' card header is never blank while adding.
                    If Name = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then Name = "Adding New Record"
                Else
                    Name = LKViewModel.DisplayName
                End If
            End If
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' A positive user width wins; zero or negative falls back to 800. UserGetFormWidth is called a
    ''' second time to return the value.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as FormWidth, with a default height of 380.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 380
            End If
        End Get
    End Property
#End Region

    'Puts the RecordID into the ItemModel ID property for saving.
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routed through the property setter rather than the model field, so the change
        ' notification and PropertyModified fire as for any edit.
        Me.DocumentTemplate = ID
    End Sub
    ''' <summary>
    ''' Builds a view model for designer previews. It holds an empty data model and an empty lookup
    ''' model, so the getters fall through to design-mode values, with no proxy call.
    ''' </summary>
    Public Shared ReadOnly Property DocumentTemplateViewModel_DesignMode() As DocumentTemplateViewModel
        Get
            Dim vm As New Tortenix.ViewModels.DocumentTemplateViewModel
            Dim Model = New DocumentTemplateModel
            vm.ItemModel = Model
            Dim LKModel As New LKDocumentTemplateModel
            Dim lkvm As New LKDocumentTemplateViewModel()
            lkvm.LKDocumentTemplateModel = LKModel
            vm.LKViewModel = lkvm
            Return vm
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Wires the card into its parent hierarchy; the base constructor runs first.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no separate view model is given, the parent record card also acts as
        ' ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' Passes this card in as both parent record card and parent view model of the child
        ' collection. Other methods here call this collection without a null check, so this must
        ' run before SetLookupValues, ClearDependencyLists or AddDocumentTemplateVersion.
        Me.DocumentTemplateVersionViewModelCollection = New DocumentTemplateVersionViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
        ' Adding or removing version rows routes through the base class's
        ' LinkedTable_CollectionChanged handler.
        AddHandler Me.DocumentTemplateVersionViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

#Region "Lookup Table"

    Protected Overrides Function SetLookupValues() As Boolean
        Dim retVal As Boolean = True

        ' There are no lookup lists to fill for this record, so this only empties the version
        ' collection and always reports success.
        Me.DocumentTemplateVersionViewModelCollection.ClearCollection()
        Return retVal
    End Function

    Protected Overrides Sub ClearDependencyLists()
        Me.DocumentTemplateVersionViewModelCollection.ClearCollection()
    End Sub


    Protected Overrides Sub LoadLinkedTables()
        ' Guards against running before DefineDependantViewModels, but ItemModel must already be
        ' set. GetItem calls this only after assigning the loaded model.
        If Me.DocumentTemplateVersionViewModelCollection IsNot Nothing Then
            Me.DocumentTemplateVersionViewModelCollection.LoadDependantList(Me.ItemModel.DocumentTemplateVersionModels)
        End If
    End Sub

    ''' <summary>
    ''' No lookup data is needed here. The flag is set and a completed True is returned, so callers
    ''' can await it like any other lookup load.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

#Region "Dependent Lists"

    Public Function AddDocumentTemplateVersion() As Tortenix.ViewModels.DocumentTemplateVersionViewModel
        ' The data model creates the child row first; the collection then wraps it in a view
        ' model, keeping both lists in step.
        Dim DataModel = Me.ItemModel.AddDocumentTemplateVersion()
        Dim ViewModel = DocumentTemplateVersionViewModelCollection.Add(DataModel)
        ' Marks the parent dirty so Save treats the new version as a pending change.
        Me.Modified = True
        Return ViewModel
    End Function
#End Region

#Region "Display Values"

    ''' <summary>
    ''' Tracks the version row chosen in the UI; it is not saved.
    ''' </summary>
    Public Property CurrentDocumentTemplateVersionViewModel As DocumentTemplateVersionViewModel
        Get
            Return m_CurrentDocumentTemplateVersionViewModel
        End Get
        Set(value As DocumentTemplateVersionViewModel)
            ' ChangePropertyValue gets an empty name, so the named notification is raised here,
            ' only when the value changed.
            If ChangePropertyValue(m_CurrentDocumentTemplateVersionViewModel, value, "") Then
                RaisePropertyChanged("CurrentDocumentTemplateVersionViewModel")
            End If
        End Set
    End Property
#End Region

#Region "Dependent ViewModel Lists"


    Public Property DocumentTemplateVersionViewModelCollection As DocumentTemplateVersionViewModelCollection

#End Region

    Private Property vmLK As ObservableCollection(Of ILKDocumentTemplateViewModel)
    ''' <summary>
    ''' The property getters fall back to this lookup view model when no full model is loaded.
    ''' </summary>
    Public ReadOnly Property LKDocumentTemplateViewModel() As LKDocumentTemplateViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Stores the key first because the parameterless overload reads Me.ID for the proxy call.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' The mask selects which dependant tables the proxy returns. It is stored before
    ''' UpdateRequired is checked, which decides whether a new read is needed.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        'If the ItemModel has already been populated and 
        'we do not want to change the IncludeMask then we're done
        If UpdateRequired() Then
            Dim srp As ServerReplyContext
            ' Lookups load before BeforeGetItem and the data read, so user code and the loaded
            ' record can rely on them.
            Me.LookupsLoaded = Await Me.LoadLookups()

            BeforeGetItem()

            'Read the Data from the database
            Dim DataProxy As New DocumentTemplateProxy
            Dim pResults As ServerModelReplyContext(Of DocumentTemplateModel) = Await DataProxy.GetDocumentTemplateAsync(Me.ID, Me.IncludeDependantsMask, False)
            If pResults.Success Then
                ' A successful call that found no row is turned into a failed reply with a
                ' not-found message. The method returns early, so ItemModel keeps its previous
                ' value.
                If pResults.Model Is Nothing Then
                    pResults.ResultInformation = ""
                    pResults.Success = False
                    pResults.ErrorContext = New ErrorContext($"DocumentTemplate with ID {Me.ID} not found", "", "")
                    srp = pResults.ToServerReplyContext
                    Return srp
                Else
                    ' The version collection is filled from this new model, so it must be assigned
                    ' before LoadLinkedTables.
                    Me.ItemModel = pResults.Model

                    'This extra step is to load the dependant tables
                    Me.LoadLinkedTables()
                    AfterGetItem()
                    ' An empty property name tells bindings to refresh every property at once.
                    RaisePropertyChanged("")
                    Me.Modified = False 'This has to come last 
                End If
            End If
            ' A failed proxy call reaches here with ItemModel unchanged and returns the proxy's
            ' own error.
            srp = pResults.ToServerReplyContext
            Return srp
        End If
        ' When no update is needed, a new default reply is returned without calling the proxy.
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        ' Only fetches when no lookup view model exists yet; otherwise a new default reply is
        ' returned. The Using block disposes the proxy once the call finishes.
        If Me.LKViewModel Is Nothing Then
            Using DataProxy As New DocumentTemplateProxy

                Dim results As ServerLKModelReplyContext(Of LKDocumentTemplateModel) = Await DataProxy.DocumentTemplateLookupItemAsync(Me.ID, False)

                If results.Success Then
                    ' The lookup row is wrapped in a new lookup view model. The property getters
                    ' can then read from it while ItemModel is still Nothing.
                    Me.LKViewModel = New LKDocumentTemplateViewModel With {.LKDocumentTemplateModel = results.Model}

                    Await LoadLookups()
                End If
                Return results
            End Using
        Else
            Return New ServerReplyContext()
        End If

    End Function
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave gates everything. If it fails, its reply is returned and no screen update is
        ' started.
        Dim srp As ServerReplyContext = OKToSave()
        If srp.Success Then

            ' A progress display opens under the record's current display name. The
            ' EndScreenUpdate call at the end closes it on every path past OKToSave.
            Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)

            srp = Await BeforeUpdateUserCode()

            If srp.Success Then

                Dim DataProxy As New DocumentTemplateProxy
                ' The server is only called when the model holds changes. UpdateStages and
                ' UpdateProgress move together, one for this save.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then 'Save this one first
                    UpdateStages += 1
                    srp = Await DataProxy.UpdateDocumentTemplateAsync(Me.ItemModel, False)
                    UpdateProgress += 1

                    If srp.Success Then

                        'Get the LKRecord which points to this master record and are part of a list collection in the system
                        Dim LKVMC As LKDocumentTemplateViewModelCollection = Nothing
                        ' A lookup list is refreshed only when the console's collection display is
                        ' currently showing document templates; otherwise LKVMC stays Nothing.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKDocumentTemplateViewModelCollection Then
                            LKVMC = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        ' After-update user code runs before the sync and lookup steps; if it
                        ' fails, Modified and the change flags stay as they were.
                        srp = Await AfterUpdateUserCode()

                        If srp.Success Then
                            Me.Modified = False
                            ' The sync and lookup copy decide what to do from WasAddedOrModified
                            ' and WasDeleted. They therefore run before AcceptAllChanges.
                            Await UpdateLKData(DataProxy, LKVMC)

                            ' Child versions are pushed to their sync store only when a document
                            ' template list is on screen. Each row with a loaded model is sent
                            ' through one shared version proxy, and the child list is then
                            ' refreshed.
                            If LKVMC IsNot Nothing Then
                                LKVMC.RefreshLookupList()

                                Dim DocumentTemplateVersionProxy As New DocumentTemplateVersionProxy

                                For Each vm As DocumentTemplateVersionViewModel In Me.DocumentTemplateVersionViewModelCollection.vmFilteredList
                                    If vm.ItemModel IsNot Nothing Then
                                        Await vm.UpdateLKData(DocumentTemplateVersionProxy)
                                    End If
                                Next
                                Me.DocumentTemplateVersionViewModelCollection.RefreshDependantList()
                            End If

                            ' Notifies bindings of LKViewModel, as the lookup copy may have just
                            ' replaced its data.
                            RaisePropertyChanged("LKViewModel")

                            ' Accepting changes comes last so that every step above still sees the
                            ' added, modified or deleted state.
                            Me.ItemModel.AcceptAllChanges()

                        End If
                    End If
                End If
            End If
            Me.EndScreenUpdate()
        End If
        ' Returns the reply from the last stage that ran, so a failure anywhere stops later stages
        ' and is passed to the caller.
        Return srp
    End Function

#Region "Update Lookup Table"
    Public Async Function UpdateLKData(
                                DocumentTemplateProxy As DocumentTemplateProxy,
                                LKDocumentTemplateViewModelCollection As LKDocumentTemplateViewModelCollection) _
                        As Task

        'Copy the Data into the LK Model
        If Me.ItemModel.WasAddedOrModified Then
            ' Current property values are copied into a sync model and sent with the record key
            ' and the archive flag.
            Dim ssm As syncDocumentTemplateModel = New syncDocumentTemplateModel
            ssm.DocumentTemplate = Me.DocumentTemplate
            ssm.DocumentTemplateVariationName = Me.DocumentTemplateVariationName
            ssm.DocumentTemplateName = Me.DocumentTemplateName
            ssm.DocumentTemplateDateModified = Me.DocumentTemplateDateModified
            ssm.DocumentTemplateType = Me.DocumentTemplateType
            ssm.Archive = Me.Archive

            ' The sync update is awaited before the lookup row is read back, so the fetched row
            ' reflects this save.
            Await DocumentTemplateProxy.UpdateDocumentTemplateToSyncAsync(True, ssm, False)
            If LKDocumentTemplateViewModelCollection IsNot Nothing Then
                ' Reads the refreshed lookup row by key. If no collection is on screen, this step
                ' is skipped and only the sync store is updated.
                Dim lksrp As ServerLKModelReplyContext(Of LKDocumentTemplateModel) = Await DocumentTemplateProxy.DocumentTemplateLookupItemAsync(Me.DocumentTemplate, False)
                If lksrp.Success Then
                    Dim LKModel As LKDocumentTemplateModel = lksrp.Model
                    If LKModel IsNot Nothing Then 'Imported Records may not be in the current LKVList
                        ' New records are appended straight to vmLK. Modified ones replace the
                        ' model on the existing entry with the same ID; if there is no such entry,
                        ' the list is left alone.
                        If Me.ItemModel.WasAdded Then
                            'We cannot call LKVMC.Add because that updates the record (which we're doing now)
                            If LKDocumentTemplateViewModelCollection.vmLK IsNot Nothing Then
                                Dim NewLKDocumentTemplateViewModel = New LKDocumentTemplateViewModel()
                                NewLKDocumentTemplateViewModel.LKDocumentTemplateModel = LKModel
                                LKDocumentTemplateViewModelCollection.vmLK.Add(NewLKDocumentTemplateViewModel)
                            End If
                        Else
                            Dim pvmLK As LKDocumentTemplateViewModel = LKDocumentTemplateViewModelCollection.vmLK.Where(Function(lk As LKDocumentTemplateViewModel) lk.ID = Me.DocumentTemplate).FirstOrDefault
                            If pvmLK IsNot Nothing Then pvmLK.LKDocumentTemplateModel = LKModel
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            ' For a deleted record, the matching lookup entry is removed from the on-screen list
            ' first, and then the delete is sent to the sync store.
            Dim lkvm As LKDocumentTemplateViewModel = Nothing
            If LKDocumentTemplateViewModelCollection IsNot Nothing Then
                lkvm = LKDocumentTemplateViewModelCollection.vmLK.Where(Function(lk As LKDocumentTemplateViewModel) lk.ID = Me.DocumentTemplate).FirstOrDefault
                Dim LKModel As LKDocumentTemplateModel = lkvm?.LKDocumentTemplateModel
                LKDocumentTemplateViewModelCollection.vmLK.Remove(lkvm)
            End If
            Await DocumentTemplateProxy.DeleteDocumentTemplateToSyncAsync(True, Me.DocumentTemplate, False)
        End If
    End Function


    'DocumentTemplateVersion
    Public Async Function UpdateLKData(
                                DocumentTemplateProxy As DocumentTemplateProxy) _
                        As Task

        'Copy the Data into the LK Model
        If Me.ItemModel.WasAddedOrModified Then
            ' Same sync copy as the overload above, but with no lookup list to update; only the
            ' sync store is written or deleted.
            Dim ssm As syncDocumentTemplateModel = New syncDocumentTemplateModel
            ssm.DocumentTemplate = Me.DocumentTemplate
            ssm.DocumentTemplateVariationName = Me.DocumentTemplateVariationName
            ssm.DocumentTemplateName = Me.DocumentTemplateName
            ssm.DocumentTemplateDateModified = Me.DocumentTemplateDateModified
            ssm.DocumentTemplateType = Me.DocumentTemplateType
            ssm.Archive = Me.Archive

            Await DocumentTemplateProxy.UpdateDocumentTemplateToSyncAsync(True, ssm, False)

        ElseIf Me.ItemModel.WasDeleted Then
            ' A record that is neither added, modified nor deleted causes no sync call in either
            ' overload.
            Await DocumentTemplateProxy.DeleteDocumentTemplateToSyncAsync(True, Me.DocumentTemplate, False)
        End If
    End Function
#End Region

End Class
