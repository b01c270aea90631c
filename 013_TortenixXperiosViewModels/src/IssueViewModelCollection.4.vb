Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client.WebClientSN


Partial Public Class IssueViewModelCollection


#Region "Properties"

#Region "Get Language String"
    ''' <summary>
    ''' Each caption is looked up again on every read, passing a language key and English text.
    ''' The key, not the property name, is what the lookup uses, so renaming a property leaves
    ''' its text unchanged.
    ''' </summary>
    Public ReadOnly Property Createdon_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Createdon_Label", "Created on")
        End Get
    End Property
    Public ReadOnly Property Createdby_Label As String
        Get
            ' The key here is CreatedBy, which differs from the property name.
            Return XperiosLanguage.GetLanguageString("CreatedBy", "Created by")
        End Get
    End Property
    Public ReadOnly Property ResolvedDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
        End Get
    End Property
    Public ReadOnly Property Rating_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Rating", "Rating")
        End Get
    End Property
    Public ReadOnly Property Previous_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Previous_ToolTip", "Previous")
        End Get
    End Property
    Public ReadOnly Property Next_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Next_ToolTip", "Next")
        End Get
    End Property
    Public ReadOnly Property Expand_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Expand_ToolTip", "Expand")
        End Get
    End Property
    Public ReadOnly Property Collapse_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Collapse_ToolTip", "Collapse")
        End Get
    End Property
    Public ReadOnly Property AboutEnsemble_Label As String
        Get
            ' Reads the AboutXperios_Label key, not a key matching this property name.
            Return XperiosLanguage.GetLanguageString("AboutXperios_Label", "About Tortenix Xperios")
        End Get
    End Property
    Public ReadOnly Property TortenixLtd_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TortenixLtd_Label", "Tortenix Ltd")
        End Get
    End Property
    Public ReadOnly Property HelpandSupport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("HelpandSupport_Label", "Help + Support")
        End Get
    End Property
    Public ReadOnly Property SupportOptions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SupportOptions_Label", "Support Options")
        End Get
    End Property
    Public ReadOnly Property ServiceHealth_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ServiceHealth_Label", "Service Health")
        End Get
    End Property
    Public ReadOnly Property ServiceAnalytics_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ServiceAnalytics_Label", "Service Analytics")
        End Get
    End Property
    Public ReadOnly Property WithHelpDesk_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("WithHelpDesk_Label", "With help desk")
        End Get
    End Property

    Public ReadOnly Property WithYoutheUser_Label As String
        Get
            ' Reads the WithUser_Label key, which differs from the property name.
            Return XperiosLanguage.GetLanguageString("WithUser_Label", "With You the User")
        End Get
    End Property

    Public ReadOnly Property ManagerWithYoutheUser_Label As String
        Get
            ' Reads the ManagerWithUser_Label key, which differs from the property name.
            Return XperiosLanguage.GetLanguageString("ManagerWithUser_Label", "With the User")
        End Get
    End Property

    Public ReadOnly Property ResolvedawaitingClose_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ResolvedawaitingClose_Label", "Resolved awaiting Close")
        End Get
    End Property
    Public ReadOnly Property ConsultationRequired_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ConsultationRequired_Label", "Consultation Required")
        End Get
    End Property
    Public ReadOnly Property AwaitingDevelopment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AwaitingDevelopment_Label", "Awaiting Development")
        End Get
    End Property
    Public ReadOnly Property FeatureRequests_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FeatureRequests_Label", "Feature Requests")
        End Get
    End Property
    Public ReadOnly Property MostAffectedArea_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MostAffectedArea_Label", "Most Affected Area")
        End Get
    End Property
    Public ReadOnly Property AwaitingSoftwareRelease_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AwaitingSoftwareRelease_Label", "Awaiting Release")
        End Get
    End Property
    Public ReadOnly Property Community_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Community_Label", "Community")
        End Get
    End Property
    Public ReadOnly Property Tweet_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Tweet_Label", "Tweet @TortenixSupport")
        End Get
    End Property
    Public ReadOnly Property NewIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NewIssue_Label", "New Issue")
        End Get
    End Property
    Public ReadOnly Property Summary_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Summary", "Summary")
        End Get
    End Property
    Public ReadOnly Property Created_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Created_Label", "Created")
        End Get
    End Property
    Public ReadOnly Property Updated_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Updated_Label", "Updated")
        End Get
    End Property
    Public ReadOnly Property Severity_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Severity_Label", "Severity")
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property AllocatedTo_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllocatedTo_Label", "Allocated To")
        End Get
    End Property
    Public ReadOnly Property NewSupportRequestMessage_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NewSupportRequestMessage_Label", "Create a new support request to get assistance with using any aspects of the system.")
        End Get
    End Property
    Public ReadOnly Property SystemArea_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SystemArea_ToolTip", "Select the area of the system this issue relates to")
        End Get
    End Property
    Public ReadOnly Property Solutions_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Solutions_Header", "Solutions")
        End Get
    End Property
    Public ReadOnly Property Issue_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Issue_Header", "Issue")
        End Get
    End Property
    Public ReadOnly Property WantASolution_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("WantASolution_Label", "Get a solution now")
        End Get
    End Property
    Public ReadOnly Property LookThroughSolutions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LookThroughSolutions_Label", "Ask our online solution service for some help")
        End Get
    End Property
    Public ReadOnly Property Details_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Details_Header", "Details")
        End Get
    End Property
    Public ReadOnly Property ProvideDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ProvideDetails_Label", "Please provide details about your issue")
        End Get
    End Property
    Public ReadOnly Property DescribeIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DescribeIssue_Label", "Describe your issue, providing as much detail as possible")
        End Get
    End Property
    Public ReadOnly Property IssueSeverity_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
        End Get
    End Property
    Public ReadOnly Property Severity_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Severity_ToolTip", "Select the severity of this issue")
        End Get
    End Property
    Public ReadOnly Property DropFiles_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DropFiles_Label", "Drop your files here")
        End Get
    End Property
    Public ReadOnly Property DroppedItems_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DroppedItems_Label", "Dropped Items")
        End Get
    End Property
    Public ReadOnly Property PastedItems_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PastedItems_Label", "Pasted Items")
        End Get
    End Property
    Public ReadOnly Property ReviewCreate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ReviewCreate_Label", "Review + Create")
        End Get
    End Property
    Public ReadOnly Property ReviewIssue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ReviewIssue_Label", "Please review these details about your issue")
        End Get
    End Property
    Public ReadOnly Property Presscreate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PressCreate_Label", "Press the Create button to save details of your issue.  The Tortenix Support team will be notified of your issue and will get back to you shortly")
        End Get
    End Property
    Public ReadOnly Property IssueArea_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
        End Get
    End Property
    Public ReadOnly Property IssueDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IssueDetail_Label", "Issue Detail")
        End Get
    End Property
    Public ReadOnly Property UploadedFiles_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("UploadedFiles_Label", "Uploaded Files")
        End Get
    End Property
    Public ReadOnly Property RaiseIssuePage_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RaiseIssuePage", "Raise Issue")
        End Get
    End Property
    Public ReadOnly Property RaiseIssuePage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RaiseIssuePage_ToolTip", "Start Raise Issue process")
        End Get
    End Property
    Public ReadOnly Property QuitPage_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("QuitPage", "Quit")
        End Get
    End Property
    Public ReadOnly Property QuitPage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("QuitPage_ToolTip", "Quit the add issue process")
        End Get
    End Property
    Public ReadOnly Property NextPage_Label As String
        Get
            ' The arrows are appended outside the lookup, so they appear in every language and
            ' are not part of the translated text.
            Return XperiosLanguage.GetLanguageString("NextPage", "Next Page") + ">>"
        End Get
    End Property
    Public ReadOnly Property NextPage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("NextPage_ToolTip", "Move to next page")
        End Get
    End Property
    Public ReadOnly Property PreviousPage_Label As String
        Get
            ' The arrows are prefixed outside the lookup, so every language shows them before
            ' the translated text.
            Return "<<" + XperiosLanguage.GetLanguageString("PreviousPage_Label", "Previous Page")
        End Get
    End Property
    Public ReadOnly Property PreviousPage_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("PreviousPage_ToolTip", "Move to previous page")
        End Get
    End Property
    Public ReadOnly Property Paste_Label As String
        Get
            ' This label reads the Paste_ToolTip key, while the tooltip below reads
            ' PasteIssue_ToolTip.
            Return XperiosLanguage.GetLanguageString("Paste_ToolTip", "Paste")
        End Get
    End Property
    Public ReadOnly Property Paste_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("PasteIssue_ToolTip", "Paste the contents of your clipboard to this issue")
        End Get
    End Property
    Public ReadOnly Property Create_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Create_ToolTip", "Create and Save this Issue")
        End Get
    End Property
    Public ReadOnly Property Create_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Create_Label", "Create")
        End Get
    End Property
    Public ReadOnly Property EventDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EventDetail_Label", "Event Detail")
        End Get
    End Property
    Public ReadOnly Property Cancel_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Cancel_Label", "Cancel")
        End Get
    End Property
    Public ReadOnly Property CancelNewEvent_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("CancelNewEvent_ToolTip", "Go back to Issue Detail page")
        End Get
    End Property
    Public ReadOnly Property CreateEvent_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("CreateEvent_ToolTip", "Create and Save this Event")
        End Get
    End Property
    Public ReadOnly Property NewEventPaste_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("NewEventPaste_ToolTip", "Paste the contents of your clipboard to this Event")
        End Get
    End Property
    Public ReadOnly Property IssueSummary_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
        End Get
    End Property
    Public ReadOnly Property ChangeStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ChangeStatus_Label", "Change Issue Status")
        End Get
    End Property
    Public ReadOnly Property Assigned_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Assigned_Label", "Assigned to Team")
        End Get
    End Property
    Public ReadOnly Property OpenAttachment_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("OpenAttachment_ToolTip", "Open File Attachment")
        End Get
    End Property
    Public ReadOnly Property ShowImage_ToolTip As String
        Get
            ' The tooltip names the action the button will take: Show while the image is
            ' hidden, Hide while it is shown. It is computed on each read, so it only changes
            ' on screen when the binding reads it again after ClipboardImage_Visible changes.
            If ClipboardImage_Visible = False Then
                Return XperiosLanguage.GetLanguageString("ShowImage_ToolTip", "Show Attachment Image")
            Else
                Return XperiosLanguage.GetLanguageString("HideImage_ToolTip", "Hide Attachment Image")
            End If
        End Get
    End Property
    Public ReadOnly Property DeleteAttachment_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DeleteAttachment_ToolTip", "Delete Selected Attachment")
        End Get
    End Property
    Public ReadOnly Property OpenAttachment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Open", "Open")
        End Get
    End Property
    Public ReadOnly Property DeleteAttachment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Delete", "Delete")
        End Get
    End Property
    Public ReadOnly Property ShowImage_Label As String
        Get
            ' Follows the same rule as ShowImage_ToolTip: the caption offers Show while the
            ' image is hidden and Hide while it is visible.
            If ClipboardImage_Visible = False Then
                Return XperiosLanguage.GetLanguageString("ShowImage_Label", "Show Image")
            Else
                Return XperiosLanguage.GetLanguageString("HideImage_Label", "Hide Image")
            End If
        End Get
    End Property
    Public ReadOnly Property AddPrivateNote_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddPrivateNote_Label", "Add Private Note")
        End Get
    End Property
    Public ReadOnly Property AdditionalFilters_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AdditionalFilters_Label", "Additional Filters")
        End Get
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Area_Label", "Area")
        End Get
    End Property
    Public ReadOnly Property Allocation_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Allocation_Label", "Allocation")
        End Get
    End Property
    Public ReadOnly Property Unallocated_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Unallocated", "Unallocated")
        End Get
    End Property
    Public ReadOnly Property Classification_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Classification_Label", "Classification")
        End Get
    End Property
    Public ReadOnly Property Customer_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Customer", "Customer")
        End Get
    End Property
    Public ReadOnly Property RaisedByName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
        End Get
    End Property
    Public ReadOnly Property IncludeClosedIssues_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeClosedIssues_Label", "Include Closed Issues")
        End Get
    End Property
    Public ReadOnly Property StatsPeriod_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StatsPeriod_Label", "Stats Period")
        End Get
    End Property
    Public ReadOnly Property ChooseCustomeDates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ChooseCustomeDates_Label", "Select Custom Date Range")
        End Get
    End Property
    Public ReadOnly Property DateRangeStart_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DateRangeStart_Label", "Date Range Start")
        End Get
    End Property
    Public ReadOnly Property DateRangeEnd_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DateRangeEnd_Label", "Date Range End")
        End Get
    End Property
    Public ReadOnly Property IssuesTimeLine_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IssuesTimeLine_Label", "Issue Time Line")
        End Get
    End Property

    Public ReadOnly Property SearchIssueNo_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SearchIssueNo_Label", "Search by Issue No")
        End Get
    End Property

#End Region

#End Region

#Region "Base Class Overrides"
    Public Overrides Sub ContainerClosing()
        InView = False
        ' IsPopout is cleared before the toolbar refresh so that the ExitWindow tool, whose
        ' visibility follows IsPopout in ShowToolBarTool, is hidden by that refresh.
        DisplayContainerViewModel.IsPopout = False
        ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "ExitWindow"
                ' Returns Nothing when no display container is set, rather than falling
                ' through to the base class. Every other key defers to the base class.
                Return DisplayContainerViewModel?.IsPopout
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select

    End Function

#End Region

#Region "Commands"

    Public ReadOnly Property EventCommandCommand As Object
        Get

            ' The command is built on first read and cached. Later reads return the same
            ' instance.
            If m_EventCommandCommand Is Nothing Then
                Dim itm As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_EventCommandCommand = itm.CreateCommandInstance(AddressOf EventCommandCommandExecute, AddressOf EventCommandCommandCanExecute)

            End If
            Return m_EventCommandCommand
        End Get
    End Property

    ''' <summary>
    ''' Always enabled. The string parameter alone decides what Execute does.
    ''' </summary>
    Private Function EventCommandCommandCanExecute() As Boolean
        Return True
    End Function

    Private Sub EventCommandCommandExecute(Param As String)
        Select Case Param
            Case "NewEventPaste"
                ' Only image and file clipboard contents are accepted for a new event.
                ' Anything else shows the error message and leaves NewEventPasteList
                ' unchanged.
                Dim cli = Bootstrapper.PlatformHelper.ClipboardGet
                Select Case cli.ClipboardObjectType
                    Case ClipboardContent.ClipboardObjectTypeEnum.Image, ClipboardContent.ClipboardObjectTypeEnum.File
                        NewEventPasteList.Add(cli)
                    Case Else
                        DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("PasteErrorMessage", "File type not accepted. Only files and images are accepted when pasting."), True)
                End Select
            Case Else
                Task.Run(
                    Async Function()
                        Select Case Param
                        End Select

                    End Function)
        End Select
    End Sub

#End Region

#Region "Constructor"
    Public Sub New(RootViewModel As IUpdateableViewModel, OperationMode As TortenixEnums.AssistanceOperationModeEnum)
        SetRootViewModel(RootViewModel)
        ' OperationMode must be assigned before UseMaster is derived from it below.
        Me.OperationMode = OperationMode
        ComplexViewModel = False

        ' UseMaster is True only in AssistanceRequired mode, the same mode
        ' UpdateSupportIconIssueCnt treats as the user side.
        UseMaster = Me.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired

    End Sub

#End Region

#Region " Associated Methods "

    ''' <summary>
    ''' Recounts every tile from VmList on each call and carries nothing over from a previous
    ''' run. An empty list sets all sixteen counts to zero.
    ''' </summary>
    Public Sub CalculateTileStatistics()

        Dim noIssuesWithUser As Integer = 0
        Dim cntIssuesWithHelpDesk As Integer = 0
        Dim noOfIssuesNominateFeatureRequests As Integer = 0
        Dim cntIssuesAssigned As Integer = 0
        Dim cntAwaitingSoftwareRelease As Integer = 0
        Dim cntAwaitingDevelopment As Integer = 0
        Dim cntInDevelopment As Integer = 0
        Dim cntConsultationRequired As Integer = 0
        Dim cntIssuesWithUserUnread As Integer = 0
        Dim cntIssuesWithHelpDeskUnread As Integer = 0
        Dim noOfIssuesNominateFeatureRequestUnread As Integer = 0
        Dim cntIssuesAssignedUnread As Integer = 0
        Dim cntAwaitingSoftwareReleaseUnread As Integer = 0
        Dim cntAwaitingDevelopmentUnread As Integer = 0
        Dim cntConsultationRequiredUnread As Integer = 0
        Dim cntInDevelopmentUnread As Integer = 0

        Dim EffectedAreaList As New List(Of EffectedArea)


        For Each ivm In VmList
            ' Statuses not listed here, such as C, add to no tile. R is grouped with U, so
            ' both count as with the user.
            Select Case ivm.IssueStatus
                Case "U", "R"
                    noIssuesWithUser += 1
                    ' Each unread total is a subset of its status total, driven by the
                    ' IssueReadRequired flag that UpdateSupportIconIssueCnt also sets.
                    If ivm.IssueReadRequired Then
                        cntIssuesWithUserUnread += 1
                    End If

                Case "H"
                    cntIssuesWithHelpDesk += 1
                    If ivm.IssueReadRequired Then
                        cntIssuesWithHelpDeskUnread += 1
                    End If

                Case "F"
                    noOfIssuesNominateFeatureRequests += 1
                    If ivm.IssueReadRequired Then
                        noOfIssuesNominateFeatureRequestUnread += 1
                    End If

                Case "T"
                    cntIssuesAssigned += 1
                    If ivm.IssueReadRequired Then
                        cntIssuesAssignedUnread += 1
                    End If
                Case "A"
                    cntAwaitingSoftwareRelease += 1
                    If ivm.IssueReadRequired Then
                        cntAwaitingSoftwareReleaseUnread += 1
                    End If
                Case "W"
                    cntAwaitingDevelopment += 1
                    If ivm.IssueReadRequired Then
                        cntAwaitingDevelopmentUnread += 1
                    End If
                Case "D"
                    cntInDevelopment += 1
                    If ivm.IssueReadRequired Then
                        cntInDevelopmentUnread += 1
                    End If
                Case "N"
                    cntConsultationRequired += 1
                    If ivm.IssueReadRequired Then
                        cntConsultationRequiredUnread += 1
                    End If
            End Select

            Dim Exists As Boolean = False
            ' Areas are matched by AreaID. The Area description kept is the one from the issue
            ' that first added the entry.
            For Each item In EffectedAreaList
                If item.AreaID = ivm.IssueArea Then
                    item.Count += 1
                    Exists = True
                    Exit For
                End If
            Next
            'Only include show icon of most afffected area unless they have been closed
            If Not ivm.IssueStatus = "C" AndAlso Not ivm.IssueStatus = "R" Then
                ' Issues in C or R status never create a new area entry, but the increment
                ' above still runs for them once the area is listed.
                If Not Exists Then
                    EffectedAreaList.Add(New EffectedArea With {.AreaID = ivm.IssueArea, .Area = ivm.IssueAreaDsc, .Count = 1})
                End If
            End If

        Next

        ' Tile properties are written once after the loop rather than incremented per issue,
        ' so each is set exactly once per call.
        NoOfIssuesWithUser = noIssuesWithUser
        NoOfIssuesWithHelpDesk = cntIssuesWithHelpDesk
        NoOfFeatureRequests = noOfIssuesNominateFeatureRequests
        NoOfIssuesAssigned = cntIssuesAssigned
        NoAwaitingSoftwareRelease = cntAwaitingSoftwareRelease
        NoAwaitingDevelopment = cntAwaitingDevelopment
        NoInDevelopment = cntInDevelopment
        NoOfConsultationRequired = cntConsultationRequired

        NoOfIssuesWithUserUnread = cntIssuesWithUserUnread
        NoOfIssuesWithHelpDeskUnread = cntIssuesWithHelpDeskUnread
        NoOfFeatureRequestsUnread = noOfIssuesNominateFeatureRequestUnread
        NoOfIssuesAssignedUnread = cntIssuesAssignedUnread
        NoAwaitingSoftwareReleaseUnread = cntAwaitingSoftwareReleaseUnread
        NoAwaitingDevelopmentUnread = cntAwaitingDevelopmentUnread
        NoInDevelopmentUnread = cntInDevelopmentUnread
        NoOfConsultationRequiredUnread = cntConsultationRequiredUnread

    End Sub

#Region "Drop Content"

    Private Function DropCommandCanExecute() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Each dropped path is added separately, in the order the drop supplies them.
    ''' </summary>
    Private Sub DropCommandExecute(TortenixDropEventArgs As TortenixDropEventArgs)
        For Each FileName In TortenixDropEventArgs.DroppedFiles
            ' Any option other than NewIssue sends dropped files to the new event list. The
            ' target is chosen per file from SelectedOptionIndex.
            If SelectedOptionIndex = SelectedOptionEnum.NewIssue Then
                UploadFileList.Add(FileName)
            Else
                NewEventUploadFileList.Add(FileName)
            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Sets Support icon to display number of unread updates to issue.  To focus on updates since support icon was last clicked
    ''' </summary>
    ''' <param name="IssueViewModel"></param>
    ''' <returns>Return True when number of unread messages is incremented</returns>
    Private Function UpdateSupportIconIssueCnt(IssueViewModel As IssueViewModel) As Boolean
        Dim retval As Boolean = False

        ' The two modes are checked against separate last-read times, LastReadIssues and
        ' LastReadSupportIssues, so each side's badge counts only updates since that side's
        ' own last read.
        If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired Then
            'only check last read issues if you are tasking and issues where you are tasking
            Dim IssueUpdateSinceUserReadIssues As Boolean? = If(XperiosViewModel.CurrentUserModel.LastReadIssues IsNot Nothing, IssueViewModel.LastUpdateDateTime > XperiosViewModel.CurrentUserModel.LastReadIssues, True)
            ' An issue already flagged as needing a read is excluded. Each issue therefore
            ' raises the badge at most once until IssueReadRequired is set back to False.
            Dim IncUnreadCnt As Boolean? = IssueUpdateSinceUserReadIssues AndAlso Not IssueViewModel.IssueReadRequired
            ' An issue adds to the badge only when IncUnreadCnt is definitely True and its
            ' status is A, D, F or U. Because of the IsNot Nothing test, an unknown comparison
            ' result never counts, whatever the Is Nothing branch yields.
            If (IncUnreadCnt Is Nothing OrElse IncUnreadCnt) AndAlso ("ADFU".Contains(IssueViewModel.IssueStatus) AndAlso IncUnreadCnt IsNot Nothing) Then
                retval = True
                ' Setting the flag here stops a later call from counting the same issue again.
                ' It also feeds the unread tile totals in CalculateTileStatistics.
                IssueViewModel.IssueReadRequired = True
                ' The badge text is either blank, which starts it at "1", or an integer string
                ' that is parsed and incremented, for example "4" becomes "5". Any other text
                ' makes CInt throw.
                ToolBarItem.ButtonCountInfo = If(ToolBarItem.ButtonCountInfo = "", "1", CStr(CInt(ToolBarItem.ButtonCountInfo) + 1))
            End If
        Else
            'only check last read support issues if you are the support team
            Dim IssueUpdateSinceUserReadSupportIssues As Boolean? = If(XperiosViewModel.CurrentUserModel.LastReadSupportIssues IsNot Nothing, IssueViewModel.LastUpdateDateTime > XperiosViewModel.CurrentUserModel.LastReadSupportIssues, True)
            Dim IncUnreadCnt As Boolean? = IssueUpdateSinceUserReadSupportIssues AndAlso Not IssueViewModel.IssueReadRequired
            If IncUnreadCnt Is Nothing OrElse IncUnreadCnt Then
                ' Support mode counts A, D, F, H and T. Issues with the help desk or assigned
                ' to a team raise the badge here, while U does not.
                If ("ADFHT".Contains(IssueViewModel.IssueStatus) AndAlso IncUnreadCnt IsNot Nothing) Then
                    retval = True
                    IssueViewModel.IssueReadRequired = True
                    ToolBarItem.ButtonCountInfo = If(ToolBarItem.ButtonCountInfo = "", "1", CStr(CInt(ToolBarItem.ButtonCountInfo) + 1))
                End If
            End If
        End If
        Return retval

    End Function

    ''' <summary>
    ''' Clears the four filter checkboxes and closes the expander that holds them.
    ''' </summary>
    Private Sub ResetFilters()
        AllocatedTo_Checked = False
        AreaFilter_Checked = False
        ClassificationFilter_Checked = False
        SearchByIssueNo_Checked = False
        ExpanderOpen = False
    End Sub

#End Region


End Class
