' Presents one release-note record for editing: the description, date and ID are read from and
' written to ItemModel, and when no item is loaded they come from a lookup view model. The note's
' HTML body is not stored in the model; it lives in a blob named after the record ID, read by
' AfterGetItemAsync after GetItemAsync loads the model and written by AfterUpdateUserCodeAsync
' during SaveDataAsync. The private UseAs mode switches the toolbar between normal maintenance and
' an insert-image flyin. Confirming that flyin uploads the image bytes as their own blob and
' appends an img tag to the HTML body. After a save, UpdateLKDataAsync keeps the shared lookup
' list and sync store in line with the added, changed or deleted record.
Imports System.IO
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ReleaseNoteViewModel
    Inherits RecordCardBaseViewModel(Of ReleaseNoteModel)

#Region " Database fields "

    ''' <summary>
    ''' Record key. The getter tries three sources in order: the loaded ItemModel, then the "ID"
    ''' column of the lookup view model, then the empty Guid.
    ''' </summary>
    <VSEditor("tblReleaseNote", "ReleaseNote")>
    Public Property ReleaseNote() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed value is returned, so the designer can render the view
                ' without loading any data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ReleaseNote
                Else
                    If LKReleaseNoteViewModel IsNot Nothing Then
                        Return LKReleaseNoteViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Guid.Empty
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Writes are dropped when no ItemModel is loaded, because the lookup view model is
            ' only a read source.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ReleaseNote
                ' if value changed, mark as modified
                If ChangePropertyValue(ItemModel.ReleaseNote, value, "ReleaseNote") Then
                    RaisePropertyChanged("ReleaseNote")
                End If
                ' PropertyModified runs whether or not the value changed, and it gets the value
                ' captured before ChangePropertyValue wrote to the model.
                PropertyModified("ReleaseNote", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReleaseNote_Label() As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result through its second argument and returns False when no
            ' user override exists; only then is the language string used, with its English
            ' default.
            If UserGetLabelDsc("ReleaseNote", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReleaseNote", "Release Note")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ReleaseNote_Visible() As Boolean
        Get
            ' User code decides first. Notspecified leaves the ID visible in every view mode, and
            ' any unknown enum value hides it.
            Select Case UserCodeCheckVisibility("ReleaseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReleaseNote_ToolTip() As String
        Get
            ' The property's own name acts as the return variable. An empty user tooltip falls
            ' back to the language table.
            ReleaseNote_ToolTip = UserDefinedToolTip("ReleaseNote")
            If ReleaseNote_ToolTip = "" Then
                ReleaseNote_ToolTip = XperiosLanguage.GetLanguageString("ReleaseNote_ToolTip", "Enter Release Note")
            End If
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteDate_Formatted() As String
        Get
            Dim Result As String = ""
            ' Without a user-formatted value, the date is written as day, abbreviated month name
            ' and two-digit year, joined by hyphens. The month name comes from the UI culture.
            If UserGetFormattedValue("ReleaseNoteDate", Result) = False Then
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReleaseNoteDate)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Same source order as ReleaseNote: model, then lookup column, then Date.MinValue.
    ''' </summary>
    <VSEditor("tblReleaseNote", "ReleaseNoteDate")>
    Public Property ReleaseNoteDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ReleaseNoteDate
                Else
                    If LKReleaseNoteViewModel IsNot Nothing Then
                        Return LKReleaseNoteViewModel.GetValue(Of Date)("ReleaseNoteDate")
                    Else
                        Return Date.MinValue
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ReleaseNoteDate
                ' if value changed, mark as modified
                If ChangePropertyValue(ItemModel.ReleaseNoteDate, value, "ReleaseNoteDate") Then
                    RaisePropertyChanged("ReleaseNoteDate")
                    ' The formatted text is derived from this date, so bindings to it must be told
                    ' to refresh as well.
                    RaisePropertyChanged("ReleaseNoteDate_Formatted")
                End If
                PropertyModified("ReleaseNoteDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReleaseNoteDate_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReleaseNoteDate", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReleaseNoteDate", "Release Note Date")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReleaseNoteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' In VB, comparing a Date with Nothing compares it with Date.MinValue.
                            ' An unset date is therefore hidden in display mode but still shown in
                            ' edit mode.
                            If ReleaseNoteDate = Nothing Then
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

    Public ReadOnly Property ReleaseNoteDate_ToolTip() As String
        Get
            ReleaseNoteDate_ToolTip = UserDefinedToolTip("ReleaseNoteDate")
            If ReleaseNoteDate_ToolTip = "" Then
                ReleaseNoteDate_ToolTip = XperiosLanguage.GetLanguageString("ReleaseNoteDate_ToolTip", "Enter Release Note Date")
            End If
        End Get
    End Property

    ''' <summary>
    ''' MaxLength on the editor attribute limits the bound description editor to 20 characters.
    ''' </summary>
    <VSEditor("tblReleaseNote", "ReleaseNoteDsc", MaxLength:=20)>
    Public Property ReleaseNoteDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReleaseNoteDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ReleaseNoteDsc
                Else
                    If LKReleaseNoteViewModel IsNot Nothing Then
                        Return LKReleaseNoteViewModel.GetValue(Of String)("ReleaseNoteDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored, so a cleared binding cannot put a null description
            ' into the model.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ReleaseNoteDsc
                ' if value changed, mark as modified
                If ChangePropertyValue(ItemModel.ReleaseNoteDsc, value, "ReleaseNoteDsc") Then
                    RaisePropertyChanged("ReleaseNoteDsc")
                End If
                PropertyModified("ReleaseNoteDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReleaseNoteDsc_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ReleaseNoteDsc", Result) = False Then
                ' The description label shares its default text with the ReleaseNote label; only
                ' the language key differs.
                Result = XperiosLanguage.GetLanguageString("ReleaseNoteDsc", "Release Note")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReleaseNoteDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode()
                        Case TortenixCoreEnums.ViewModeEnum.DisplayMode
                            ' VB string equality treats Nothing as equal to "", so both a null and
                            ' an empty description hide the field in display mode.
                            If ReleaseNoteDsc = "" Then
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

    Public ReadOnly Property ReleaseNoteDsc_ToolTip() As String
        Get
            ReleaseNoteDsc_ToolTip = UserDefinedToolTip("ReleaseNoteDsc")
            If ReleaseNoteDsc_ToolTip = "" Then
                ReleaseNoteDsc_ToolTip = XperiosLanguage.GetLanguageString("ReleaseNoteDsc_ToolTip", "Enter Release Note")
            End If
        End Get
    End Property

#End Region

#Region " Control fields "

    ''' <summary>
    ''' Abbreviation precedence: a non-empty GetAbbrv result wins. Otherwise the lookup view model's
    ''' abbreviation is used when one exists. Failing both, an abbreviation is derived from
    ''' DisplayName through CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                If GetAbbrv() = "" Then
                    If LKViewModel Is Nothing Then
                        Return CoreFunctions.GetAbbreviation(DisplayName())
                    Else
                        Return LKViewModel.AbbrvDsc
                    End If
                Else
                    Return GetAbbrv()
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Precedence is GetDisplayName, then the lookup view model's name, then the description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            If GetDisplayName() <> "" Then
                Return GetDisplayName()
            Else
                If LKViewModel Is Nothing Then
                    ' On this path the value assigned to the property name is what the getter
                    ' returns, unless the following line returns early.
                    DisplayName = If(ReleaseNoteDsc Is Nothing, "", ReleaseNoteDsc)
                    ' A new record with no description yet shows "Adding New Record" instead of a
                    ' blank title. A loaded record with an empty description returns "".
                    If DisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then Return "Adding New Record"
                Else
                    Return LKViewModel.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exposes the base LKViewModel as its concrete lookup type. The value is converted on return,
    ''' so it has to be an LKReleaseNoteViewModel.
    ''' </summary>
    Public ReadOnly Property LKReleaseNoteViewModel() As LKReleaseNoteViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel() As ReleaseNoteViewModel

#End Region

#Region " New Constructor "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Root, parent and complex flag are all set before InitialiseViewModel, so base initialisation
    ''' can see them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal ComplexViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        ' Perform base initialisation steps
        Me.InitialiseViewModel()
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The argument is converted to ReleaseNoteViewModel on assignment, so any other view model
        ' type fails the conversion.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the ReleaseNote setter, so the ID only lands when an ItemModel is loaded,
        ' and it is reported through PropertyModified.
        Me.ReleaseNote = ID
    End Sub

#End Region

#Region " Special Values "

    ''' <summary>
    ''' Maintain is the first member, so a new instance starts in Maintain mode. AddImage is set
    ''' only while the insert-image flyin is open.
    ''' </summary>
    Private Enum UseAsEnum
        Maintain
        AddImage
    End Enum

    Private Property UseAs As UseAsEnum

    Public Property HTMLBody() As String
        Get
            Return m_HTMLBody
        End Get
        Set(value As String)
            ' Only a real change raises notifications and sets Modified. HTMLDoc is derived from
            ' the body, so it is raised too.
            If ChangePropertyValue(m_HTMLBody, value) Then
                RaisePropertyChanged("HTMLBody")
                RaisePropertyChanged("HTMLDoc")
                Modified = True
            End If
        End Set
    End Property

    Private m_HTMLBody As String

    Public ReadOnly Property HTMLDoc() As String
        Get
            ' Wraps the stored body in a fixed document shell for display. The body text is
            ' inserted unchanged.
            Return String.Format("<!DOCTYPE><HTML>{0}</BODY></HTML>", HTMLBody)
        End Get
    End Property

#End Region

#Region " Drop Concept "

#Region " Drop Command "

    Private m_DropCommand As Object

    Public ReadOnly Property DropCommand As Object
        Get
            ' The command is created once, through the ICommandFactory resolved from the
            ' Bootstrapper, and then cached for every later binding.
            If m_DropCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DropCommand = CommandFactory.CreateCommandInstance(AddressOf DropCommandExecute, AddressOf DropCommandCanExecute)
            End If

            Return m_DropCommand
        End Get
    End Property

    Private Function DropCommandCanExecute() As Boolean

        Return True

    End Function

    Private Sub DropCommandExecute(TortenixDropEventArgs As TortenixDropEventArgs)

    End Sub

#End Region

#Region " Image Properties "

    Private Property ImageByteArray() As Byte()
        Get
            Return _ImageByteArray
        End Get
        Set(ByVal value As Byte())
            _ImageByteArray = value
        End Set
    End Property

    Private Property ImageMime() As String
        Get
            Return _ImageMime
        End Get
        Set(ByVal value As String)
            _ImageMime = value
        End Set
    End Property

    ''' <summary>
    ''' Each read returns a new MemoryStream over ImageByteArray, or Nothing when no image bytes are
    ''' held.
    ''' </summary>
    Public ReadOnly Property ImageStream As MemoryStream
        Get
            If ImageByteArray Is Nothing Then
                Return Nothing
            Else
                Return New MemoryStream(ImageByteArray)
            End If
        End Get
    End Property

    Private _ImageByteArray As Byte()
    Private _ImageMime As String

    Public Property AltText() As String
        Get
            Return m_AltText
        End Get
        Set(value As String)
            If ChangePropertyValue(m_AltText, value) Then
                RaisePropertyChanged("AltText")
            End If
        End Set
    End Property

    Private m_AltText As String
    Private ImageWidth As Integer

#End Region

#End Region

#Region " Toolbar Properties "

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call runs first, so the separator and image and flyin buttons are appended
        ' after whatever the base has put in ToolBarItems.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {
                                               .ToolBarItemKey = "Sep1",
                                               .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                                               })

        ToolBarItems.Add(New ToolBarItem With {
                                                .ToolBarItemKey = "ImageInsert",
                                                .ToolBarToolTip = XperiosLanguage.GetLanguageString("ImageInsert_ToolTip", "Insert an Image"),
                                                .ButtonPath = "ImageInsert",
                                                .ToolBarItemVisibleAction = Function()
                                                                                ' Visibility is a lambda rather than a fixed flag.
                                                                                ' It is evaluated each time the toolbar refreshes,
                                                                                ' against the current UseAs and ViewMode.
                                                                                Return ShowToolBarTool("ImageInsert")
                                                                            End Function
                                               })
        ToolBarItems.Add(New ToolBarItem With {
                                                .ToolBarItemKey = "ImageRemove",
                                                .ToolBarToolTip = XperiosLanguage.GetLanguageString("ImageRemove_ToolTip", "Remove selected Image"),
                                                .ButtonPath = "ImageRemove",
                                                .ToolBarItemVisibleAction = Function()
                                                                                Return ShowToolBarTool("ImageRemove")
                                                                            End Function
                                               })
        ToolBarItems.Add(New ToolBarItem With {
                                               .ToolBarItemKey = "ConfirmAction",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("ActionConfirm_ToolTip", "Confirm Action"),
                                               .ButtonPath = "ConfirmAction",
                                               .ToolBarItemVisibleAction = Function()
                                                                               Return ShowToolBarTool("ConfirmAction")
                                                                           End Function
                                           })

        ToolBarItems.Add(New ToolBarItem With {
                                               .ToolBarItemKey = "QuitAction",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("ActionQuit_ToolTip", "Quit Action"),
                                               .ButtonPath = "CloseWindow",
                                               .ToolBarItemVisibleAction = Function()
                                                                               Return ShowToolBarTool("QuitAction")
                                                                           End Function
                                           })

        Return ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' While the image flyin is open, only Quit and Confirm are shown and every other key is
        ' hidden. In Maintain mode, the insert and remove buttons appear only in EditMode, and all
        ' other keys are left to the base class.
        Select Case UseAs
            Case UseAsEnum.AddImage
                Select Case ToolBarItemKey
                    Case "QuitAction", "ConfirmAction"
                        Return True
                    Case Else
                        Return False
                End Select

            Case Else
                Select Case ToolBarItemKey
                    Case "ImageInsert", "ImageRemove"
                        Return (ViewMode() = TortenixCoreEnums.ViewModeEnum.EditMode)
                    Case Else
                        Return MyBase.ShowToolBarTool(ToolBarItemKey)
                End Select
        End Select

    End Function

#End Region

#Region " Get Data "

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first, because the parameterless overload and the blob read both use Me.ID
        ' and ReleaseNote.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If UpdateRequiredAsync reports no reload is needed, an empty reply is returned and
        ' nothing else is loaded.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Load any ucLookup views bound to this data
        Me.LookupsLoaded = Await LoadLookupsAsync()

        ' the first step is to load model data
        Dim result As ServerModelReplyContext(Of ReleaseNoteModel)

        ' Sequence: BeforeGetItem, fetch through the proxy, set ItemModel, load linked tables,
        ' then AfterGetItemAsync reads the HTML blob.
        BeforeGetItem()

        ' use proxy to get model
        result = Await New ReleaseNoteProxy(UseMaster, False).GetReleaseNoteModelAsync(ID)

        If result.Success Then
            ' A successful call with no model is turned into a failure carrying a not-found error,
            ' so callers do not go on to use a missing ItemModel.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"ReleaseNote with ID {ID} not found", "", "")
                Return result.ToServerReplyContext
            End If

            ItemModel = result.Model

            Await LoadLinkedTablesAsync()

            ' AfterGetItemAsync needs ItemModel already set, because the blob name is taken from
            ' ReleaseNote.
            Await AfterGetItemAsync()

            ' We have just loaded data from DB, without modifying it, so set modified to false
            Modified = False
        End If

        Return result.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' Does nothing once a lookup view model exists, so repeated calls do not fetch the lookup
        ' again.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        ' Get LK data and copy to VMs
        Dim result As ServerLKModelReplyContext(Of LKReleaseNoteModel)

        ' The Using block disposes the proxy after the lookup fetch, including on the early return
        ' of the reply.
        Using proxy = New ReleaseNoteProxy(UseMaster, False)
            result = Await proxy.ReleaseNoteLookupItemAsync(Me.ID)

            If result.Success Then
                LKViewModel = New LKReleaseNoteViewModel With {
                    .LKReleaseNoteModel = result.Model}

                Await LoadLookupsAsync()

            End If
            Return result
        End Using

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked tables exist for this record; an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region " Save "

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim result As ServerReplyContext

        ' Runs the process-level user hook first. If it fails, no model update happens and its
        ' reply is returned as is.
        result = Await BeforeUpdateProcessUserCodeAsync()

        If result.Success Then
            ' Now update FCViewModel -----------------------------------------
            Dim proxy = New ReleaseNoteProxy(UseMaster, False)
            ' Only save model if it has changed, otherwise just move to any dependants
            If ItemModel.IsAddedOrModifiedOrDeleted() Then

                ' Nothing is written when the model is unchanged, but the after-process hook
                ' further down still runs.
                result = Await BeforeUpdateUserCodeAsync()

                UpdateStages = UpdateStages + 1
                ' UpdateStages and UpdateProgress each go up by one around the single model
                ' update, for progress reporting.
                result = Await proxy.UpdateReleaseNoteModelAsync(ItemModel)

                UpdateProgress = UpdateProgress + 1
                If result.Success Then

                    ' AfterUpdateUserCodeAsync also writes the HTML body blob, so a blob failure
                    ' stops the lookup refresh and AcceptAllChanges below.
                    result = Await AfterUpdateUserCodeAsync()

                    If result.Success Then

                        Modified = False

                        ' The shared lookup list is used only when the console's display container
                        ' currently holds a release-note collection; otherwise lkVM is Nothing and
                        ' only the sync store is updated.
                        Dim lkVM As LKReleaseNoteViewModelCollection =
                            If(TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKReleaseNoteViewModelCollection,
                               CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKReleaseNoteViewModelCollection),
                               Nothing)

                        Await UpdateLKDataAsync(proxy, lkVM)

                        If lkVM IsNot Nothing Then lkVM.RefreshLookupList()

                        RaisePropertyChanged("LKViewModel")

                        ' accept any model changes
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            If result.Success Then
                ' we made it, so call any control specific AfterSave code
                result = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return result

    End Function

    Public Async Function UpdateLKDataAsync(ReleaseNoteProxy As ReleaseNoteProxy, LKReleaseNoteViewModelCollection As LKReleaseNoteViewModelCollection) As Task

        ' For an added or changed record, a ReleaseNoteModel holding the ID, description, date and
        ' Archive is pushed to the sync store, and then the lookup entry is refreshed from the
        ' server.
        If ItemModel.WasAddedOrModified Then

            ' Now update LKs
            Dim LKReleaseNoteModel As ReleaseNoteModel = New ReleaseNoteModel With {
                .ReleaseNote = ReleaseNote,
                .ReleaseNoteDsc = ReleaseNoteDsc,
                .ReleaseNoteDate = ReleaseNoteDate,
                .Archive = Archive}

            Await ReleaseNoteProxy.UpdateReleaseNoteToSyncAsync(True, LKReleaseNoteModel)

            If Not LKReleaseNoteViewModelCollection Is Nothing Then

                Dim result As ServerLKModelReplyContext(Of LKReleaseNoteModel) = Await ReleaseNoteProxy.ReleaseNoteLookupItemAsync(ReleaseNote)

                If result.Success AndAlso result.Model IsNot Nothing Then
                    Dim LKReleaseNoteModel1 As LKReleaseNoteModel = result.Model

                    ' A new record gets a new lookup entry, appended to VMLK and made current. An
                    ' existing record has its entry's model replaced, matched by ID. If no entry
                    ' matches, nothing changes.
                    If ItemModel.WasAdded Then
                        If Not LKReleaseNoteViewModelCollection.VMLK Is Nothing Then
                            Dim LKReleaseNoteViewModel As New LKReleaseNoteViewModel With {
                                .LKReleaseNoteModel = LKReleaseNoteModel1}
                            LKReleaseNoteViewModelCollection.VMLK.Add(LKReleaseNoteViewModel)
                            Await LKReleaseNoteViewModelCollection.SetCurrentLKViewModelAsync(LKReleaseNoteViewModel)
                        End If

                    Else
                        If Not LKReleaseNoteViewModelCollection Is Nothing AndAlso Not LKReleaseNoteViewModelCollection.VMLK Is Nothing Then
                            Dim LKReleaseNoteViewModel As LKReleaseNoteViewModel = LKReleaseNoteViewModelCollection.VMLK.Where(Function(x) x.ID = ReleaseNote).FirstOrDefault

                            If Not LKReleaseNoteViewModel Is Nothing Then
                                LKReleaseNoteViewModel.LKReleaseNoteModel = LKReleaseNoteModel1
                            End If

                        End If
                    End If
                End If

            End If

        ElseIf ItemModel.WasDeleted Then

            Dim LKReleaseNoteViewModel As LKReleaseNoteViewModel = Nothing
            If Not LKReleaseNoteViewModelCollection Is Nothing Then
                ' For a deleted record, the matching entry is removed from the local list before
                ' the sync delete is sent.
                LKReleaseNoteViewModel = LKReleaseNoteViewModelCollection.VMLK.Where(Function(x) x.ID = ReleaseNote).FirstOrDefault
                Dim LKReleaseNoteModel As LKReleaseNoteModel = LKReleaseNoteViewModel.LKReleaseNoteModel

                LKReleaseNoteViewModelCollection.VMLK.Remove(LKReleaseNoteViewModel)

                ' When the filtered list becomes empty, the current item is cleared. Otherwise the
                ' selection is reset with index -1.
                If LKReleaseNoteViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKReleaseNoteViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKReleaseNoteViewModelCollection.SetSelectedAsync(-1)
                End If

            End If

            Await ReleaseNoteProxy.DeleteReleaseNoteToSyncAsync(True, ReleaseNote)

        End If

    End Function

    ''' <summary>
    ''' Overload with no lookup collection: only the sync store is updated or deleted, and no local
    ''' list is touched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReleaseNoteProxy As ReleaseNoteProxy) As Task

        If ItemModel.WasAddedOrModified Then

            ' Now update LKs
            Dim LKReleaseNoteModel As ReleaseNoteModel = New ReleaseNoteModel With {
                .ReleaseNote = ReleaseNote,
                .ReleaseNoteDsc = ReleaseNoteDsc,
                .ReleaseNoteDate = ReleaseNoteDate,
                .Archive = Archive}

            Await ReleaseNoteProxy.UpdateReleaseNoteToSyncAsync(True, LKReleaseNoteModel)

        ElseIf ItemModel.WasDeleted Then

            Await ReleaseNoteProxy.DeleteReleaseNoteToSyncAsync(True, ReleaseNote)

        End If

    End Function

#End Region

#Region " Load Control Lookups "

    ''' <summary>
    ''' No lookups are used here. The flag is set so callers treat lookups as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Load any lookups here
        LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

#End Region

#Region " Extension Points "

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        Dim result As ServerReplyContext

        Using blobManager As New AzureBlobManagerProxy

            ' Stores the HTML body as ASCII bytes in the "ReleaseNotes" container, under the
            ' record's ID with a .txt content type. The create-or-update option lets repeated
            ' saves overwrite the blob.
            result = Await blobManager.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.Customer,
                                                         100001,
                                                         "ReleaseNotes",
                                                          ReleaseNote.ToString,
                                                          System.Text.Encoding.ASCII.GetBytes(HTMLBody),
                                                          MimeTypeMap.GetExtensionMimeType(".txt"),
                                                          DataEnums.BlobCreateOptionEnum.CreateNewOrUpdate)

            ' A failed blob write returns at once, so the base after-update hook is skipped.
            If result.Success = False Then Return result

        End Using

        Return Await MyBase.AfterUpdateUserCodeAsync()

    End Function

#End Region

#Region "After Get Item"

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        Using blobManager As New AzureBlobManagerProxy

            ' Reads back the blob written by AfterUpdateUserCodeAsync, using the same account,
            ' number, container and record-ID name.
            Dim result As ServerObjectReplyContext(Of Byte()) = Await blobManager.ReadByteArrayAsync(DataEnums.AzureStoreAccountEnum.Customer,
                                                     100001,
                                                     "ReleaseNotes",
                                                      ReleaseNote.ToString)

            If result.Success = False Then Return result

            If result.ReplyObject IsNot Nothing Then
                ' Writes the field directly instead of using the HTMLBody setter, so loading does
                ' not set Modified. GetItemAsync then clears Modified anyway.
                m_HTMLBody = System.Text.Encoding.ASCII.GetString(result.ReplyObject)
                RaisePropertyChanged("HTMLBody")
                RaisePropertyChanged("HTMLDoc")
            End If

        End Using

        Return Await MyBase.AfterGetItemAsync()

    End Function

#End Region

#Region " Control Handlers "

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "ImageInsert"

                ' Loads the insert-image dialog view bound to this view model and shows it in the
                ' display container's flyin panel.
                Dim View = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucReleaseNoteInsertImage", Me)

                Dim flyin = New DisplayPanelViewModel With {
                        .View = View,
                        .ViewModel = Me
                        }

                Me.DisplayContainerViewModel.FlyinPanel = flyin
                Me.DisplayContainerViewModel.FlyinPanelShow = True

                ' Switching to AddImage and refreshing the toolbar makes ShowToolBarTool show only
                ' Confirm and Quit while the flyin is open.
                Me.UseAs = UseAsEnum.AddImage
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "ImageRemove"

                Return New CommandReplyContext(True)

            Case "QuitAction"

                Me.DisplayContainerViewModel.FlyinPanelShow = False
                ' Closing the flyin returns to Maintain, so the refreshed toolbar shows the normal
                ' buttons again.
                Me.UseAs = UseAsEnum.Maintain
                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "ConfirmAction"

                Me.DisplayContainerViewModel.FlyinPanelShow = False

                ' Save the image down
                Dim imageID As Guid = Guid.NewGuid

                Using blobManager As New AzureBlobManagerProxy

                    Dim result1 As ServerReplyContext = Await blobManager.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.Customer,
                                                     100001,
                                                     "ReleaseNotes",
                                                      imageID.ToString,
                                                      Me.ImageByteArray,
                                                      Me.ImageMime,
                                                      DataEnums.BlobCreateOptionEnum.CreateNewOrUpdate)

                    ' If the upload fails, the method returns before the img tag is added, and
                    ' UseAs stays AddImage.
                    If result1.Success = False Then Return New CommandReplyContext(True)

                End Using

                Dim w As Integer = ImageWidth
                ' Width is capped at 600 and then halved in the tag. For example, 800 becomes 600
                ' and then 300, and 400 becomes 200. In VB, / is floating-point division, so an
                ' odd width such as 451 gives 225.5.
                If w > 600 Then w = 600

                ' Add image to HTML
                Me.HTMLBody &= String.Format("<img src=""https://blobstore.example/100001/ReleaseNotes/{0}"" width={1} border=""1""/>", imageID, w / 2)

                Me.UseAs = UseAsEnum.Maintain
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "Paste"
                ' Paste is accepted here with no action, so it never reaches the base handler.
                Return New CommandReplyContext(True)

            Case Else

                ' Any other command is handed to the base class.
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select

    End Function

#End Region

End Class
