' Lets a user browse message content templates in a list, edit the selected template's text, check
' its {tags} against the allowed substitution tags, and store the result as an override record.
' InitialiseList builds the collection and picks its usage from a parameter.
' InitialiseDataloadAsync loads lookup rows filtered by that usage. Selecting a row runs
' DisplayRecordMessageContentTemplate, which fetches any existing override and fills
' EditMessageContentTemplate. Toolbar keys defined in DefineMenuToolBar and gated by
' ShowToolBarTool are handled in ProcessCommandAsync. When the root is a record card, edits only
' mark the card modified and UpdateListAsync saves every filtered row in one pass; otherwise
' SaveDataAsync saves the selected row at once.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class MessageContentManagerViewModel
    Inherits DialogWithList

    ''' <summary>
    ''' Backing field for the rows shown in the list; it is created by InitialiseList and must exist
    ''' before InitialiseDataloadAsync runs.
    ''' </summary>
    Private m_LKMessageContentTemplateViewModelCollection As LKMessageContentTemplateViewModelCollection

    ''' <summary>
    ''' The currently selected row. The Modified setter, SaveDataAsync, OKToSaveAsync and most
    ''' commands dereference it without a check, so a row must be selected before they run.
    ''' </summary>
    Private m_LKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel

    Public Property LKMessageContentTemplateViewModelCollection As LKMessageContentTemplateViewModelCollection
        Get
            Return m_LKMessageContentTemplateViewModelCollection
        End Get
        Set(value As LKMessageContentTemplateViewModelCollection)
            ' The change notification is raised only when ChangePropertyValue reports that the
            ' value was replaced.
            If ChangePropertyValue(m_LKMessageContentTemplateViewModelCollection, value, "") Then
                RaisePropertyChanged("LKMessageContentTemplateViewModelCollection")
            End If
        End Set
    End Property

    Public Property LKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel
        Get
            Return m_LKMessageContentTemplateViewModel
        End Get
        Set(value As LKMessageContentTemplateViewModel)
            If ChangePropertyValue(m_LKMessageContentTemplateViewModel, value, "") Then
                RaisePropertyChanged("LKMessageContentTemplateViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tests whether the root's runtime type implements IRecordCardBaseViewModel. If RootViewModel
    ''' is Nothing, the ?. passes Nothing, IsAssignableFrom returns False, and the view model then
    ''' behaves as a standalone list.
    ''' </summary>
    Private ReadOnly Property IsParentARecordCard As Boolean
        Get

            Return GetType(IRecordCardBaseViewModel).IsAssignableFrom(RootViewModel?.GetType())

        End Get
    End Property

    ''' <summary>
    ''' The root and parent are assigned before InitialiseViewModel runs, so the initialisation
    ''' already sees both.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel

        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Checks only the rows in VMFilteredLK whose edited text differs from their lookup default,
    ''' and stops at the first failure. Rows hidden by the filter and rows edited back to the
    ''' default are not checked. If the collection is Nothing or every row passes, a new
    ''' ServerReplyContext is returned, which the callers treat as success.
    ''' </summary>
    Public Function ValidateList() As ServerReplyContext

        ' Check all contents are valid.

        Dim Result As ServerReplyContext

        Result = New ServerReplyContext

        If LKMessageContentTemplateViewModelCollection IsNot Nothing Then

            For Each LKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel In LKMessageContentTemplateViewModelCollection.VMFilteredLK

                If LKMessageContentTemplateViewModel.EditMessageContentTemplate <> LKMessageContentTemplateViewModel.MessageContentTemplate Then

                    Result = ValidateContent(LKMessageContentTemplateViewModel)

                    If Result.Success = False Then

                        Return Result

                    End If

                End If

            Next

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Collects every substring between a "{" and the next "}" and requires each one to appear in
    ''' the pipe-separated SubstitutionTags. Example: text "Dear {Name}, ref {Ref}" with tags
    ''' "Name|Date" yields Name and Ref; Ref is missing, so the error reads "Embedded tag Ref is not
    ''' valid in …". When the edited text is Nothing, no check is made and success is returned.
    ''' </summary>
    Private Function ValidateContent(LKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel) As ServerReplyContext

        If LKMessageContentTemplateViewModel.EditMessageContentTemplate IsNot Nothing Then

            Dim EmbeddedTags As List(Of String) = New List(Of String)

            Dim Index As Integer

            ' IndexOf returns -1 when there is no brace, so text without tags skips the loop and
            ' passes.
            Index = LKMessageContentTemplateViewModel.EditMessageContentTemplate.IndexOf("{")

            Do While Index >= 0

                Dim Last As Integer

                Last = LKMessageContentTemplateViewModel.EditMessageContentTemplate.IndexOf("}", Index)

                ' An opening brace with no closing brace after it ends the scan, so a trailing
                ' "{Name" is ignored rather than rejected.
                If Last = -1 Then

                    Exit Do

                End If

                ' The text strictly between the braces is the tag name. "{}" gives an empty name,
                ' and "{a{b}" gives "a{b", because only the next "}" is searched for.
                EmbeddedTags.Add(LKMessageContentTemplateViewModel.EditMessageContentTemplate.Substring((Index + 1), (Last - Index - 1)))

                ' The search for the next tag resumes from the closing brace just found, so tags
                ' are read left to right without overlap.
                Index = LKMessageContentTemplateViewModel.EditMessageContentTemplate.IndexOf("{", Last)

            Loop

            Dim SubstitutionTagList As String() = LKMessageContentTemplateViewModel.SubstitutionTags.Split("|")

            For Each EmbeddedTag In EmbeddedTags

                ' The match is exact and case-sensitive, so "{name}" or "{ Name }" fails when the
                ' list holds "Name".
                If SubstitutionTagList.Contains(EmbeddedTag) = False Then

                    Dim Result As ServerReplyContext

                    Result = New ServerReplyContext

                    Result.SetError("Validate", $"Embedded tag {EmbeddedTag} is not valid in {LKMessageContentTemplateViewModel.MessageContentTemplateDsc}", "")

                    Return Result

                End If

            Next

        End If

        Return New ServerReplyContext

    End Function

    Public Overrides Function InitialiseList(Param As String) As ILKBaseViewModelCollection

        ' The initial settings are those of the SystemSettings case, so that case below only sets
        ' Usage again. SelectedAction routes row selection to DisplayRecordMessageContentTemplate.
        Me.LKMessageContentTemplateViewModelCollection = New LKMessageContentTemplateViewModelCollection With {.Usage = LKMessageContentTemplateViewModelCollection.UsageEnum.SystemSettings, .ShowAdditionalFilterArea = True, .ShowAdditionalFilterOn = True, .ShowAdditionalFilterOff = False, .SelectedAction = AddressOf DisplayRecordMessageContentTemplate}

        Select Case Param

            Case "SystemSettings"

                LKMessageContentTemplateViewModelCollection.Usage = LKMessageContentTemplateViewModelCollection.UsageEnum.SystemSettings

            ' For service types, the additional filter area and the "on" option are hidden and the
            ' "off" option is shown.
            Case "ServiceType"

                LKMessageContentTemplateViewModelCollection.Usage = LKMessageContentTemplateViewModelCollection.UsageEnum.ServiceType

                LKMessageContentTemplateViewModelCollection.ShowAdditionalFilterArea = False
                LKMessageContentTemplateViewModelCollection.ShowAdditionalFilterOn = False
                LKMessageContentTemplateViewModelCollection.ShowAdditionalFilterOff = True

            ' Any other parameter gives Maintain usage. It keeps the SystemSettings filter flags
            ' and loads all shared rows in InitialiseDataloadAsync.
            Case Else

                LKMessageContentTemplateViewModelCollection.Usage = LKMessageContentTemplateViewModelCollection.UsageEnum.Maintain

        End Select

        Return LKMessageContentTemplateViewModelCollection

    End Function

    ''' <summary>
    ''' Setting True also marks the root modified and flags the selected row as having an override.
    ''' This enables the override delete tool and makes UpdateListAsync save the row. Setting False
    ''' touches only this view model.
    ''' </summary>
    Public Overrides Property Modified As Boolean
        Set(value As Boolean)

            MyBase.Modified = value

            If value = True AndAlso RootViewModel IsNot Nothing Then

                RootViewModel.Modified = True

                ' A root must exist and a row must be selected here, because this line does not
                ' check for Nothing.
                LKMessageContentTemplateViewModel.OverrideFound = True

            End If

        End Set
        Get
            Return MyBase.Modified
        End Get
    End Property

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        Dim ToolBarList As List(Of ToolBarItem) = New List(Of ToolBarItem)

        ' Save, Edit, Undo and View are added only when the root is not a record card. The delete,
        ' tidy, separator and preview items are always added. Each item's visibility is evaluated
        ' later through ShowToolBarTool with its own key.
        If IsParentARecordCard = False Then

            ToolBarList.Add(New ToolBarItem With {
                                  .ToolBarItemKey = "SaveTemplate",
                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveTemplate", "Save Template"),
                                  .ButtonPath = "SaveRecord",
                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveTemplate")
                              })

            ToolBarList.Add(New ToolBarItem With {
                                  .ToolBarItemKey = "EditTemplate",
                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditTemplate", "Edit Template"),
                                  .ButtonPath = "EditRecord",
                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditTemplate")
                              })

            ToolBarList.Add(New ToolBarItem With {
                                  .ToolBarItemKey = "UndoTemplate",
                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("UndoTemplate", "Undo Template"),
                                  .ButtonPath = "UndoRecord",
                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("UndoTemplate")
                              })

            ToolBarList.Add(New ToolBarItem With {
                                  .ToolBarItemKey = "ViewTemplate",
                                  .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewTemplate", "View Template"),
                                  .ButtonPath = "ViewRecord",
                                  .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewTemplate")
                              })

        End If

        ToolBarList.Add(New ToolBarItem With {
                              .ToolBarItemKey = "TemplateOverrideDelete",
                              .ToolBarToolTip = XperiosLanguage.GetLanguageString("TemplateOverrideDelete", "Delete Override"),
                              .ToolBarItemVisibleAction = Function() ShowToolBarTool("TemplateOverrideDelete")
                          })

        ToolBarList.Add(New ToolBarItem With {
                              .ToolBarItemKey = "TidyHTML",
                              .ToolBarToolTip = XperiosLanguage.GetLanguageString("TidyHTML_ToolTip", "Tidy HTML"),
                              .ButtonPath = "TidyHTML",
                              .ToolBarItemVisibleAction = Function() ShowToolBarTool("TidyHTML")
                          })

        ' The separator has no visibility action, so ShowToolBarTool is never asked about
        ' "SepTemplate".
        ToolBarList.Add(New ToolBarItem With {
                              .ToolBarItemKey = "SepTemplate",
                              .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                          })

        ToolBarList.Add(New ToolBarItem With {
                              .ToolBarItemKey = "ViewEmail",
                              .ToolBarToolTip = XperiosLanguage.GetLanguageString("TestView_ToolTip", "View Email"),
                              .ButtonPath = "ViewDocument",
                              .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewEmail")
                          })

        Return ToolBarList

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Inside a record card, every tool is hidden unless the card's third tab (index 2) is
        ' selected. Outside a card, AndAlso skips the tab check, so no tab rule applies.
        If IsParentARecordCard = True AndAlso RootViewModel.SelectedTabIndex <> 2 Then

            Return False

        End If

        ' The result follows the root's state. In EditMode with Modified False, View and Tidy are
        ' shown while Save and Undo are hidden. After an edit sets Modified True, Save and Undo
        ' appear and View disappears, so the user must save or undo before leaving edit mode.
        Select Case ToolBarItemKey
            Case "SaveTemplate"
                Return RootViewModel.Modified
            Case "EditTemplate"
                Return RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case "ViewTemplate"
                Return RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso RootViewModel.Modified = False
            Case "UndoTemplate"
                Return RootViewModel.Modified
            Case "ViewEmail"
                Return True
            Case "TidyHTML"
                Return RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
            Case "TemplateOverrideDelete"
                ' Deleting an override needs edit mode, a selected row, and an override known to
                ' exist for that row.
                Return RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso LKMessageContentTemplateViewModel IsNot Nothing AndAlso LKMessageContentTemplateViewModel.OverrideFound = True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Saves every filtered row in turn. A row whose override item is marked deleted is saved so
    ''' that the deletion reaches the server. A row flagged OverrideFound without an override view
    ''' model gets a new Added record. A row whose override text differs from the edited text is
    ''' loaded if needed, updated and saved. A failure is shown and the loop moves on. The returned
    ''' context comes from the last row that set it, not from all rows.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext

        ReplyContext = New ServerReplyContext

        If LKMessageContentTemplateViewModelCollection IsNot Nothing Then

            For Each LKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel In LKMessageContentTemplateViewModelCollection.VMFilteredLK

                ' AndAlso keeps IsDeleted from being called when the view model or its item model
                ' is missing.
                If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel IsNot Nothing AndAlso LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel IsNot Nothing AndAlso LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel.IsDeleted() Then

                    ReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.SaveDataAsync()

                    If ReplyContext.Success = False Then

                        DisplayErrorMessage("Save Message Content", ReplyContext.ErrorContext, True, Nothing)

                        Continue For

                    End If

                    Modified = False

                    ' Dropping the view model and clearing the flag makes the row show its lookup
                    ' default again, as it did before the override existed.
                    LKMessageContentTemplateViewModel.MessageContentTemplateViewModel = Nothing

                    LKMessageContentTemplateViewModel.OverrideFound = False

                ElseIf LKMessageContentTemplateViewModel.OverrideFound Then

                    If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel Is Nothing Then

                        ' The service type is taken from the root. CType throws
                        ' InvalidCastException if RootViewModel is not a ServiceTypeViewModel.
                        LKMessageContentTemplateViewModel.MessageContentTemplateViewModel = New MessageContentTemplateViewModel With {
                                .ItemModel = New MessageContentTemplateModel With {
                                    .MessageContentCategory = LKMessageContentTemplateViewModel.MessageContentCategory,
                                    .MessageContentTemplateDsc = LKMessageContentTemplateViewModel.MessageContentTemplateDsc,
                                    .MessageContentType = LKMessageContentTemplateViewModel.MessageContentType,
                                    .MessageContentTemplate = LKMessageContentTemplateViewModel.EditMessageContentTemplate,
                                    .OverrideType = LKMessageContentTemplateViewModel.OverrideType,
                                    .ServiceType = CType(RootViewModel, ServiceTypeViewModel).ServiceType,
                                    .SubstitutionTags = LKMessageContentTemplateViewModel.SubstitutionTags,
                                    .SubstitutionValues = LKMessageContentTemplateViewModel.SubstitutionValues,
                                    .ObjectState = DataEnums.ObjectStateEnum.Added
                                }
                            }

                        ReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.SaveDataAsync()

                    ElseIf LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.MessageContentTemplate <> LKMessageContentTemplateViewModel.EditMessageContentTemplate Then

                        ' A fresh context is used so that an already loaded item goes straight to
                        ' the text copy and save below.
                        ReplyContext = New ServerReplyContext

                        If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel Is Nothing Then

                            ' The override was created only from lookup data, so its record is
                            ' fetched before its text is replaced.
                            ReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.GetItemAsync(0)

                        End If

                        If ReplyContext.Success Then

                            LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.MessageContentTemplate = LKMessageContentTemplateViewModel.EditMessageContentTemplate

                            ReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.SaveDataAsync()

                        End If

                    End If

                    ' This also covers rows whose override exists and whose text is unchanged. For
                    ' those rows the context is whatever the previous row left.
                    If ReplyContext.Success = False Then

                        DisplayErrorMessage("Save Message Content", ReplyContext.ErrorContext, True, Nothing)

                        Continue For

                    End If

                    Modified = False

                End If

            Next

        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Saves only the selected row. OKToSaveAsync must pass first. Then an override record is
    ''' created or updated with the edited text and saved through its own view model. On success
    ''' Modified is cleared and, if the save deleted the record, the override view model is dropped.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext

        ReplyContext = Await OKToSaveAsync()

        If ReplyContext.Success = False Then

            Return ReplyContext

        End If

        ' The flag is set before the save and is not reset if the save fails, so the row stays
        ' marked as having an override.
        LKMessageContentTemplateViewModel.OverrideFound = True

        If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel Is Nothing Then

            ' With no override yet, a new record in Added state carries the row's lookup fields
            ' and the edited text. Unlike UpdateListAsync, no ServiceType is set here.
            LKMessageContentTemplateViewModel.MessageContentTemplateViewModel = New MessageContentTemplateViewModel With {
                    .ItemModel = New MessageContentTemplateModel With {
                        .MessageContentCategory = LKMessageContentTemplateViewModel.MessageContentCategory,
                        .MessageContentTemplateDsc = LKMessageContentTemplateViewModel.MessageContentTemplateDsc,
                        .MessageContentType = LKMessageContentTemplateViewModel.MessageContentType,
                        .MessageContentTemplate = LKMessageContentTemplateViewModel.EditMessageContentTemplate,
                        .OverrideType = LKMessageContentTemplateViewModel.OverrideType,
                        .SubstitutionTags = LKMessageContentTemplateViewModel.SubstitutionTags,
                        .SubstitutionValues = LKMessageContentTemplateViewModel.SubstitutionValues,
                        .ObjectState = DataEnums.ObjectStateEnum.Added
                    }
                }

        ElseIf LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel Is Nothing Then

            ' The override view model exists but its record is not loaded, so the record is
            ' fetched before its text is replaced. A fetch failure is shown and stops the save.
            ReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.GetItemAsync(0)

            If ReplyContext.Success = False Then

                DisplayErrorMessage("Save Message Content", ReplyContext.ErrorContext, True, Nothing)

                Return ReplyContext

            End If

            LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.MessageContentTemplate = LKMessageContentTemplateViewModel.EditMessageContentTemplate

        Else

            LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.MessageContentTemplate = LKMessageContentTemplateViewModel.EditMessageContentTemplate

        End If

        ReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.SaveDataAsync()

        If ReplyContext.Success = False Then

            DisplayErrorMessage("Save Message Content", ReplyContext.ErrorContext, True, Nothing)

        Else

            Modified = False

            If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel.WasDeleted() Then

                ' If the Template record has been deleted we want to load the original template from the lookup record.

                LKMessageContentTemplateViewModel.MessageContentTemplateViewModel = Nothing

            End If

        End If

        Return ReplyContext

    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' InitialiseList must have created the collection first. The filter string sent to the
        ' lookup load depends on usage: Maintain loads all shared rows, while the other two usages
        ' also restrict OverrideType.
        Select Case LKMessageContentTemplateViewModelCollection.Usage

            Case LKMessageContentTemplateViewModelCollection.UsageEnum.Maintain

                Await LKMessageContentTemplateViewModelCollection.LoadMasterLookupItemsAsync("Share=1")

            Case LKMessageContentTemplateViewModelCollection.UsageEnum.SystemSettings

                Await LKMessageContentTemplateViewModelCollection.LoadMasterLookupItemsAsync("Share=1 and OverrideType=" & MessageContentTemplateModel.OverrideTypeEnum.OverrideSystem)

            Case LKMessageContentTemplateViewModelCollection.UsageEnum.ServiceType

                Await LKMessageContentTemplateViewModelCollection.LoadMasterLookupItemsAsync("Share=1 and OverrideType=" & MessageContentTemplateModel.OverrideTypeEnum.OverrideServiceType)

        End Select

        ' Success is returned whatever the load did, because the load's result is not inspected.
        Return New ServerReplyContext

    End Function

    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext

        ' The tag check runs before the base checks, so the base OKToSaveAsync is reached only
        ' when every embedded tag is allowed.
        ReplyContext = ValidateContent(LKMessageContentTemplateViewModel)

        If ReplyContext.Success = False Then

            Return ReplyContext

        End If

        ReplyContext = Await MyBase.OKToSaveAsync()

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Inside a record card no question is asked and True is returned. Cancel, or a failed
    ''' save, returns False to stop the caller from moving on.
    ''' </summary>
    Public Overrides Async Function UpdateRequiredAsync() As Task(Of Boolean)

        ' The question is asked only outside a record card and only when there are unsaved edits;
        ' every other case returns True at once.
        If Modified AndAlso IsParentARecordCard = False Then

            Dim Answer As Integer = Await QuestionAsync("Update Required to", "Would you like to save changes?", True)

            Select Case Answer

                Case -1 'Cancel

                    Return False

                Case 1 'Yes

                    Dim ReplyContext As ServerReplyContext = Await SaveDataAsync()

                    If ReplyContext.Success Then

                        RootViewModel.Modified = False

                        RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                    Else

                        Return False

                    End If

                ' Any answer other than Yes or Cancel discards the edit. The text goes back to the
                ' lookup default rather than to an existing override's text, and the root leaves
                ' edit mode.
                Case Else

                    LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplate

                    Modified = False

                    RootViewModel.Modified = False

                    RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

            End Select

        End If

        Return True

    End Function

    ''' <summary>
    ''' Keys match the toolbar item keys. An unknown key returns CommandReplyContext(False), and
    ''' every handled key returns True even when its work fails.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)

            Case "EditTemplate"

                RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode

                Return New CommandReplyContext(True)

            Case "ViewTemplate"

                RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                Return New CommandReplyContext(True)

            Case "ViewEmail"

                ' The preview is built from the edited, unsaved text with the row's substitution
                ' tags and values, so the user sees changes before saving.
                Dim HTMLView As MessageContentTestViewModel

                HTMLView = New MessageContentTestViewModel(RootViewModel, ParentViewModel) With {
                    .MessageContentTemplate = LKMessageContentTemplateViewModel.EditMessageContentTemplate,
                    .MessageContentType = LKMessageContentTemplateViewModel.MessageContentType,
                    .SubstitutionTags = LKMessageContentTemplateViewModel.SubstitutionTags,
                    .SubstitutionValues = LKMessageContentTemplateViewModel.SubstitutionValues
                }

                Dim ReplyContext As ServerReplyContext

                ReplyContext = Await HTMLView.BuildHTMLDocAsync()

                ' If the HTML cannot be built, no panel is shown, but the command still counts as
                ' handled.
                If ReplyContext.Success = False Then

                    Return New CommandReplyContext(True)

                End If

                ' Set the view and view model

                Dim View As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucMessageContentViewEmail", HTMLView)

                Dim DisplayPanel As DisplayPanelViewModel

                DisplayPanel = New DisplayPanelViewModel() With {.View = View, .ViewModel = HTMLView}

                ' The preview opens as a fly-in panel in the display container. Its close action
                ' hides the panel and refreshes this view's toolbar, and the fly-in's own toolbar
                ' is refreshed at once below.
                DisplayContainerViewModel.FlyinPanel = DisplayPanel

                DisplayContainerViewModel.FlyinPanelShow = True

                HTMLView.CloseAction = Sub()

                                           ' We came back from Flyin so just clear it

                                           DisplayContainerViewModel.FlyinPanelShow = False

                                           ToolbarCoordinator.RefreshToolbarOnce()

                                       End Sub

                HTMLView.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "TidyHTML"

                ' Each top-level node of the edited HTML becomes one line. CRLF pairs and tabs are
                ' removed inside it, the br spellings become "<br>", and whitespace-only text
                ' between elements is dropped. For example "<p>Hi<br/>" CRLF TAB "there</p>" CRLF
                ' "<p>Bye</p>" turns into "<p>Hi<br>there</p>" and "<p>Bye</p>" on two lines.
                Dim HtmlDoc As New HtmlDocument
                Dim NewTemplate As String = ""

                HtmlDoc.LoadHtml(LKMessageContentTemplateViewModel.EditMessageContentTemplate)

                For Each Item In HtmlDoc.DocumentNode.ChildNodes

                    Dim Segment = Item.OuterHtml.Replace(vbCrLf, "").Replace(vbTab, "").Replace("<br />", "<br>").Replace("<br/>", "<br>").Replace("<BR />", "<br>").Replace("<BR/>", "<br>").Replace("<BR>", "<br>")

                    ' Blank segments are skipped, so the CRLF-only text nodes between elements do
                    ' not become empty lines.
                    If Not (Segment.Trim() = "") Then

                        If NewTemplate <> "" Then NewTemplate &= vbCrLf

                        NewTemplate &= Segment.Trim()

                    End If

                Next

                LKMessageContentTemplateViewModel.EditMessageContentTemplate = NewTemplate

                ' The root is marked modified directly rather than through Me.Modified, so tidying
                ' alone does not set OverrideFound.
                RootViewModel.Modified = True

                Return New CommandReplyContext(True)

            Case "UndoTemplate"

                ' Undo returns to the override's stored text when an override view model exists,
                ' and otherwise to the lookup default.
                If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel IsNot Nothing Then

                    LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.MessageContentTemplate

                Else

                    LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplate

                End If

                RootViewModel.Modified = False

                RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                Return New CommandReplyContext(True)

            Case "SaveTemplate"

                Dim ReplyContext As ServerReplyContext = Await SaveDataAsync()

                ' Only a successful save leaves edit mode; after a failure the edits and edit mode
                ' remain.
                If ReplyContext.Success Then

                    RootViewModel.Modified = False

                    RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                End If

                Return New CommandReplyContext(True)

            ' When the selected template has no override view model, only the edit is
            ' discarded. The tool is shown only while OverrideFound is True. Outside a record card
            ' the deletion is saved at once and the editor falls back to the default text.
            ' Inside a record card the record is only marked deleted and its view model is
            ' kept, so that UpdateListAsync finds it through IsDeleted and deletes it when the
            ' card is saved.
            Case "TemplateOverrideDelete"

                If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel Is Nothing Then

                    LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplate

                    LKMessageContentTemplateViewModel.OverrideFound = False

                    If IsParentARecordCard = False Then

                        RootViewModel.Modified = False

                        RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                    End If

                    Return New CommandReplyContext(True)

                End If

                ' MarkAsDeleted needs a loaded record, so a record created only from lookup data
                ' is fetched first.
                If LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel Is Nothing Then

                    Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.GetItemAsync(0)

                End If

                LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.ItemModel.MarkAsDeleted()

                If IsParentARecordCard = False Then

                    Dim ReplyContext As ServerReplyContext = Await LKMessageContentTemplateViewModel.MessageContentTemplateViewModel.SaveDataAsync()

                    If ReplyContext.Success = False Then

                        DisplayErrorMessage("Save Message Content", ReplyContext.ErrorContext, True, Nothing)

                    Else

                        LKMessageContentTemplateViewModel.OverrideFound = False

                        LKMessageContentTemplateViewModel.MessageContentTemplateViewModel = Nothing

                        LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplate

                        RootViewModel.Modified = False

                        RootViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                    End If

                Else

                    ' Only the root is marked modified, not this view model's Modified. The
                    ' Modified setter would set OverrideFound back to True and undo the next line.
                    LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplate

                    RootViewModel.Modified = True

                    LKMessageContentTemplateViewModel.OverrideFound = False

                End If

                Return New CommandReplyContext(True)

            Case Else

                Return New CommandReplyContext(False)

        End Select

    End Function

    ''' <summary>
    ''' Handles row selection. The server is asked for an override only while the row's edited text
    ''' is empty, so returning to a row keeps its unsaved edits. Inside a record card, the lookup is
    ''' by content type and the card's service type; otherwise it is by content type alone. The
    ''' first match becomes the override and seeds the edited text, and with no match the default
    ''' text is used.
    ''' </summary>
    Private Async Function DisplayRecordMessageContentTemplate(SelectedLKMessageContentTemplateViewModel As LKMessageContentTemplateViewModel) As Task

        ' Get the template for the record selected

        LKMessageContentTemplateViewModel = SelectedLKMessageContentTemplateViewModel

        If LKMessageContentTemplateViewModel IsNot Nothing Then

            ' In Visual Basic, Nothing compares equal to "", so a row never loaded and a row whose
            ' text was cleared both trigger the lookup.
            If LKMessageContentTemplateViewModel.EditMessageContentTemplate = "" Then

                LKMessageContentTemplateViewModel.ParentCollection.SelectedViewModel = Me

                Using MessageContentTemplateProxy As New MessageContentTemplateProxy()

                    Dim ReplyContext As ServerLKModelListReplyContext(Of LKMessageContentTemplateModel)

                    If IsParentARecordCard Then

                        ' The card's service type narrows the override search; the cast requires
                        ' the root to be a ServiceTypeViewModel.
                        ReplyContext = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeServiceTypeAsync(LKMessageContentTemplateViewModel.MessageContentType, CType(RootViewModel, ServiceTypeViewModel).ServiceType)

                    Else

                        ReplyContext = Await MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeAsync(LKMessageContentTemplateViewModel.MessageContentType)

                    End If

                    If ReplyContext.Success = False Then

                        DisplayErrorMessage("Get Override", ReplyContext.ErrorContext, True, Nothing)

                        ' Leaving here also skips the toolbar refresh at the end.
                        Exit Function

                    End If

                    If ReplyContext.ModelList.Count > 0 Then

                        ' This local shares the property's name and hides it, which is why the
                        ' lines that follow use Me. to reach the selected row. The new override
                        ' view model is built from the lookup model only, so the save and delete
                        ' paths fetch its record when ItemModel is Nothing.
                        Dim LKMessageContentTemplateViewModel = New LKMessageContentTemplateViewModel With {.LKMessageContentTemplateModel = ReplyContext.ModelList(0)}

                        Me.LKMessageContentTemplateViewModel.MessageContentTemplateViewModel = New MessageContentTemplateViewModel With {
                            .LKViewModel = LKMessageContentTemplateViewModel
                        }

                        Me.LKMessageContentTemplateViewModel.EditMessageContentTemplate = LKMessageContentTemplateViewModel.MessageContentTemplate

                        Me.LKMessageContentTemplateViewModel.OverrideFound = True

                    Else

                        ' With no override, editing starts from the lookup default and the delete
                        ' tool stays hidden.
                        Me.LKMessageContentTemplateViewModel.EditMessageContentTemplate = Me.LKMessageContentTemplateViewModel.MessageContentTemplate

                        Me.LKMessageContentTemplateViewModel.OverrideFound = False

                    End If

                End Using

            End If

            ' Refreshing here lets the tools that depend on the selected row, such as the override
            ' delete tool, reflect the new selection.
            ToolbarCoordinator.RefreshToolbarOnce()

        End If

    End Function

End Class
