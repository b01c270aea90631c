' Holds the bindable state behind the issue screens: the new-issue wizard, new-event attachments,
' list filters, issue-stage options and localized label text. Visibility and enabled flags are
' computed on each read from SelectedOptionIndex, NewIssuePageNo, the selected items and the
' current issue, so they hold no state of their own. Each writable property raises its own change
' notification, plus those of the computed flags that read it, so that bound controls re-query
' them. The filter setters call RefreshCollectionList to reload the issue list, and some of them
' first set related properties whose setters may refresh as well. The new-issue and new-event
' attachment areas keep parallel but separate selections.
Imports System.Collections.ObjectModel
Imports System.IO
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums


Partial Public Class IssueViewModelCollection
#Region "Properties"
#Region "New Issue"


    ''' <summary>
    ''' Each of the four wizard buttons first needs the NewIssue option, then tests the page number.
    ''' Example: with NewIssue selected on page 2, Previous and Paste are visible while Raise and
    ''' Save are hidden. With any other option, all four are hidden whatever the page.
    ''' </summary>
    Public ReadOnly Property RaiseIssuePageButtonVisible As Boolean
        Get

            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewIssue AndAlso NewIssuePageNo = 0

        End Get
    End Property
    ''' <summary>
    ''' Any page other than 0 shows Previous, so pages 1, 2 and 3 all have it.
    ''' </summary>
    Public ReadOnly Property PreviousPageButtonVisible As Boolean
        Get

            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewIssue AndAlso NewIssuePageNo <> 0

        End Get
    End Property

    ''' <summary>
    ''' The paste and save buttons each belong to one page only: paste to page 2, save to page 3.
    ''' </summary>
    Public ReadOnly Property PasteButtonVisible As Boolean
        Get

            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewIssue AndAlso NewIssuePageNo = 2

        End Get
    End Property
    Public ReadOnly Property SaveButtonVisible As Boolean
        Get

            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewIssue AndAlso NewIssuePageNo = 3

        End Get
    End Property

    ''' <summary>
    ''' In VB a Nothing string compares equal to "", so both an unset and an empty event detail hide
    ''' the button.
    ''' </summary>
    Public ReadOnly Property CreateNewEventButtonVisible As Boolean
        Get
            Return NewEventDetail <> ""
        End Get
    End Property

    ''' <summary>
    ''' Gets the status of the Page 1 Next Action button
    '''  - if true the button should be visible; if false, the button is invisible
    ''' </summary>
    Public ReadOnly Property NewIssuePage1Enabled As Boolean
        Get

            ' Reads IssueSummary on each call and keeps no value; whatever sets the summary must
            ' notify this name for a binding to update.
            Return IssueSummary <> ""

        End Get
    End Property
    ''' <summary>
    ''' Gets the status of the New Issue Page 2
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if [new issue page 2 enabled]; otherwise, <c>false</c>.
    ''' </value>
    Public ReadOnly Property NewIssuePage2Enabled As Boolean
        Get
            ' Uses the same test as page 1, so the two flags always have the same value.
            Return IssueSummary <> ""
        End Get
    End Property

    ''' <summary>
    ''' Like every writable property here, it notifies only when ChangePropertyValue reports that
    ''' the stored value changed, so assigning the current value again raises nothing.
    ''' </summary>
    Public Property NoRatingsMessageVisible() As Boolean
        Get
            Return m_NoRatingsMessageVisible
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_NoRatingsMessageVisible, value) Then
                RaisePropertyChanged("NoRatingsMessageVisible")
            End If
        End Set
    End Property

    Public ReadOnly Property NewIssuePage3Enabled As Boolean
        Get

            ' Page 3 needs both a detail text and a chosen severity. With detail filled but no
            ' severity, it stays False.
            Return IssueDetail <> "" AndAlso SelectedLKIssueSeverityViewModel IsNot Nothing


        End Get
    End Property


#End Region
    ''' <summary>
    ''' Only replacing the whole list notifies. Adding to or removing from the same List(Of T)
    ''' raises no event, so the binding won't see it.
    ''' </summary>
    Public Property QuerySolutionsList As List(Of QNAAnswer)
        Get
            Return m_QuerySolutionsList
        End Get
        Set(ByVal value As List(Of QNAAnswer))
            If ChangePropertyValue(m_QuerySolutionsList, value) Then
                RaisePropertyChanged("QuerySolutionsList")
            End If
        End Set
    End Property

    Public Property IssueDetail() As String
        Get
            Return m_IssueDetail
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_IssueDetail, value) Then

                ' The page-3 flag and the next-page button both read IssueDetail, so they are
                ' notified together with it to keep the wizard buttons in step with typing.
                RaisePropertyChanged("IssueDetail")
                RaisePropertyChanged("NewIssuePage3Enabled")
                RaisePropertyChanged("NextPageButtonVisible")

            End If

        End Set
    End Property

    ''' <summary>
    ''' Used to indicate if the Issue status should change on Save
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if [update issue status]; otherwise, <c>false</c>.
    ''' </value>
    Public Property ChangedIssueStatus_Checked() As Boolean
        Get
            Return m_ChangedIssueStatus_Checked
        End Get
        Set(ByVal value As Boolean)
            ' PrivateNote_Checked forces this to False when that box is checked. Setting this to
            ' True does not clear the private note in turn.
            If ChangePropertyValue(m_ChangedIssueStatus_Checked, value) Then
                RaisePropertyChanged("ChangedIssueStatus_Checked")
            End If
        End Set
    End Property

    Public Property IssueStage() As String
        Get
            Return m_IssueStage
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_IssueStage, value) Then
                RaisePropertyChanged("IssueStage")
            End If
        End Set
    End Property

#Region "New Event Creation"

    Public Property NewEventDetail() As String
        Get
            Return m_NewEventDetail
        End Get
        Set(ByVal value As String)
            ' CreateNewEventButtonVisible depends only on this text, so it is re-notified on every
            ' real change.
            If ChangePropertyValue(m_NewEventDetail, value) Then
                RaisePropertyChanged("NewEventDetail")
                RaisePropertyChanged("CreateNewEventButtonVisible")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Item adds and removes on the ObservableCollection notify by themselves; this setter matters
    ''' only when the whole collection is swapped.
    ''' </summary>
    Public Property UploadFileList As ObservableCollection(Of String)
        Get
            Return m_UploadFileList
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            If ChangePropertyValue(m_UploadFileList, value) Then
                RaisePropertyChanged("UploadFileList")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the pasted clipboard items for the new issue; a separate collection backs the
    ''' new-event paste list.
    ''' </summary>
    Public Property PasteList As ObservableCollection(Of ClipboardContent)
        Get
            Return m_PasteList
        End Get
        Set(ByVal value As ObservableCollection(Of ClipboardContent))
            If ChangePropertyValue(m_PasteList, value) Then
                RaisePropertyChanged("PasteList")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A clipboard item and an upload file can't be selected together; choosing one clears the
    ''' other, so Open and Delete act on a single target.
    ''' </summary>
    Public Property SelectedClipboardContent() As ClipboardContent
        Get
            Return m_SelectedClipboardContent
        End Get
        Set(ByVal value As ClipboardContent)
            If ChangePropertyValue(m_SelectedClipboardContent, value) Then
                RaisePropertyChanged("SelectedClipboardContent")
                ' Clearing the selection (Nothing) leaves the upload file and the image toggle
                ' alone. A non-null choice clears the file, and it also hides the preview when the
                ' item is not an image.
                If value IsNot Nothing Then
                    SelectedUploadFile = Nothing
                    ' An image selection keeps the current preview toggle, so switching between
                    ' two images doesn't hide a preview that is already open.
                    If value.ClipboardObjectType <> ClipboardContent.ClipboardObjectTypeEnum.Image Then
                        ShowClipboardContentImage = False
                    End If
                End If

                ' These three button flags and the byte array all read the selected item, so they
                ' are re-notified after the cross-clearing above has settled.
                RaisePropertyChanged("OpenClipboardContent_Visible")
                RaisePropertyChanged("ShowClipboardImage_Visible")
                RaisePropertyChanged("DeleteButtonVisible")

                RaisePropertyChanged("ClipboardImageByteArray")
            End If
        End Set
    End Property

    Public Property SelectedUploadFile() As String
        Get
            Return m_SelectedUploadFile
        End Get
        Set(ByVal value As String)
            ' Setting a file clears the clipboard selection. That nested setter gets Nothing, so
            ' it skips its own clearing branch and the two setters don't call each other in a
            ' loop.
            If ChangePropertyValue(m_SelectedUploadFile, value) Then
                RaisePropertyChanged("SelectedUploadFile")
                If value IsNot Nothing Then
                    SelectedClipboardContent = Nothing
                    ' A file has no image preview, so the toggle is always turned off when a file
                    ' is chosen.
                    ShowClipboardContentImage = False
                End If

                RaisePropertyChanged("OpenClipboardContent_Visible")
                RaisePropertyChanged("ShowClipboardImage_Visible")
                RaisePropertyChanged("DeleteButtonVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The new-issue preview toggle is stored in m_NewEventShowClipboardContentImage; the new-event
    ''' toggle uses a different field, m_NewEventNewEventShowClipboardContentImage.
    ''' </summary>
    Public Property ShowClipboardContentImage() As Boolean
        Get
            Return m_NewEventShowClipboardContentImage
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_NewEventShowClipboardContentImage, value) Then
                RaisePropertyChanged("ShowClipboardContentImage")
                ' The tooltip, label and ClipboardImage_Visible are shared by both preview toggles
                ' and pick their value by the selected option, so both setters notify the same
                ' names.
                RaisePropertyChanged("ShowImage_ToolTip")
                RaisePropertyChanged("ClipboardImage_Visible")
                RaisePropertyChanged("ShowImage_Label")
            End If
        End Set
    End Property

    Public ReadOnly Property OpenClipboardContent_Visible() As Boolean
        Get
            ' Open needs page 2 and either a file-list clipboard item or an upload file. Example:
            ' on page 2 with an image item selected, Open is False, Show Image is True and Delete
            ' is True.
            Return NewIssuePageNo = 2 AndAlso (((SelectedClipboardContent IsNot Nothing AndAlso SelectedClipboardContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.FileList) OrElse SelectedUploadFile IsNot Nothing))
        End Get
    End Property

    Public ReadOnly Property ShowClipboardImage_Visible() As Boolean
        Get
            ' Only image-type clipboard items offer the preview button; file-list items get Open
            ' instead.
            Return NewIssuePageNo = 2 AndAlso (SelectedClipboardContent IsNot Nothing AndAlso SelectedClipboardContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Image)
        End Get
    End Property

    Public ReadOnly Property DeleteButtonVisible() As Boolean
        Get
            ' Delete needs page 2 and any selection at all, whether a clipboard item of either
            ' type or an upload file.
            Return NewIssuePageNo = 2 AndAlso (SelectedClipboardContent IsNot Nothing OrElse SelectedUploadFile IsNot Nothing)
        End Get
    End Property

#End Region

#Region "New Event"

    ''' <summary>
    ''' Mirrors the new-issue attachment properties for the new-event area with its own collections
    ''' and selection, so the two areas don't disturb each other.
    ''' </summary>
    Public Property NewEventUploadFileList As ObservableCollection(Of String)
        Get
            Return m_NewEventUploadFileList
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            If ChangePropertyValue(m_NewEventUploadFileList, value) Then
                RaisePropertyChanged("NewEventUploadFileList")
            End If
        End Set
    End Property

    Public Property NewEventPasteList As ObservableCollection(Of ClipboardContent)
        Get
            Return m_NewEventPasteList
        End Get
        Set(ByVal value As ObservableCollection(Of ClipboardContent))
            If ChangePropertyValue(m_NewEventPasteList, value) Then
                RaisePropertyChanged("NewEventPasteList")
            End If
        End Set
    End Property

    Public Property NewEventSelectedClipboardContent() As ClipboardContent
        Get
            Return m_NewEventSelectedClipboardContent
        End Get
        Set(ByVal value As ClipboardContent)
            ' Same exclusive-selection rule as the new-issue setter: a non-null item clears the
            ' new-event file, and a non-image item hides the new-event preview.
            If ChangePropertyValue(m_NewEventSelectedClipboardContent, value) Then
                RaisePropertyChanged("NewEventSelectedClipboardContent")
                If value IsNot Nothing Then
                    NewEventSelectedUploadFile = Nothing
                    If value.ClipboardObjectType <> ClipboardContent.ClipboardObjectTypeEnum.Image Then
                        NewEventShowClipboardContentImage = False
                    End If
                End If

                RaisePropertyChanged("NewEventOpenClipboardContent_Visible")
                RaisePropertyChanged("NewEventShowClipboardImage_Visible")
                RaisePropertyChanged("NewEventDeleteButtonVisible")

                ' ClipboardImageByteArray serves both areas and picks by SelectedOptionIndex, so
                ' this setter notifies it too.
                RaisePropertyChanged("ClipboardImageByteArray")
            End If
        End Set
    End Property

    Public Property NewEventSelectedUploadFile() As String
        Get
            Return m_NewEventSelectedUploadFile
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_NewEventSelectedUploadFile, value) Then
                RaisePropertyChanged("NewEventSelectedUploadFile")
                ' As on the new-issue side, the nested clear passes Nothing and so does not bounce
                ' back into this setter.
                If value IsNot Nothing Then
                    NewEventSelectedClipboardContent = Nothing
                    NewEventShowClipboardContentImage = False
                End If

                RaisePropertyChanged("NewEventOpenClipboardContent_Visible")
                RaisePropertyChanged("NewEventShowClipboardImage_Visible")
                RaisePropertyChanged("NewEventDeleteButtonVisible")
            End If
        End Set
    End Property

    Public Property NewEventShowClipboardContentImage() As Boolean
        Get
            Return m_NewEventNewEventShowClipboardContentImage
        End Get
        Set(ByVal value As Boolean)
            ' Notifies the same shared tooltip, label and visibility names as the new-issue
            ' toggle, which choose this flag when the option is NewEvent.
            If ChangePropertyValue(m_NewEventNewEventShowClipboardContentImage, value) Then
                RaisePropertyChanged("NewEventShowClipboardContentImage")
                RaisePropertyChanged("ShowImage_ToolTip")
                RaisePropertyChanged("ClipboardImage_Visible")
                RaisePropertyChanged("ShowImage_Label")
            End If
        End Set
    End Property

    Public ReadOnly Property NewEventOpenClipboardContent_Visible() As Boolean
        Get
            ' The new-event flags test that the option is NewEvent rather than a page number;
            ' otherwise the rules are the same as the new-issue Open, Show Image and Delete flags.
            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewEvent AndAlso (((NewEventSelectedClipboardContent IsNot Nothing AndAlso NewEventSelectedClipboardContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.FileList) OrElse NewEventSelectedUploadFile IsNot Nothing))
        End Get
    End Property

    Public ReadOnly Property NewEventShowClipboardImage_Visible() As Boolean
        Get
            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewEvent AndAlso (NewEventSelectedClipboardContent IsNot Nothing AndAlso NewEventSelectedClipboardContent.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.Image)
        End Get
    End Property

    Public ReadOnly Property NewEventDeleteButtonVisible() As Boolean
        Get
            Return SelectedOptionIndex = IssueViewModelCollection.SelectedOptionEnum.NewEvent AndAlso (NewEventSelectedClipboardContent IsNot Nothing OrElse NewEventSelectedUploadFile IsNot Nothing)
        End Get
    End Property

    Public ReadOnly Property ClipboardImageByteArray As Byte()
        Get
            ' Picks the selected clipboard item of whichever area is active; any other option
            ' gives Nothing.
            Select Case SelectedOptionIndex
                Case SelectedOptionEnum.NewEvent

                    ' The null-conditional gives Nothing when no item is selected, instead of
                    ' throwing.
                    Return NewEventSelectedClipboardContent?.ImageByteArray
                Case SelectedOptionEnum.NewIssue
                    Return SelectedClipboardContent?.ImageByteArray
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    Public ReadOnly Property ClipboardImage_Visible As Boolean
        Get
            ' Returns the preview toggle of the active area, so a single image control can serve
            ' both the issue and the event views.
            Select Case SelectedOptionIndex
                Case SelectedOptionEnum.NewEvent
                    Return NewEventShowClipboardContentImage
                Case SelectedOptionEnum.NewIssue
                    Return ShowClipboardContentImage
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property AllocationsLoaded As Boolean
        Get
            Return m_AllocationsLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllocationsLoaded, value) Then
                RaisePropertyChanged("AllocationsLoaded")
            End If
        End Set
    End Property


#End Region
#Region "Commands"
    ''' <summary>
    ''' Gets the drop command.
    ''' </summary>
    ''' <value>
    ''' The drop command.
    ''' </value>
    Public ReadOnly Property DropCommand() As Object
        Get
            ' Built on first read through the resolved ICommandFactory and cached, so later reads
            ' return the same command object bound to DropCommandExecute and
            ' DropCommandCanExecute.
            If m_DropCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DropCommand = commandFactory.CreateCommandInstance(AddressOf DropCommandExecute, AddressOf DropCommandCanExecute)
            End If

            Return m_DropCommand
        End Get
    End Property


#End Region

#End Region


    ''' <summary>
    ''' Gets or sets the query question.
    ''' </summary>
    ''' <value>
    ''' The query question.
    ''' </value>
    Public Property QueryQuestion() As String
        Get
            Return m_QueryQuestion
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_QueryQuestion, value) Then
                RaisePropertyChanged("QueryQuestion")
            End If
        End Set
    End Property

    Public Property PrivateNote_Checked() As Boolean
        Get
            Return m_PrivateNote_Checked
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_PrivateNote_Checked, value) Then
                RaisePropertyChanged("PrivateNote_Checked")
                ' Checking the private note turns off the status-change box; unchecking it leaves
                ' that box as it is.
                If value = True Then
                    ChangedIssueStatus_Checked = False
                End If
            End If
        End Set
    End Property

    Public Property SelectedIssueClassificationLK() As LKIssueClassificationViewModel
        Get
            Return m_SelectedIssueClassificationLK
        End Get
        Set(ByVal value As LKIssueClassificationViewModel)
            ' Any real change reloads the issue list, even while ClassificationFilter_Checked is
            ' off.
            If ChangePropertyValue(m_SelectedIssueClassificationLK, value) Then
                RaisePropertyChanged("SelectedIssueClassificationLK")
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If
        End Set
    End Property

    Public Property SelectedIssueAreaLK() As LKIssueAreaViewModel
        Get
            Return m_SelectedIssueAreaLK
        End Get
        Set(ByVal value As LKIssueAreaViewModel)
            ' As with classification, changing the area reloads the list whether or not the area
            ' filter is checked.
            If ChangePropertyValue(m_SelectedIssueAreaLK, value) Then
                RaisePropertyChanged("SelectedIssueAreaLK")
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If
        End Set
    End Property

    Public Property AreaFilter_Checked() As Boolean
        Get
            Return m_AreaFilter_Checked
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_AreaFilter_Checked, value) Then
                RaisePropertyChanged("AreaFilter_Checked")
                ' When nothing is selected, the first available area is chosen, which needs
                ' AvailableIssueAreaLK to have an entry. That assignment runs the area setter,
                ' which refreshes once before the refresh below.
                If SelectedIssueAreaLK Is Nothing Then
                    SelectedIssueAreaLK = AvailableIssueAreaLK(0)
                End If
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If
        End Set
    End Property
    Public Property AllocatedTo_Checked() As Boolean
        Get
            Return m_AllocatedTo_Checked
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_AllocatedTo_Checked, value) Then
                RaisePropertyChanged("AllocatedTo_Checked")
                ' Defaults to the first AllocatedToList member when none is selected, and this
                ' runs on unchecking as well as checking.
                If SelectedAllocatedToMember Is Nothing Then
                    SelectedAllocatedToMember = AllocatedToList(0)
                End If
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If
        End Set
    End Property

    Public Property SearchByIssueNo_Checked() As Boolean
        Get
            Return m_SearchByIssueNo_Checked
        End Get

        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_SearchByIssueNo_Checked, value) Then
                ' Turning the search on sets up the other filters first (allocation off, closed
                ' issues included, period set to list entry 5); each of those setters may refresh
                ' on its own before the final refresh. Turning it off does not restore their
                ' earlier values.
                If value Then
                    AllocatedTo_Checked = False
                    IncludeClosedIssues_Checked = True
                    SelectedCreatedPeriod = SelectedCreatedPeriodList(5)
                End If
                ' Notified only after the other filters are set, so bindings see the final state.
                RaisePropertyChanged("SearchByIssueNo_Checked")
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If
        End Set
    End Property

    Public Property ClassificationFilter_Checked() As Boolean
        Get
            Return m_ClassificationFilter_Checked
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ClassificationFilter_Checked, value) Then
                RaisePropertyChanged("ClassificationFilter_Checked")
                If SelectedIssueClassificationLK Is Nothing Then
                    ' The default is the "Not Classified" entry, whose ID is empty.
                    ' FirstOrDefault gives Nothing when there is no such entry, and the filter
                    ' then refreshes with no classification selected.
                    SelectedIssueClassificationLK = Me.IssueClassificationList.Where(Function(a) a.ID = Guid.Empty).FirstOrDefault
                End If
                ' The list reloads whether the box was checked or unchecked.
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If

        End Set
    End Property

    Public ReadOnly Property IssueClassificationList As List(Of LKIssueClassificationViewModel)
        Get
            ' Built only while the field is Nothing. Later reads return the cached list and don't
            ' add the extra entry again, so later changes to AvailableIssueClassificationLK are
            ' not picked up here.
            If m_IssueClassificationList Is Nothing Then
                m_IssueClassificationList = AvailableIssueClassificationLK
                Dim tmpClassification As New Tortenix.Xperios.Models.LKIssueClassificationModel
                tmpClassification.IssueClassification = System.Guid.Empty
                tmpClassification.IssueClassificationDsc = "Not Classified"
                ' The extra entry wraps a newly built model in a view model, so it is not read
                ' from the available classifications.
                m_IssueClassificationList.Add(New LKIssueClassificationViewModel With {.LKBaseModel = tmpClassification})
            End If
            Return m_IssueClassificationList
        End Get
    End Property

    Public Property ExpanderOpen() As Boolean
        Get
            Return m_ExpanderOpen
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ExpanderOpen, value) Then
                RaisePropertyChanged("ExpanderOpen")
            End If
        End Set
    End Property


    Public Property IncludeClosedIssues_Checked() As Boolean
        Get
            Return m_IncludeClosedIssues_Checked
        End Get
        Set(ByVal value As Boolean)
            ' SearchByIssueNo_Checked also sets this to True, which reloads the list from this
            ' setter.
            If ChangePropertyValue(m_IncludeClosedIssues_Checked, value) Then
                RaisePropertyChanged("IncludeClosedIssues_Checked")
                RefreshCollectionList(SetCurrentRecordEnum.None)
            End If
        End Set
    End Property
    Public ReadOnly Property IncludeClosedIssues_Visible As Boolean
        Get
            Return SelectedStatus.Key = ""
        End Get
    End Property

    Public Property ToolBarItem() As ToolBarItem
        Get
            Return m_ToolBarItem
        End Get
        Set(ByVal value As ToolBarItem)
            If ChangePropertyValue(m_ToolBarItem, value) Then
                RaisePropertyChanged("ToolBarItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An embedded image resource with the Xperios logo
    ''' </summary>
    ''' <value>
    ''' The ensemble small.
    ''' </value>
    Public ReadOnly Property EnsembleImageStream As Stream
        Get
            ' The resource name is the assembly's simple name followed by the image file name.
            ' GetManifestResourceStream returns a fresh stream on each read, which the caller
            ' should dispose.
            Return Me.Assembly.GetManifestResourceStream(Me.Assembly.GetName.Name & ".Xperios.png")
        End Get
    End Property
    ''' <summary>
    ''' An embedded image resource with the Tortenix logo
    ''' </summary>
    ''' <value>
    ''' The tortenix stream.
    ''' </value>
    Public ReadOnly Property TortenixImageStream As Stream
        Get
            ' Same naming rule with ".Tortenix.png". Returns Nothing when the resource is
            ' missing, and a new stream on each read.
            Return Me.Assembly.GetManifestResourceStream(Me.Assembly.GetName.Name & ".Tortenix.png")
        End Get
    End Property


    Public ReadOnly Property ProductVersion() As String
        Get
            ' Version comes from the assembly that runs this code (GetExecutingAssembly), not from
            ' Me.Assembly used for the images. The result has the form "<localized word> :
            ' major.minor.build.revision".
            Return XperiosLanguage.GetLanguageString("Version", "Version") & " : " & Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        End Get

    End Property


    Public ReadOnly Property Copyright() As String
        Get
            ' The year is read from the clock each time, so the text follows the current year
            ' without any stored value.
            Return XperiosLanguage.GetLanguageString("Copyright", "Copyright") & " " & Date.Now.Year & " Tortenix Limited"
        End Get
    End Property


    Public ReadOnly Property RightsReserved() As String
        Get
            Return XperiosLanguage.GetLanguageString("RightsReserved", "All rights reserved. Use is subject to Licence terms")
        End Get
    End Property

    Public ReadOnly Property AboutMoreInformation() As String
        Get
            Return XperiosLanguage.GetLanguageString("AboutMoreInformationXperios", "For information about Tortenix Xperios technology and explore our great range of modules visit") & " www.tortenix.com"
        End Get
    End Property


#Region "Assistance Manager Issue Stages"

    ''' <summary>
    ''' Each label getter calls GetLanguageString with a key and an English text on every read;
    ''' nothing is cached in this class.
    ''' </summary>
    Public ReadOnly Property Update_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Update_Label", "Update Event")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_Update As Boolean
        Get
            ' The Update stage is offered in every state and mode.
            Return True
        End Get
    End Property
    Public ReadOnly Property UpdateStage_ToolTip() As String
        Get
            ' Both branches pass the same key and differ only in the English text, which follows
            ' whether OperationMode is AssistanceManager.
            If OperationMode <> TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
                Return XperiosLanguage.GetLanguageString("UpdateStage_ToolTip", "Adds Event detail and sends Issue back to Help Desk")
            Else
                Return XperiosLanguage.GetLanguageString("UpdateStage_ToolTip", "Adds Event detail and sends Issue back to User")
            End If
        End Get
    End Property


    Public ReadOnly Property Open_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Open_Label", "Open")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_Open As Boolean
        Get
            ' Open is offered only when there is a current issue whose status code is "C"; with no
            ' current issue it is hidden.
            Return CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.IssueStatus = "C"
        End Get
    End Property
    Public ReadOnly Property OpenStage_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("OpenStage_ToolTip", "Re-opens the issue and adds the Event detail, sending Issue back to Help Desk")
        End Get
    End Property


    Public ReadOnly Property Resolved_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Resolved_Label", "Resolved")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_Resolved As Boolean
        Get
            ' The complement of the Open test: a current issue with any other status code. With no
            ' current issue, both Open and Resolved are hidden.
            Return CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.IssueStatus <> "C"
        End Get
    End Property
    Public ReadOnly Property Resolved_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("Resolved_ToolTip", "Marks the Issue as Resolved and adds any Event detail, sending to Resolved Issue list")
        End Get
    End Property

    Public ReadOnly Property AwaitingUpdate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AwaitingUpdate_Label", "Awaiting Software Update")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_AwaitingUpdate As Boolean
        Get
            ' Awaiting Update and In Development depend only on ShowXperiosManagerOptions, not on
            ' the current issue.
            Return ShowXperiosManagerOptions
        End Get
    End Property
    Public ReadOnly Property AwaitingUpdateStage_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("AwaitingUpdateStage_ToolTip", "Marks the Issue as Awaiting Release and adds any Event detail, sending to Awaiting Software Release Issue list")
        End Get
    End Property


    Public ReadOnly Property FeatureRequest_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("FeatureRequest_Label", "Feature Request")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_FetureRequest As Boolean
        Get
            ' Feature Request needs all three: a current issue, a status code other than "C" and
            ' the manager options flag.
            Return CurrentListViewModel IsNot Nothing AndAlso
                CurrentListViewModel.IssueStatus <> "C" AndAlso
                ShowXperiosManagerOptions
        End Get
    End Property
    Public ReadOnly Property FeatureRequestStage_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("FeatureRequestStage_ToolTip", "Marks the Issue as Awaiting Release and adds any Event detail, sending to Awaiting Software Release Issue list")
        End Get
    End Property

    Public ReadOnly Property InDevelopment_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InDevelopment_Label", "In Development")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_InDevelopment As Boolean
        Get
            Return ShowXperiosManagerOptions
        End Get
    End Property
    Public ReadOnly Property InDevelopmentStage_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("InDevelopmentStage_ToolTip", "Marks the Issue in Development and adds any Event detail, sending to the In Development Issue list")
        End Get
    End Property


    Public ReadOnly Property PrivateNote_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("PrivateNote_Label", "Private Note")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_PrivateNote As Boolean
        Get
            ' The Private Note stage follows ShowAssistanceManagerOptions, while the Shared Note
            ' stage below is always offered.
            Return ShowAssistanceManagerOptions
        End Get
    End Property
    Public ReadOnly Property PrivateNoteStage_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("PrivateNoteStage_ToolTip", "Adds a Private note to the Issue which only the Help Desk will see.  The status of the Issues remains the same")
        End Get
    End Property

    Public ReadOnly Property SharedNote_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SharedNote_Label", "Shared Note")
        End Get
    End Property
    Public ReadOnly Property ShowIssueStage_SharedNote As Boolean
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property SharedNoteStage_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("SharedNoteStage_ToolTip", "Adds a Shared note to the Issue which the Help Desk and User will see.  The status of the Issues remains the same")
        End Get
    End Property

#End Region
#Region "ChatGPT"
    ''' <summary>
    ''' Holds the text of the prompt; the chat session collections below store the results.
    ''' </summary>
    Public Property AIPrompt As String
        Get
            Return m_AIPrompt
        End Get
        Set(value As String)
            If ChangePropertyValue(m_AIPrompt, value) Then
                RaisePropertyChanged("AIPrompt")
            End If
        End Set
    End Property


    ''' <summary>
    ''' A set of single AI instances
    ''' </summary>
    ''' <value>
    ''' The chat session items.
    ''' </value>
    Public Property ChatSessionItems As ObservableCollection(Of OpenAIViewModel.ChatSessionItemViewModel)
        Get
            ' Replacing the collection notifies; item changes rely on the ObservableCollection's
            ' own events.
            Return m_ChatSessionItems
        End Get
        Set(value As ObservableCollection(Of OpenAIViewModel.ChatSessionItemViewModel))
            If ChangePropertyValue(m_ChatSessionItems, value) Then
                RaisePropertyChanged("ChatSessionItems")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used to store a set of single AI instances
    ''' </summary>
    ''' <value>
    ''' The chat session item.
    ''' </value>
    Public Property ChatSessionItem As OpenAIViewModel.ChatSessionItemViewModel
        Get
            Return m_ChatSessionItem
        End Get
        Set(value As OpenAIViewModel.ChatSessionItemViewModel)
            If ChangePropertyValue(m_ChatSessionItem, value) Then
                RaisePropertyChanged("ChatSessionItem")
            End If
        End Set
    End Property

#End Region

#Region "XperiosSupport"


    Public ReadOnly Property AssistanceManager_Label() As String
        Get
            ' Any mode other than AssistanceDesk gets the issues-manager key; AssistanceDesk uses
            ' a different key and English text.
            If OperationMode <> TortenixEnums.AssistanceOperationModeEnum.AssistanceDesk Then
                Return XperiosLanguage.GetLanguageString("AssistanceManager_Label", "Issues Manager")
            Else
                Return XperiosLanguage.GetLanguageString("XperiosSupportIssues_Label", "Xperios Support Issues")
            End If
        End Get
    End Property

    Public ReadOnly Property HaveyouTried_Label() As String
        Get
            ' The labels from here on do plain key lookups with no branching and no dependence on
            ' view state.
            Return XperiosLanguage.GetLanguageString("HaveyouTried_Label", "Have you tried one of these?")
        End Get
    End Property
    Public ReadOnly Property GetStarted_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("GetStarted_Label", "Get Started")
        End Get
    End Property
    Public ReadOnly Property LearnEnsemble_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("LearnXperios_Label", "Learn about Xperios most used features")
        End Get
    End Property
    Public ReadOnly Property Documentation_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Documentation_Label", "Documentation")
        End Get
    End Property
    Public ReadOnly Property EnsembleTutorials_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("XperiosTutorials_Label", "Xperios tutorials and how-to articles")
        End Get
    End Property
    Public ReadOnly Property KnowledgeBase_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("KnowledgeBase_Label", "Knowledge Base")
        End Get
    End Property
    Public ReadOnly Property Query_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Query_Label", "Query the knowledge base for answers to your questions")
        End Get
    End Property
    Public ReadOnly Property Search_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Search_Label", "Search")
        End Get
    End Property
    Public ReadOnly Property EnsembleNews_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("XperiosNews_Label", "Xperios News")
        End Get
    End Property
    Public ReadOnly Property LatestNews_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("XperiosLatestNews_Label", "Get the latest news from Tortenix about the development of Xperios")
        End Get
    End Property
    Public ReadOnly Property EnsembleForums_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("XperiosForums_Label", "Xperios Forums")
        End Get
    End Property
    Public ReadOnly Property InfoandDiscus_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InfoandDiscus_Label", "Information and discussion by Tortenix and the community")
        End Get
    End Property
    Public ReadOnly Property TortenixSupport_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("TortenixSupport_Label", "@TortenixSupport")
        End Get
    End Property
    Public ReadOnly Property QuickConnect_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("QuickConnect_Label", "Quickly connect with problem solving experts")
        End Get
    End Property
    Public ReadOnly Property Currentsupportrequest_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Currentsupportrequest_Label", "Current support request")
        End Get
    End Property
    Public ReadOnly Property NewSupportRequest_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("NewSupportRequest_Label", "New Support Request")
        End Get
    End Property
    Public ReadOnly Property AllSupportRequest_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AllSupportRequest_Label", "See all Support Request")
        End Get
    End Property
    Public ReadOnly Property RefNo_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefNo_Label", "Ref No")
        End Get
    End Property
    Public ReadOnly Property Rating_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("Rating", "Rating")
        End Get
    End Property
    Public ReadOnly Property PrivateAPIServices_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("PrivateAPIServices_Label", "Private API Services")
        End Get
    End Property
    Public ReadOnly Property NoIssue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("NoIssue_Label", "There are currently no reported issues")
        End Get
    End Property
    Public ReadOnly Property PublicAPIServices_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("PublicAPIServices_Label", "Public API Services")
        End Get
    End Property
    Public ReadOnly Property DataCentres_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("DataCentres_Label", "Data Centres")
        End Get
    End Property
    Public ReadOnly Property MailServices_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("MailServices_Label", "Mail Services")
        End Get
    End Property
    Public ReadOnly Property SMSServices_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SMSServices_Label", "SMS Services")
        End Get
    End Property
    Public ReadOnly Property ServiceIssues_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ServiceIssues_Label", "Service Issues")
        End Get
    End Property
    Public ReadOnly Property Expected_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Expected_Label", "Expected")
        End Get
    End Property
    Public ReadOnly Property Analytics_Label() As String
        Get
            ' The key and the English text are separate arguments, so a translation can say
            ' something other than the English text.
            Return XperiosLanguage.GetLanguageString("Analytics_Label", "Analytics (Last 12 Months Issues)")
        End Get
    End Property
    Public ReadOnly Property IssuesbyClassification_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IssuesbyClassification_Label", "Issues by Classification")
        End Get
    End Property
    Public ReadOnly Property IssuesbyUser_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IssuesbyUser_Label", "Issues by User")
        End Get
    End Property
    Public ReadOnly Property AveRatingPerUser_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AveRatingPerUser_Label", "Ave Rating Per User")
        End Get
    End Property
    Public Property NoRatingsMessage_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("NoRatingsMessage_Label", "No Ratings to show")
        End Get

        Set(value As String)
        End Set
    End Property

    Public ReadOnly Property IssuesCategoryUser_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IssuesCategoryUser_Label", "Issues by Category per User")
        End Get
    End Property

    Public ReadOnly Property IssuesTopicArea_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IssuesTopicArea_Label", "Issues by Topic Area")
        End Get
    End Property

    Public ReadOnly Property NewsChannelFeeds_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("NewsChannelFeeds_Label", "A set of News Channel feeds - coming soon")
        End Get
    End Property
    Public ReadOnly Property RelatedForums_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RelatedForums_Label", "A set of related Forums - coming soon")
        End Get
    End Property


    ''' <summary>
    ''' Last label of the group; like the others, a changed language shows only when a binding reads
    ''' the property again.
    ''' </summary>
    Public ReadOnly Property SupportRequestDetail_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SupportRequestDetail_Label", "Support Request Detail")
        End Get
    End Property
#End Region
End Class
