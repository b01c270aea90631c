' Holds the state and bindable surface of an issue-list view model: column captions, lookup lists,
' status and created-period filter choices, a maintenance indicator and the issue counters behind
' the summary tiles. Each caption first asks UserGetLabelDsc for an override and falls back to
' XperiosLanguage with an English default. Lookup lists are read from the parent view model by
' property name when IsDependancyViewModel is True, and from local fields otherwise. Counter
' setters notify their own name plus the description and tile-visibility names that depend on
' them. Setting InView to True stamps the user's last-read time, refreshes the list and
' recalculates tile statistics.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports HtmlAgilityPack
Imports Microsoft.CodeAnalysis.VisualBasic.Syntax
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports SkiaSharp
Imports VelneNor.SDK.Parameters.Get
Imports VelneNor.SDKCore

Partial Public Class IssueViewModelCollection
    Inherits ListBaseViewModelCollection(Of IssueViewModel)

    ''' <summary>
    ''' Initial flag values: known issues are not yet loaded, the filters count as set to the
    ''' summary, and the status filter is marked to be cleared.
    ''' </summary>
    Private KnownIssuesLoaded As Boolean = False
    Private LastNotificationSent As DateTime
    Public LoadingIssues As Boolean
    Protected Friend CustomerList As List(Of Tortenix.Xperios.Models.LKContactModel)
    Private CurrentFiltersSetToSummary As Boolean = True
    Private ClearStatusFilter As Boolean = True

    Private m_AllocatedToList As List(Of IssueViewModelCollection.AllocatedToMember)
    ''' <summary>
    ''' Created with the instance, so it is an empty list rather than Nothing until something
    ''' replaces it.
    ''' </summary>
    Private _LKIssueKnownViewModelList As New List(Of LKIssueKnownViewModel)
    Private m_NoOfIssuesAssigned As Integer
    Private m_NoAwaitingSoftwareRelease As Integer
    Private m_NoOfIssuesWithUserUnread As Integer
    Private m_NoOfIssuesWithHelpDeskUnread As Integer
    Private m_NoOfIssuesAssignedUnread As Integer
    Private m_NoInDevelopment As Integer
    Private m_NoInDevelopmentUnread As Integer
    Private m_NoAwaitingSoftwareReleaseUnread As Integer
    Private m_RatingByUser As List(Of ChartStringValuePair)
    Private m_NoOfIssuesByDate As List(Of IssueViewModelCollection.IssueDay)
    Private m_NoOfResolvedIssuesByDate As List(Of IssueViewModelCollection.IssueDay)
    Private m_NoOfUnResolvedIssuesByDate As List(Of IssueViewModelCollection.IssueDay)
    Private m_Assembly As System.Reflection.Assembly
    Private m_OperationMode As TortenixEnums.AssistanceOperationModeEnum
    Private m_SelectedStatus As KeyValuePair(Of String, String)
    Private m_SelectedCreatedPeriod As KeyValuePair(Of Integer, String)
    Private m_SelectedAssignedToMember As IssueViewModelCollection.AllocatedToMember
    Private m_IssueNoSearch As String
    Private m_IssueNoFilter As String
    Private m_SelectedOptionIndex As IssueViewModelCollection.SelectedOptionEnum
    Private m_PreviousSelectedOptionIndex As IssueViewModelCollection.SelectedOptionEnum
    Private m_SelectedLKIssueKnownViewModel As LKIssueKnownViewModel
    Private m_LibraryGetStartedViewModel As LibraryViewModel
    Private m_CustomDateRangeStart As DateTime
    Private m_CustomDateRangeEnd As DateTime
    Private m_CustomDateRange_Checked As Boolean
    Private _CDR_CStatsCalculated As Boolean
    Private m_FirstDate As DateTime
    Private m_SelectedStatsPeriodList As List(Of KeyValuePair(Of Integer, String))
    Private m_SelectedStatsPeriod As KeyValuePair(Of Integer, String)
    Private _DefaultSetOfPeriod As Boolean
    Private m_SelectedIssueID As System.Guid
    Private m_NewIssuePageNo As Integer = 0
    Private m_SelectedLKIssueSeverityViewModel As LKIssueSeverityViewModel
    Private m_SelectedLKIssueAreaViewModel As LKIssueAreaViewModel = Nothing
    Private m_IssueSummary As String = ""
    Private m_NoRatingsMessageVisible As Boolean
    Private SolutionQuestion As String
    Private m_QuerySolutionsList As List(Of Tortenix.Xperios.Models.QNAAnswer)
    Private m_IssueDetail As String
    Private m_ChangedIssueStatus_Checked As Boolean
    Private m_IssueStage As String
    Private m_NewEventDetail As String
    Private m_UploadFileList As ObservableCollection(Of String)
    Private m_PasteList As ObservableCollection(Of ClipboardContent)
    Private m_SelectedUploadFile As String
    Private m_SelectedClipboardContent As ClipboardContent
    Private m_NewEventShowClipboardContentImage As Boolean
    Private m_NewEventUploadFileList As ObservableCollection(Of String)
    Private m_NewEventPasteList As ObservableCollection(Of ClipboardContent)
    Private m_NewEventSelectedClipboardContent As ClipboardContent
    Private m_NewEventSelectedUploadFile As String
    Private m_NewEventNewEventShowClipboardContentImage As Boolean
    Private m_AllocationsLoaded As Boolean
    Private m_DropCommand As Object
    Private m_QueryQuestion As String
    Private m_PrivateNote_Checked As Boolean
    Private m_SelectedIssueClassificationLK As LKIssueClassificationViewModel
    Private m_SelectedIssueAreaLK As LKIssueAreaViewModel
    Private m_AreaFilter_Checked As Boolean
    Private m_AllocatedTo_Checked As Boolean
    Private m_SearchByIssueNo_Checked As Boolean
    Private m_ClassificationFilter_Checked As Boolean
    Private m_IssueClassificationList As List(Of LKIssueClassificationViewModel)
    Private m_ExpanderOpen As Boolean
    Private m_IncludeClosedIssues_Checked As Boolean
    Private m_ToolBarItem As ToolBarItem
    Private m_AIPrompt As String
    ''' <summary>
    ''' Created with the instance, so the chat items collection is never Nothing before first use
    ''' unless reassigned.
    ''' </summary>
    Private m_ChatSessionItems As New ObservableCollection(Of OpenAIViewModel.ChatSessionItemViewModel)
    Private m_ChatSessionItem As OpenAIViewModel.ChatSessionItemViewModel
    Private m_EventCommandCommand As Object

    ''' <summary>
    ''' Places the instance in the view-model tree before any initialisation runs.
    ''' IsDependancyViewModel defaults to True, and in that mode every lookup property below reads
    ''' through the parent instead of the local fields, so an instance that should own its lookups
    ''' must pass False.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        ' Call the base constructor so we can set up the RootViewModel
        MyBase.New()

        ' The root is stored through SetRootViewModel; it is also the object whose UpdateStages
        ' IncrementUpdateStages bumps.
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        ' The lookup getters read this flag on every access, not once here, so changing it later
        ' switches their source at once.
        Me.IsDependancyViewModel = IsDependancyViewModel

        'Each ViewModel maintains a list of its corresponding model
        ComplexViewModel = False

        ' Runs last, so initialisation already sees the root, the parent, the dependency flag and
        ' ComplexViewModel = False.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Column caption for AllocatedToContactID. UserGetLabelDsc is tried first with the same key;
    ''' when it returns True, the text it left in LabelDsc is returned. Otherwise XperiosLanguage
    ''' supplies the string for the key, with "Allocated To Contact ID" as the fallback text. Every
    ''' _ColLabel property below follows this pattern and differs only in key and fallback.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID", LabelDsc) Then
                ' Reached only when no override was found; the language lookup result replaces
                ' whatever UserGetLabelDsc left in LabelDsc.
                LabelDsc = XperiosLanguage.GetLanguageString("AllocatedToContactID", "Allocated To Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CustomerID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueArea_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueArea", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueClassification_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueClassification", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueDateTime", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueDateTime", "Issue Date Time")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueNo_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueNo", "Issue No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueSeverity", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueStatus_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueStatus", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueStatus", "Issue Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueSummary_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueSummary", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property IssueTeam_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IssueTeam", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastUpdateDateTime", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RaisedByEmail_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("RaisedByEmail", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RaisedByEmail", "Raised By Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RaisedByName_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("RaisedByName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RaisedByZendevioID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("RaisedByZendevioID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Rating_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Rating", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResolvedDate_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ResolvedDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Raises RootViewModel.UpdateStages by exactly one when at least one VmList item has a model
    ''' flagged as added, modified or deleted; items whose ItemModelBase is Nothing are skipped. The
    ''' count is used directly as the If condition, so zero reads as False and any positive count as
    ''' True. For example, with five items of which two are modified, UpdateStages rises by 1, not
    ''' 2.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        ' Without a root there is nothing to bump, so a collection with no root does nothing here.
        If Not RootViewModel Is Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                RootViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#Region "IssueAreaLK"

    Private m_IssueAreaLK As List(Of LKIssueAreaViewModel)
    ''' <summary>
    ''' In dependency mode the getter asks the parent for its IssueAreaLK by name through
    ''' IBaseViewModel.GetValue and ignores m_IssueAreaLK. The setter always writes the local field,
    ''' so a value set here is returned only while IsDependancyViewModel is False. In dependency
    ''' mode ParentViewModel must implement IBaseViewModel, or the CType throws an
    ''' InvalidCastException.
    ''' </summary>
    Public Property IssueAreaLK As List(Of LKIssueAreaViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueAreaViewModel))("IssueAreaLK")
            Else
                Return m_IssueAreaLK
            End If
        End Get
        Set(value As List(Of LKIssueAreaViewModel))
            m_IssueAreaLK = value
        End Set
    End Property

    ''' <summary>
    ''' Lookup entries offered for selection. A dependent instance takes the parent's
    ''' AvailableIssueAreaLK by name. Otherwise FilterLookup filters IssueAreaLK under the key
    ''' "IssueArea", reading it through the getter, which in this branch returns the local field.
    ''' </summary>
    Public ReadOnly Property AvailableIssueAreaLK As List(Of LKIssueAreaViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueAreaViewModel))("AvailableIssueAreaLK")
            Else
                Return FilterLookup(Of LKIssueAreaViewModel)("IssueArea", IssueAreaLK)
            End If
        End Get
    End Property

#End Region

#Region "IssueClassificationLK"

    Private m_IssueClassificationLK As List(Of LKIssueClassificationViewModel)
    ''' <summary>
    ''' Same parent-or-local rule as IssueAreaLK. The name "IssueClassificationLK" is resolved on
    ''' the parent at run time, so it must match the parent's property exactly.
    ''' </summary>
    Public Property IssueClassificationLK As List(Of LKIssueClassificationViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueClassificationViewModel))("IssueClassificationLK")
            Else
                Return m_IssueClassificationLK
            End If
        End Get
        Set(value As List(Of LKIssueClassificationViewModel))
            m_IssueClassificationLK = value
        End Set
    End Property

    ''' <summary>
    ''' A dependent instance returns the parent's filtered list. Otherwise the local classification
    ''' list is passed through FilterLookup under "IssueClassification".
    ''' </summary>
    Public ReadOnly Property AvailableIssueClassificationLK As List(Of LKIssueClassificationViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueClassificationViewModel))("AvailableIssueClassificationLK")
            Else
                Return FilterLookup(Of LKIssueClassificationViewModel)("IssueClassification", IssueClassificationLK)
            End If
        End Get
    End Property

#End Region

#Region "IssueSeverityLK"

    Private m_IssueSeverityLK As List(Of LKIssueSeverityViewModel)
    ''' <summary>
    ''' Same parent-or-local rule for severities. The setter only affects reads made while
    ''' IsDependancyViewModel is False.
    ''' </summary>
    Public Property IssueSeverityLK As List(Of LKIssueSeverityViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueSeverityViewModel))("IssueSeverityLK")
            Else
                Return m_IssueSeverityLK
            End If
        End Get
        Set(value As List(Of LKIssueSeverityViewModel))
            m_IssueSeverityLK = value
        End Set
    End Property

    ''' <summary>
    ''' Either the parent's AvailableIssueSeverityLK or the local IssueSeverityLK filtered by
    ''' FilterLookup under "IssueSeverity".
    ''' </summary>
    Public ReadOnly Property AvailableIssueSeverityLK As List(Of LKIssueSeverityViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueSeverityViewModel))("AvailableIssueSeverityLK")
            Else
                Return FilterLookup(Of LKIssueSeverityViewModel)("IssueSeverity", IssueSeverityLK)
            End If
        End Get
    End Property

#End Region


#Region "IssueTeamLK"

    Private m_IssueTeamLK As List(Of LKIssueTeamViewModel)
    ''' <summary>
    ''' Same parent-or-local rule for teams, resolved on the parent by the name "IssueTeamLK".
    ''' </summary>
    Public Property IssueTeamLK As List(Of LKIssueTeamViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueTeamViewModel))("IssueTeamLK")
            Else
                Return m_IssueTeamLK
            End If
        End Get
        Set(value As List(Of LKIssueTeamViewModel))
            m_IssueTeamLK = value
        End Set
    End Property

    ''' <summary>
    ''' Either the parent's AvailableIssueTeamLK or the local IssueTeamLK filtered by FilterLookup
    ''' under "IssueTeam".
    ''' </summary>
    Public ReadOnly Property AvailableIssueTeamLK As List(Of LKIssueTeamViewModel)
        Get
            If IsDependancyViewModel Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKIssueTeamViewModel))("AvailableIssueTeamLK")
            Else
                Return FilterLookup(Of LKIssueTeamViewModel)("IssueTeam", IssueTeamLK)
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Icon key chosen from SystemMaintenanceDateTime. Any value other than the DateTime default
    ''' (Nothing, which for DateTime is DateTime.MinValue) gives "SystemLocked", and the default
    ''' gives "SystemOpen".
    ''' </summary>
    Public ReadOnly Property SystemMaintenanceIcon As String
        Get
            If SystemMaintenanceDateTime <> Nothing Then
                Return "SystemLocked"
            Else
                Return "SystemOpen"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same set-or-unset test as SystemMaintenanceIcon, so the icon and its colour always
    ''' agree: contrast 6 when a maintenance time is set, contrast 1 when it is not.
    ''' </summary>
    Public ReadOnly Property SystemMaintenanceIconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            If SystemMaintenanceDateTime <> Nothing Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast6
            Else
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
            End If
        End Get
    End Property

    Private m_SystemMaintenanceDateTime As DateTime
    ''' <summary>
    ''' Assigning Nothing (DateTime.MinValue) clears the maintenance state seen by the icon, colour
    ''' and _Visible properties. Notifications for the value and for _Visible go out only when
    ''' ChangePropertyValue reports that the value changed.
    ''' </summary>
    Public Property SystemMaintenanceDateTime As DateTime
        Get
            Return m_SystemMaintenanceDateTime
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(Of DateTime)(m_SystemMaintenanceDateTime, value) Then
                RaisePropertyChanged("SystemMaintenanceDateTime")
                RaisePropertyChanged("SystemMaintenanceDateTime_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property SystemMaintenanceDateTime_Visible As Boolean
        Get
            Return SystemMaintenanceDateTime <> Nothing
        End Get
    End Property

    ''' <summary>
    ''' Summary-tile visibility flags: each one shows its fact only while the matching count is
    ''' above zero, so a count of 0 hides that tile.
    ''' </summary>
    Public ReadOnly Property ShowNoOfIssuesWithHelpDeskFact As Boolean
        Get
            Return NoOfIssuesWithHelpDesk > 0
        End Get
    End Property

    Public ReadOnly Property ShowNoOfIssuesAssignedFact As Boolean
        Get
            Return NoOfIssuesAssigned > 0
        End Get
    End Property

    ''' <summary>
    ''' The with-user count is split by mode. In AssistanceRequired mode it shows on the user tile,
    ''' and in AssistanceManager mode on the manager tile, so it never appears on both. In any other
    ''' mode neither tile shows it.
    ''' </summary>
    Public ReadOnly Property ShowNoOfIssuesWithUserFactForUser As Boolean
        Get
            Return NoOfIssuesWithUser > 0 AndAlso OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired
        End Get
    End Property

    Public ReadOnly Property ShowNoOfIssuesWithUserFactForManager As Boolean
        Get
            Return NoOfIssuesWithUser > 0 AndAlso OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager
        End Get
    End Property

    Public ReadOnly Property ShowNoOfFeatureRequestsFact As Boolean
        Get
            Return NoOfFeatureRequests > 0
        End Get
    End Property

    Public ReadOnly Property ShowNoOfConsultationRequiredFact As Boolean
        Get
            Return NoOfConsultationRequired > 0
        End Get
    End Property

    Public ReadOnly Property ShowNoAwaitingDevelopmentFact As Boolean
        Get
            Return NoAwaitingDevelopment > 0
        End Get
    End Property

    Public ReadOnly Property ShowNoInDevelopmentFact As Boolean
        Get
            Return NoInDevelopment > 0
        End Get
    End Property

    Public ReadOnly Property ShowNoAwaitingSoftwareReleaseFact As Boolean
        Get
            Return NoAwaitingSoftwareRelease > 0
        End Get
    End Property

    Public ReadOnly Property Closed_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Closed_Label", "Closed")
        End Get
    End Property

    Private m_InView As Boolean
    ''' <summary>
    ''' Setting InView to True marks the issues as read now and reloads them. AssistanceRequired
    ''' mode stamps the current user's LastReadIssues, and every other mode stamps
    ''' LastReadSupportIssues. Setting InView to False only raises InView; nothing is stamped or
    ''' reloaded. Re-setting the same value does nothing, because the body runs only when
    ''' ChangePropertyValue reports a change.
    ''' </summary>
    Public Property InView As Boolean
        Get
            Return m_InView
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_InView, value) Then
                RaisePropertyChanged("InView")
                If value Then
                    If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired Then
                        XperiosViewModel.CurrentUserModel.LastReadIssues = DateTime.Now
                    Else
                        XperiosViewModel.CurrentUserModel.LastReadSupportIssues = DateTime.Now
                    End If
                    ' The refresh keeps the current record and comes first, so the statistics step
                    ' runs after the list has been reloaded.
                    RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.DoNotChangeCurrent)
                    CalculateTileStatistics()
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ShowAssistanceManagerOptions As Boolean
        Get
            Return OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager
        End Get
    End Property

    ''' <summary>
    ''' Requires both manager mode and a current customer whose IsMasterDatabase is set. Because
    ''' AndAlso short-circuits, XperiosViewModel.CurrentCustomerModel is read only when manager mode
    ''' holds.
    ''' </summary>
    Public ReadOnly Property ShowXperiosManagerOptions As Boolean
        Get
            Return ShowAssistanceManagerOptions AndAlso XperiosViewModel.CurrentCustomerModel.IsMasterDatabase
        End Get
    End Property

    ''' <summary>
    ''' View switches driven by SelectedOptionIndex. When SupportOptions is selected, this flag and
    ''' DisplayOtherView are both True.
    ''' </summary>
    Public ReadOnly Property DisplaySummaryView As Boolean
        Get
            Return SelectedOptionIndex = SelectedOptionEnum.SupportOptions
        End Get
    End Property

    Public ReadOnly Property DisplayAllIssuesView As Boolean
        Get
            Return SelectedOptionIndex = SelectedOptionEnum.AllIssues
        End Get
    End Property

    Public ReadOnly Property DisplayOtherView As Boolean
        Get
            ' True for every option except NotSet and AllIssues, so it includes SupportOptions.
            Return Not SelectedOptionIndex = SelectedOptionEnum.NotSet AndAlso Not SelectedOptionIndex = SelectedOptionEnum.AllIssues
        End Get
    End Property

    Private m_StatisticsCalculated As Boolean
    Public Property StatisticsCalculated As Boolean
        Get
            Return m_StatisticsCalculated
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_StatisticsCalculated, value) Then
                RaisePropertyChanged("StatisticsCalculated")
            End If
        End Set
    End Property

    Private _UserByCategoryList As Dictionary(Of String, SeriesViewModel)
    ''' <summary>
    ''' Stored and returned as is, with no change notification. UserByCategorySeriesSource reads it
    ''' to build chart series.
    ''' </summary>
    Public Property UserByCategoryList As Dictionary(Of String, SeriesViewModel)
        Get
            Return _UserByCategoryList
        End Get
        Set(value As Dictionary(Of String, SeriesViewModel))
            _UserByCategoryList = value
        End Set
    End Property

    Public ReadOnly Property GetAssistance_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("GetAssistance_ToolTip", "Get Assistance")
        End Get
    End Property

    ''' <summary>
    ''' Builds a new ObservableCollection on every read from the dictionary's values, in the
    ''' dictionary's enumeration order, and drops the keys. A Nothing dictionary yields an empty
    ''' collection rather than Nothing. Each read returns a fresh instance, so items added to a
    ''' collection obtained earlier are not seen by later reads.
    ''' </summary>
    Public ReadOnly Property UserByCategorySeriesSource As ObservableCollection(Of SeriesViewModel)
        Get
            Dim SourceData As New ObservableCollection(Of SeriesViewModel)


            If UserByCategoryList IsNot Nothing Then
                For Each KVP In UserByCategoryList
                    SourceData.Add(KVP.Value)
                Next
            End If

            Return SourceData
        End Get
    End Property

    Private m_SelectedStatusList As List(Of KeyValuePair(Of String, String))
    ''' <summary>
    ''' Built once on first read and then cached, so later reads return the same list. The first
    ''' read also assigns SelectedStatus and sets IncludeClosedIssues_Checked to False. As a result,
    ''' the default status filter takes effect when the list is first read, not at construction.
    ''' </summary>
    Public ReadOnly Property SelectedStatusList As List(Of KeyValuePair(Of String, String))
        Get
            If m_SelectedStatusList Is Nothing Then
                m_SelectedStatusList = New List(Of KeyValuePair(Of String, String))
                ' Keys are status codes, and the display text comes from XperiosLanguage with the
                ' English default shown. Order matters, because the default selection below picks
                ' by index: 0 is "UR" (With User) and 1 is "HT" (With Support).
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("UR", XperiosLanguage.GetLanguageString("WithUser_Label", "With User")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("HT", XperiosLanguage.GetLanguageString("WithSupport_Label", "With Support")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("H", XperiosLanguage.GetLanguageString("WithHelpDesk_Label", "With Help Desk")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("T", XperiosLanguage.GetLanguageString("Assigned_Label", "Assigned")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("A", XperiosLanguage.GetLanguageString("AwaitingUpdate_Label", "Awaiting Software Update")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("R", XperiosLanguage.GetLanguageString("Resolved_Label", "Resolved")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("C", XperiosLanguage.GetLanguageString("Closed_Label", "Closed")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("F", XperiosLanguage.GetLanguageString("FeatureRequest_Label", "Feature Request")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("D", XperiosLanguage.GetLanguageString("InDevelopment_Label", "Indevelopment")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("N", XperiosLanguage.GetLanguageString("ConsultationRequired_Label", "Requires Consultation")))
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("W", XperiosLanguage.GetLanguageString("AwaitingDevelopment_Label", "Awaiting Development")))
                ' The "All" entry is added last with an empty key, so it is never the initial
                ' selection.
                m_SelectedStatusList.Add(New KeyValuePair(Of String, String)("", XperiosLanguage.GetLanguageString("All", "All")))

                'Professional Help show specific status on start 
                If OperationMode = 0 Then
                    SelectedStatus = m_SelectedStatusList.Item(0)
                Else
                    SelectedStatus = m_SelectedStatusList.Item(1)
                End If
                IncludeClosedIssues_Checked = False
            End If

            Return m_SelectedStatusList
        End Get
    End Property

    Private m_SelectedCreatedPeriodList As List(Of KeyValuePair(Of Integer, String))
    ''' <summary>
    ''' Day counts for the created-date filter, cached after the first read: 7, 14, 30, 60 and 90,
    ''' then 0 labelled "All History". The first read also selects index 0, so the default period is
    ''' the past 7 days.
    ''' </summary>
    Public ReadOnly Property SelectedCreatedPeriodList As List(Of KeyValuePair(Of Integer, String))
        Get
            If m_SelectedCreatedPeriodList Is Nothing Then
                m_SelectedCreatedPeriodList = New List(Of KeyValuePair(Of Integer, String))
                m_SelectedCreatedPeriodList.Add(New KeyValuePair(Of Integer, String)(7, XperiosLanguage.GetLanguageString("7Days_Label", "Past 7 Days")))
                m_SelectedCreatedPeriodList.Add(New KeyValuePair(Of Integer, String)(14, XperiosLanguage.GetLanguageString("14Days_Label", "Past 14 Days")))
                m_SelectedCreatedPeriodList.Add(New KeyValuePair(Of Integer, String)(30, XperiosLanguage.GetLanguageString("30Days_Label", "Past 30 Days")))
                m_SelectedCreatedPeriodList.Add(New KeyValuePair(Of Integer, String)(60, XperiosLanguage.GetLanguageString("60Days_Label", "Past 60 Days")))
                m_SelectedCreatedPeriodList.Add(New KeyValuePair(Of Integer, String)(90, XperiosLanguage.GetLanguageString("90Days_Label", "Past 90 Days")))
                m_SelectedCreatedPeriodList.Add(New KeyValuePair(Of Integer, String)(0, XperiosLanguage.GetLanguageString("History_Label", "All History")))

                ' The default period is assigned as a side effect of the first read of this list,
                ' not in the constructor.
                SelectedCreatedPeriod = m_SelectedCreatedPeriodList.Item(0)

            End If

            Return m_SelectedCreatedPeriodList
        End Get
    End Property

    Private _NoOfIssuesByUser As List(Of ChartStringValuePair)
    ''' <summary>
    ''' NoOfIssuesByUser and NoOfIssuesByArea are plain stored lists and raise no PropertyChanged
    ''' when assigned.
    ''' </summary>
    Public Property NoOfIssuesByUser As List(Of ChartStringValuePair)
        Get
            Return _NoOfIssuesByUser
        End Get
        Set(value As List(Of ChartStringValuePair))
            _NoOfIssuesByUser = value
        End Set
    End Property

    Private _NoOfIssuesByArea As List(Of ChartStringValuePair)
    Public Property NoOfIssuesByArea As List(Of ChartStringValuePair)
        Get
            Return _NoOfIssuesByArea
        End Get
        Set(value As List(Of ChartStringValuePair))
            _NoOfIssuesByArea = value
        End Set
    End Property

    Private m_NoOfIssuesByClassification As New List(Of ChartStringValuePair)
    ''' <summary>
    ''' Starts as an empty list rather than Nothing. An assignment notifies only when
    ''' ChangePropertyValue reports a change.
    ''' </summary>
    Public Property NoOfIssuesByClassification As List(Of ChartStringValuePair)
        Get
            Return m_NoOfIssuesByClassification
        End Get
        Set(value As List(Of ChartStringValuePair))
            If ChangePropertyValue(Of List(Of ChartStringValuePair))(m_NoOfIssuesByClassification, value) Then
                RaisePropertyChanged("NoOfIssuesByClassification")
            End If
        End Set
    End Property

    Private m_NoOfIssuesWithUser As Integer
    Public Property NoOfIssuesWithUser As Integer
        Get
            Return m_NoOfIssuesWithUser
        End Get
        Set(value As Integer)
            ' On change, raises its own name and NoOfIssuesWithUserDsc.
            If ChangePropertyValue(Of Integer)(m_NoOfIssuesWithUser, value) Then
                RaisePropertyChanged("NoOfIssuesWithUser")
                RaisePropertyChanged("NoOfIssuesWithUserDsc")
            End If
        End Set
    End Property

    Private m_NoOfIssuesWithHelpDesk As Integer
    ''' <summary>
    ''' Changing the help-desk count notifies the count, its description and
    ''' ShowNoOfIssuesWithHelpDeskFact, so the tile follows the count across zero. For example,
    ''' going from 0 to 3 shows the tile and going from 3 to 0 hides it.
    ''' </summary>
    Public Property NoOfIssuesWithHelpDesk As Integer
        Get
            Return m_NoOfIssuesWithHelpDesk
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoOfIssuesWithHelpDesk, value) Then
                RaisePropertyChanged("NoOfIssuesWithHelpDesk")
                RaisePropertyChanged("NoOfIssuesWithHelpDeskDsc")
                RaisePropertyChanged("ShowNoOfIssuesWithHelpDeskFact")
            End If
        End Set
    End Property

    Private m_NoOfIssuesResolved As Integer
    ''' <summary>
    ''' The value is held in m_NoOfIssuesResolved. On change it notifies the count,
    ''' NoOfFeatureRequestsDsc and ShowNoOfFeatureRequestsFact, which is True only while the count
    ''' is above zero.
    ''' </summary>
    Public Property NoOfFeatureRequests As Integer
        Get
            Return m_NoOfIssuesResolved
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoOfIssuesResolved, value) Then
                RaisePropertyChanged("NoOfFeatureRequests")
                RaisePropertyChanged("NoOfFeatureRequestsDsc")
                RaisePropertyChanged("ShowNoOfFeatureRequestsFact")
            End If
        End Set
    End Property

    Private m_NoOfFeatureRequestsUnread As Integer
    ''' <summary>
    ''' The unread count shares NoOfFeatureRequestsDsc with the total, so a change to either one
    ''' refreshes that description.
    ''' </summary>
    Public Property NoOfFeatureRequestsUnread As Integer
        Get
            Return m_NoOfFeatureRequestsUnread
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoOfFeatureRequestsUnread, value) Then
                RaisePropertyChanged("NoOfFeatureRequestsUnread")
                RaisePropertyChanged("NoOfFeatureRequestsDsc")
                RaisePropertyChanged("ShowNoOfFeatureRequestsFact")
            End If
        End Set
    End Property

    Private m_NoOfConsultationRequired As Integer
    ''' <summary>
    ''' Notifies the count, its description and ShowNoOfConsultationRequiredFact, so the
    ''' consultation tile appears once the count rises above zero.
    ''' </summary>
    Public Property NoOfConsultationRequired As Integer
        Get
            Return m_NoOfConsultationRequired
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoOfConsultationRequired, value) Then
                RaisePropertyChanged("NoOfConsultationRequired")
                RaisePropertyChanged("NoOfConsultationRequiredDsc")
                RaisePropertyChanged("ShowNoOfConsultationRequiredFact")
            End If
        End Set
    End Property

    Private m_NoOfConsultationRequiredUnread As Integer
    ''' <summary>
    ''' Shares NoOfConsultationRequiredDsc with the total count, so that description refreshes when
    ''' either value changes.
    ''' </summary>
    Public Property NoOfConsultationRequiredUnread As Integer
        Get
            Return m_NoOfConsultationRequiredUnread
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoOfConsultationRequiredUnread, value) Then
                RaisePropertyChanged("NoOfConsultationRequiredUnread")
                RaisePropertyChanged("NoOfConsultationRequiredDsc")
            End If
        End Set
    End Property

    Private m_NoAwaitingDevelopment As Integer
    ''' <summary>
    ''' Notifies the count, its description and ShowNoAwaitingDevelopmentFact. A count of 0 hides
    ''' the awaiting-development tile.
    ''' </summary>
    Public Property NoAwaitingDevelopment As Integer
        Get
            Return m_NoAwaitingDevelopment
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoAwaitingDevelopment, value) Then
                RaisePropertyChanged("NoAwaitingDevelopment")
                RaisePropertyChanged("NoAwaitingDevelopmentDsc")
                RaisePropertyChanged("ShowNoAwaitingDevelopmentFact")
            End If
        End Set
    End Property

    Private m_NoAwaitingDevelopmentUnread As Integer
    ''' <summary>
    ''' Shares NoAwaitingDevelopmentDsc with the total, so an unread change alone also refreshes
    ''' that description.
    ''' </summary>
    Public Property NoAwaitingDevelopmentUnread As Integer
        Get
            Return m_NoAwaitingDevelopmentUnread
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoAwaitingDevelopmentUnread, value) Then
                RaisePropertyChanged("NoAwaitingDevelopmentUnread")
                RaisePropertyChanged("NoAwaitingDevelopmentDsc")
            End If
        End Set
    End Property

End Class
