' Extends the exam-session record card with its form rules: which fields show, what defaults a new
' record gets, what must hold before saving, and which toolbar tools appear on the current tab.
' ShowToolBarTool first applies session rules, then the base class, and only on the applicants tab
' consults the applicants' collection and the finance manager. Commands pass from SendMail to the
' base and then to the applicants' collection. Four Read routines fetch long text fields through
' ExamSessionProxy, setting reading and read flags on ItemModel around each call.
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy

Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)

#Region "Services"
#End Region

#Region "Visibility"
    ''' <summary>
    ''' Chooses visibility by property name. ActivityLevel is Visible or Hidden depending on
    ''' ActivitySection_IsChecked. The two prerequisite fields are Enabled only while
    ''' RequestPrerequisite is set. Every other name gets Enabled.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ActivityLevel"
                'Return drive from SchoolActivityTracking value
                If Me.ActivitySection_IsChecked Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            ' Both prerequisite fields share one rule, so toggling RequestPrerequisite shows or
            ' hides them together.
            Case "PrerequisiteQuestion", "RequestPrerequisiteDate"
                If Me.RequestPrerequisite Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Enabled
        End Select
    End Function

#End Region
#Region "Defaults"
    ''' <summary>
    ''' Seeds a new record with status "L" and the first entry of each lookup, checked in order:
    ''' ledger code, exam board, service type, VAT code. The first empty lookup shows an error and
    ''' returns False, leaving later fields unset. Example: two ledger codes and no exam boards sets
    ''' LedgerCode to the first ID, reports the missing Exam Board, and returns False with
    ''' ServiceType and VATCode untouched.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        ExamSessionStatus = "L"
        'LedgerCode
        If AvailableLedgerCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New ExamSession", "Before adding new ExamSessions you must first create at least one Ledger Code")
            Return False
        End If
        LedgerCode = AvailableLedgerCodeLK(0).ID

        'Exam Board
        If AvailableExamBoardLK.Count = 0 Then
            DisplayErrorMessage("Add New ExamSession", "Before adding new ExamSessions you must first create at least one Exam Board")
            Return False
        End If
        ExamBoard = AvailableExamBoardLK(0).ID

        'Exam Service Type
        If AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.ExamsSessions).Count = 0 Then
            DisplayErrorMessage("Add New ExamSession", "Before adding new SExamSessions you must first create at least one Service Type with an ExamSession Category")
            Return False
        End If
        ' Uses the same filter as the check above, so after it passes FirstOrDefault finds a
        ' match.
        ServiceType = AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.ExamsSessions).FirstOrDefault.ID

        'VAT Code
        If AvailableVATCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New ExamSession", "Before adding new ExamSessions you must first create at least one VAT Code")
            Return False
        End If
        VATCode = AvailableVATCodeLK.FirstOrDefault.ID

        System.Threading.Tasks.Task.Run(
            Async Function()
            End Function
       )

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Only a request for LKServiceTypeViewModel gets a list: ServiceTypeLK narrowed to the
    ''' ExamsSessions category. Any other list type, or a Nothing ServiceTypeLK, yields Nothing.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As System.Collections.Generic.IEnumerable(Of ListType)
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) AndAlso ServiceTypeLK IsNot Nothing Then
            Return CType(ServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.ExamsSessions), IEnumerable(Of ListType))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Runs every check against one reply without returning early. A check that passes leaves the
    ''' reply as created.
    ''' </summary>
    Protected Overrides Function OKToSave() As Tortenix.Xperios.Core.ServerReplyContext
        Dim tempReply As New Tortenix.Xperios.Core.ServerReplyContext
        ' VB string equality treats Nothing as "", so a missing description fails here as well as
        ' an empty one.
        If Me.ExamSessionDsc = "" Then
            tempReply.SetError("Save ExamSession", "Please assign the ExamSession a name", "")
        End If
        If Me.ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.ExamsSessions Then
            tempReply.SetError("Save ExamSession", "Please select a Service Type with an Exam Category Type", "")
        End If
        ' Only an end strictly before the start is rejected. A session starting and ending on the
        ' same day passes.
        If Me.EndDate < Me.StartDate Then
            tempReply.SetError("Save ExamSession", "Please ensure the ExamSession date range is correct", "")
        End If
        Return tempReply
    End Function

    ''' <summary>
    ''' The base call comes first, then the applicant tools, the finance tools and the communication
    ''' tools, in that order.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        'Add the Applicant ToolBar
        Dim tempExamSessionApplicantCollection = ExamSessionApplicantViewModelCollection.DefineMenuToolBar
        ToolBarItems.Append(tempExamSessionApplicantCollection)

        'Add the ExamSession FinanceManager ToolBar
        Dim tempFinanceManagerCollection = FinanceManager.DefineMenuToolBar(AddressOf ShowToolBarTool)
        ToolBarItems.Append(tempFinanceManagerCollection)

        'Communication Items
        DefineCommunicationTools()

        Return ToolBarItems

    End Function

    ''' <summary>
    ''' Returns Boolean? where Nothing means no layer has decided yet. The False set on returnVal is
    ''' replaced by the base answer before it is read.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim returnVal? As Boolean = False

        'ExamSession specific conditions
        If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso
                (Me.SelectedTabIndex = TabIndexEnum.dlExamSessionApplicant_Historic Or Me.SelectedTabIndex = TabIndexEnum.dlFinanceManager) Then
            ' Edit and Add are refused on the historic-applicants and finance tabs before the base
            ' is asked.
            Return False
        End If

        'If not ExamSession specific then perform standard tests
        returnVal = MyBase.ShowToolBarTool(ToolBarItemKey)

        'Check if we should be showing either all participants or activities
        If Me.ExamSessionApplicantViewModelCollection.PupilActivityViewMode <> IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary AndAlso Me.ExamSessionApplicantViewModelCollection.PupilActivityViewMode <> 0 Then
            ' When the applicants' view mode is neither Summary nor 0, only BackScreen and Popout
            ' keep the base answer. Any other key becomes False, which also ends the search at the
            ' HasValue test. Example: in a non-summary mode, "Print" returns False.
            Select Case ToolBarItemKey
                Case "BackScreen", "Popout"
                Case Else
                    returnVal = False
            End Select
        End If

        'Either exit or pass to subordinate viewmodels
        If returnVal.HasValue Then
            ' A definite answer from the rules above ends the search here.
            Return returnVal
        End If

        'Pass to subordinate viewmodels
        '--------------------------------------------
        'Seek to see if any of our subordinate viewmodels want to display this tool
        If SelectedTabIndex <> TabIndexEnum.dlExamSessionApplicant_Historic Then
            ' Subordinate view models are consulted only on the historic-applicants tab. On other
            ' tabs, tools with no answer yet are hidden.
            Return False
        End If

        'Check the Participant collection which includes search bar and transaction buttons 
        returnVal = Me.ExamSessionApplicantViewModelCollection.ShowToolBarTool(ToolBarItemKey)

        If returnVal.HasValue = False Then
            ' Finance tools are considered only when an applicant is current, has an
            ' InvoiceTransID, and the current list is on tab index 1. Otherwise they are hidden.
            If Not (Me.ExamSessionApplicantViewModelCollection.CurrentExamSessionApplicantViewModel IsNot Nothing AndAlso Me.ExamSessionApplicantViewModelCollection.CurrentExamSessionApplicantViewModel.InvoiceTransID IsNot Nothing AndAlso Me.ExamSessionApplicantViewModelCollection.CurrentListViewModel.SelectedTabIndex = 1) Then
                'Populated finance tabitems should only display when viewing the Invoice Tab
                Return False
            Else
                'Check the Finance Manager
                returnVal = FinanceManager.ShowToolBarTool(ToolBarItemKey, Me.ExamSessionApplicantViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, CType(Me.FocusedViewModel, Debtor_SelectLedgerViewModel))
            End If
        End If

        'If we haven't returned by this point, apply the returnVal which may have some value
        Return returnVal

    End Function

    ''' <summary>
    ''' Needs the applicants tab and at least one selected applicant. AndAlso checks the collection
    ''' and list for Nothing before Count is read.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools() As Boolean
        If Me.SelectedTabIndex = TabIndexEnum.dlExamSessionApplicant_Historic AndAlso Me.ExamSessionApplicantViewModelCollection IsNot Nothing AndAlso Me.ExamSessionApplicantViewModelCollection.SelectedViewModelList IsNot Nothing AndAlso Me.ExamSessionApplicantViewModelCollection.SelectedViewModelList.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirrors ShowFilterOffTool. On the applicants tab, with the collection present, exactly one
    ''' of the two tools shows, depending on FilterOn.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean
        If (Me.FilterOn = False AndAlso Me.SelectedTabIndex = TabIndexEnum.dlExamSessionApplicant_Historic) Then
            If Me.ExamSessionApplicantViewModelCollection Is Nothing Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        If (Me.FilterOn = True AndAlso Me.SelectedTabIndex = TabIndexEnum.dlExamSessionApplicant_Historic) Then
            If Me.ExamSessionApplicantViewModelCollection Is Nothing Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        If Me.SelectedTabIndex = TabIndexEnum.dlExamSessionApplicant_Historic AndAlso Me.ExamSessionApplicantViewModelCollection IsNot Nothing AndAlso Me.ExamSessionApplicantViewModelCollection.CurrentListViewModel IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only stores the flag that ShowFilterOnTool and ShowFilterOffTool read.
    ''' </summary>
    Public Overrides Sub SetFilter(ByVal Value As Boolean)
        Me.FilterOn = Value
    End Sub

    ''' <summary>
    ''' Flips the collection's checkbox flag. Expects the collection to exist, which
    ''' ShowSelectCheckBoxTool requires before it offers this tool.
    ''' </summary>
    Public Overrides Sub SelectCheckBox()
        Me.ExamSessionApplicantViewModelCollection.ShowSelectCheckBox = Not Me.ExamSessionApplicantViewModelCollection.ShowSelectCheckBox
    End Sub

    ''' <summary>
    ''' SendMail mails the selected applicants; a key the base does not process goes on to the
    ''' applicants' collection (EditPupil, AddPupil ...), as Group's and Event's do.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
        ' SendMail is handled here, so the base never receives it.
        If Param = "SendMail" Then
            Await SendMail()
            Return New CommandReplyContext(True)
        End If
        Dim Reply = Await MyBase.ProcessCommandAsync(Param)
        If Reply.CommandProcessed Then Return Reply
        ' Keys the base leaves unprocessed go to the applicants' collection, along with the
        ' session's service type model and description. On success the toolbar is refreshed so
        ' tool visibility is recomputed.
        If Await Me.ExamSessionApplicantViewModelCollection.ProcessActivityCommandAsync(Param, ServiceType_ServiceTypeLK.LKServiceTypeModel, ExamSessionDsc) Then
            RefreshToolBar()
            Return New CommandReplyContext(True)
        End If
        ' A False reply means neither this class, the base nor the applicants' collection handled
        ' the key.
        Return New CommandReplyContext(False)
    End Function

#Region "Read Text Fields"
    ''' <summary>
    ''' FullDsc_Reading stays True for the length of the proxy call and is cleared on both success
    ''' and failure. On success the text is stored, marked read, announced for both FullDsc and
    ''' FullDsc_Visible, and passed to PropertyModified. As an Async Sub it cannot be awaited by its
    ''' caller.
    ''' </summary>
    Private Async Sub ReadFullDsc()
        ItemModel.FullDsc_Reading = True
        Dim tempProxy As New ExamSessionProxy
        Dim tempReply = Await tempProxy.GetExamSessionFullDscAsync(Me.ExamSession, False)
        If tempReply.Success Then
            ItemModel.FullDsc_Read = True
            ItemModel.FullDsc = tempReply.ReplyObject
            RaisePropertyChanged("FullDsc")
            RaisePropertyChanged("FullDsc_Visible")
            PropertyModified("FullDsc", "", False)
        Else
            DisplayErrorMessage("Get ExamSession FullDsc", tempReply.ErrorContext, Nothing)
        End If
        ItemModel.FullDsc_Reading = False
    End Sub

    ''' <summary>
    ''' Same pattern as ReadFullDsc, applied to Audience and its Audience_* flags.
    ''' </summary>
    Private Async Sub ReadAudience()
        ItemModel.Audience_Reading = True
        Dim tempProxy As New ExamSessionProxy
        Dim tempReply = Await tempProxy.GetExamSessionAudienceAsync(Me.ExamSession, False)
        If tempReply.Success Then
            ItemModel.Audience_Read = True
            ItemModel.Audience = tempReply.ReplyObject
            RaisePropertyChanged("Audience")
            RaisePropertyChanged("Audience_Visible")
            PropertyModified("Audience", "", False)
        Else
            DisplayErrorMessage("Get ExamSession Audience", tempReply.ErrorContext, Nothing)
        End If
        ItemModel.Audience_Reading = False
    End Sub

    ''' <summary>
    ''' Same pattern as ReadFullDsc, applied to MinimumRequirements and its flags.
    ''' </summary>
    Private Async Sub ReadMinimumRequirements()
        ItemModel.MinimumRequirements_Reading = True
        Dim tempProxy As New ExamSessionProxy
        Dim tempReply = Await tempProxy.GetExamSessionMinimumRequirementsAsync(Me.ExamSession, False)
        If tempReply.Success Then
            ItemModel.MinimumRequirements_Read = True
            ItemModel.MinimumRequirements = tempReply.ReplyObject
            RaisePropertyChanged("MinimumRequirements")
            RaisePropertyChanged("MinimumRequirements_Visible")
            PropertyModified("MinimumRequirements", "", False)
        Else
            DisplayErrorMessage("Get ExamSession MinimumRequirements", tempReply.ErrorContext, Nothing)
        End If
        ItemModel.MinimumRequirements_Reading = False
    End Sub

    ''' <summary>
    ''' Same pattern as ReadFullDsc, applied to Instructions and its flags.
    ''' </summary>
    Private Async Sub ReadInstructions()
        ItemModel.Instructions_Reading = True
        Dim tempProxy As New ExamSessionProxy
        Dim tempReply = Await tempProxy.GetExamSessionInstructionsAsync(Me.ExamSession, False)
        If tempReply.Success Then
            ItemModel.Instructions_Read = True
            ItemModel.Instructions = tempReply.ReplyObject
            RaisePropertyChanged("Instructions")
            RaisePropertyChanged("Instructions_Visible")
            PropertyModified("Instructions", "", False)
        Else
            DisplayErrorMessage("Get ExamSession Instructions", tempReply.ErrorContext, Nothing)
        End If
        ItemModel.Instructions_Reading = False
    End Sub
#End Region

End Class
