' Drives a knowledge-base editor screen for question-and-answer pairs, working on either the
' master knowledge base (addressed by the empty Guid) or the current customer's, as chosen by the
' menu item at initialisation. LoadQuestionsAsync fills VmList with one QnAViewModel per pair from
' QnAProxy. Adding, editing and deleting pairs only change each pair's ObjectState locally, until
' SaveDataAsync sends the changes to UpdateKBAsync in one batch. Five audience check boxes form a
' bitmask that filters the visible list and is also sent with test questions from the Test tab. A
' debounced search text narrows the list further, and ShowToolBarTool ties toolbar visibility to
' the tab, Modified and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class KBManagerViewModel
    Inherits DialogViewModel
    Implements IExcelViewModel

#Region "Class Fields"

    ''' <summary>
    ''' Cleared at the start of LoadQuestionsAsync and set again only after a successful load and
    ''' the filter defaults have been applied, so it stays False when the server reply fails.
    ''' </summary>
    Private QuestionsLoaded As Boolean
    ''' <summary>
    ''' The applied, lower-cased search term used by VmFilteredList. It is kept apart from
    ''' SearchText so that the list is only refiltered once typing has paused.
    ''' </summary>
    Private SearchFilter As String = ""

    ''' <summary>
    ''' Holds every pair loaded for the knowledge base, including those added or marked deleted
    ''' since the last save. SaveDataAsync walks this list rather than the filtered view, so hidden
    ''' changes are still sent.
    ''' </summary>
    Private ReadOnly m_VMList As New List(Of QnAViewModel)
    Private m_CurrentListViewModel As QnAViewModel

    Private m_MasterKB As Boolean
    Private m_Teacher_Checked As Boolean
    Private m_Booker_Checked As Boolean
    Private m_Pupil_Checked As Boolean
    Private m_School_Checked As Boolean
    Private m_User_Checked As Boolean

    Private m_SearchText As String
    Private m_TestQuestion As String

    ''' <summary>
    ''' This field and m_DataGridUID back the IExcelViewModel members that the Excel export uses.
    ''' </summary>
    Private m_CurrentExportRecord As Integer
    Private m_DataGridUID As String

#End Region

#Region "Class Properties"

    Public ReadOnly Property IconPic As String
        Get
            Return "QnA"
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            Return CoreFunctions.GetAbbreviation("QnA")
        End Get
    End Property

    Public Overridable ReadOnly Property IconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
        End Get
    End Property

#End Region

#Region "Enumerators"

    ''' <summary>
    ''' The values match the tab indices that are compared with SelectedTabIndex in ShowToolBarTool
    ''' and AddQuestion_Visible.
    ''' </summary>
    Public Enum SelectedTabIndexEnum
        ManageQuestions = 0
        Test = 1
    End Enum

    Public Enum MasterKBModeEnum
        Master = 0
        Customer = 1
    End Enum

#End Region

#Region "View Models"

    Public ReadOnly Property VmList As List(Of QnAViewModel)
        Get
            Return m_VMList
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read, so each category setter and the search debounce raise a change for
    ''' it. A pair is shown only if it is not marked deleted and its ContactCategory shares at least
    ''' one bit with the checked boxes. For example, Teacher and Pupil checked give 32 + 512 = 544:
    ''' a pair with category 32 passes (32 And 544 = 32), while one with category 64 fails. If no
    ''' box is checked, FilterValue is 0 and nothing is shown.
    ''' </summary>
    Public ReadOnly Property VmFilteredList As IEnumerable(Of QnAViewModel)
        Get
            Dim FilterValue As Integer = 0

            If User_Checked Then FilterValue += 1
            If Teacher_Checked Then FilterValue += 32
            If Booker_Checked Then FilterValue += 64
            If Pupil_Checked Then FilterValue += 512
            If School_Checked Then FilterValue += 8


            ' Pairs whose ContactCategory is 0 never match, whichever boxes are checked.
            Dim VmQuery = VmList.Where(Function(x) x.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso (x.ItemModel.Metadata.ContactCategory And FilterValue) <> 0)

            If SearchFilter <> "" Then
                ' SearchFilter is already lower case, so lowering each question makes the match
                ' case-insensitive. A pair is kept if any one of its alternative questions
                ' contains the term.
                VmQuery = VmQuery.Where(Function(x) x.Questions.Any(Function(z) z.ToLower.Contains(SearchFilter)))
            End If

            Return VmQuery
        End Get
    End Property

    Public Property CurrentListViewModel As QnAViewModel
        Get
            Return m_CurrentListViewModel
        End Get
        Set(value As QnAViewModel)
            If ChangePropertyValue(m_CurrentListViewModel, value) Then
                RaisePropertyChanged("CurrentListViewModel")
            End If
        End Set
    End Property

#End Region

#Region "Class Attributes"

    Public Property MasterKB As Boolean
        Get
            Return m_MasterKB
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_MasterKB, value) Then
                RaisePropertyChanged("MasterKB")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each of the five category setters also raises VmFilteredList and TabTest_Visible, because
    ''' both are computed from the check boxes and would otherwise show stale results.
    ''' </summary>
    Public Property Teacher_Checked As Boolean
        Get
            Return m_Teacher_Checked
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_Teacher_Checked, value) Then
                RaisePropertyChanged("Teacher_Checked")
                RaisePropertyChanged("VmFilteredList")
                RaisePropertyChanged("TabTest_Visible")
            End If
        End Set
    End Property

    Public Property Booker_Checked As Boolean
        Get
            Return m_Booker_Checked
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_Booker_Checked, value) Then
                RaisePropertyChanged("Booker_Checked")
                RaisePropertyChanged("VmFilteredList")
                RaisePropertyChanged("TabTest_Visible")
            End If
        End Set
    End Property


    Public Property Pupil_Checked As Boolean
        Get
            Return m_Pupil_Checked
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_Pupil_Checked, value) Then
                RaisePropertyChanged("Pupil_Checked")
                RaisePropertyChanged("VmFilteredList")
                RaisePropertyChanged("TabTest_Visible")
            End If
        End Set
    End Property

    Public Property School_Checked As Boolean
        Get
            Return m_School_Checked
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_School_Checked, value) Then
                RaisePropertyChanged("School_Checked")
                RaisePropertyChanged("VmFilteredList")
                RaisePropertyChanged("TabTest_Visible")
            End If
        End Set
    End Property

    Public Property User_Checked As Boolean
        Get
            Return m_User_Checked
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_User_Checked, value) Then
                RaisePropertyChanged("User_Checked")
                RaisePropertyChanged("VmFilteredList")
                RaisePropertyChanged("TabTest_Visible")
            End If
        End Set
    End Property

    Public Property TestQuestion As String
        Get
            Return m_TestQuestion
        End Get
        Set(value As String)
            If ChangePropertyValue(m_TestQuestion, value) Then
                RaisePropertyChanged("TestQuestion")
            End If
        End Set
    End Property

    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_CurrentExportRecord, value) Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DataGridUID, value) Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always returns Nothing and discards any value assigned, so this screen supplies no
    ''' filtered-data callback to the export.
    ''' </summary>
    Public Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
        Get
            Return Nothing
        End Get
        Set(value As Func(Of List(Of Object)))
        End Set
    End Property

#End Region

#Region "Display Attributes"

#Region "Language Attributes"

    Public ReadOnly Property QnAKnowledgeBase_Label As String
        Get
            ' Only the master knowledge base gets the distinct label. Every other mode uses the
            ' plain one.
            If MasterKB Then Return XperiosLanguage.GetLanguageString("MasterQnAKnowledgeBase_Label", "Master QnA KnowledgeBase")
            Return XperiosLanguage.GetLanguageString("QnAKnowledgeBase_Label", "QnA KnowledgeBase")
        End Get
    End Property

    Public ReadOnly Property QuestionSearch_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("QuestionSearch_Label", "Question Search")
        End Get
    End Property

    Public ReadOnly Property Search_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SearchQnA_ToolTip", "Search Questions for term")
        End Get
    End Property

    Public ReadOnly Property ClearSearch_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ClearSearch_ToolTip", "Clear Search")
        End Get
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("BookerParentDebtor", "Booker/Debtor/Parent")
        End Get
    End Property
    Public ReadOnly Property Prospect_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Prospect", "Prospect")
        End Get
    End Property
    Public ReadOnly Property Master_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Master", "Master")
        End Get
    End Property
    Public ReadOnly Property Customer_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Customer", "Customer")
        End Get
    End Property

    Public ReadOnly Property TabManagement_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabManagement_Label", "Questions")
        End Get
    End Property

    Public ReadOnly Property TabSettings_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabTest_Label", "Test")
        End Get
    End Property

    Public ReadOnly Property ManageQuestions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ManageQuestions_Label", "Manage your Questions and Answer pairs for your support pages")
        End Get
    End Property

    Public ReadOnly Property Filter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Filter", "Filter")
        End Get
    End Property

    Public ReadOnly Property TestKB_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TestKB_Label", "Test your knowledge base by emulating a user type and asking a question.")
        End Get
    End Property

    Public ReadOnly Property TestQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TestQuestion_Label", "Test Question")
        End Get
    End Property

    Public ReadOnly Property NoAnswers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NoAnswers_Label", "No Answers found for Test Question")
        End Get
    End Property

    Public ReadOnly Property KBSearch_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("KBSearch_ToolTip", "Search for Question")
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public ReadOnly Property Teacher_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Teacher", "Teacher")
        End Get
    End Property

    Public ReadOnly Property BookerDebtorParent_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("BookerDebtorParent", "Booker/Debtor/Parent")
        End Get
    End Property

    Public ReadOnly Property Pupil_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Pupil", "Pupil")
        End Get
    End Property

    Public ReadOnly Property IncludeTortenixsPortalsQuestions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeTortenixsPortalsQuestions_Label", "Include Tortenix Help Questions")
        End Get
    End Property

    Public ReadOnly Property School_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("School", "School")
        End Get
    End Property

    Public ReadOnly Property User_Label As String
        Get
            Return "Xperios User"
        End Get
    End Property

    Public ReadOnly Property AddQuestion_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AddAltQuestion_ToolTip", "Add Alternative Question")
        End Get
    End Property

    Public ReadOnly Property DeleteQuestion_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DeleteAltQuestion_ToolTip", "Delete Alternative Question")
        End Get
    End Property


#End Region

#Region "Visiblity Attributes"

    Private m_TestAnswersList As List(Of QNAAnswer)
    ''' <summary>
    ''' The setter also raises AnswersVisible, which is derived from this list.
    ''' </summary>
    Public Property TestAnswersList As List(Of QNAAnswer)
        Get
            Return m_TestAnswersList
        End Get
        Set(value As List(Of QNAAnswer))
            If ChangePropertyValue(m_TestAnswersList, value) Then
                RaisePropertyChanged("TestAnswersList")
                RaisePropertyChanged("AnswersVisible")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns am int representing the contact categories to ask questions of, based on which categories are checked.
    ''' </summary>
    Public ReadOnly Property TestContactCategory As Integer
        Get
            ' Uses the same bit values as VmFilteredList, so a test question is asked for exactly
            ' the audiences the list is showing. All five boxes give 1 + 8 + 32 + 64 + 512 = 617.
            ' The customer defaults set by LoadQuestionsAsync give 8 + 32 + 64 + 512 = 616.
            Dim intResult As Integer = 0
            If Teacher_Checked Then intResult += 32
            If Booker_Checked Then intResult += 64
            If Pupil_Checked Then intResult += 512
            If School_Checked Then intResult += 8
            If User_Checked Then intResult += 1
            Return intResult
        End Get
    End Property

    Public ReadOnly Property AnswersVisible As Boolean
        Get
            ' False for both a Nothing list (set after a failed test search) and an empty one, so
            ' the no-answers state covers both.
            Return Not TestAnswersList Is Nothing AndAlso TestAnswersList.Count > 0
        End Get
    End Property

    Public ReadOnly Property TabTest_Visible As Boolean
        Get
            ' The Test tab is offered only while at least one pair passes the current category and
            ' search filters.
            Return VmFilteredList.Count > 0
        End Get
    End Property

    Public ReadOnly Property AddQuestion_Visible As Boolean
        Get
            Return SelectedTabIndex = SelectedTabIndexEnum.ManageQuestions
        End Get
    End Property

#End Region

#End Region

#Region "Constructors and Initialisers"

    Public Overrides Sub InitialiseViewModel()
        ' MasterKB is fixed from the menu item before base initialisation, so the loading and
        ' testing methods, which use the empty Guid for the master knowledge base, see the final
        ' mode.
        MasterKB = MenuItem.ItemParam = "Master"
        MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        ' Visibility that depends on the selected tab is raised before the base handler runs, so
        ' the view re-evaluates it for the new tab.
        RaisePropertyChanged("AddQuestion_Visible")
        RaisePropertyChanged("DeleteVisible")
        RaisePropertyChanged("EditVisible")
        RaisePropertyChanged("SaveVisible")

        Return MyBase.TabIndexChangedAsync(NewTabIndex)
    End Function

    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()
        RaisePropertyChanged("SaveVisible")
        RaisePropertyChanged("DeleteVisible")
    End Sub

#End Region

#Region "Screen Toolbar and Menu"

#Region "ToolBar Definition"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base items are built first, and the QnA tools are appended to the same ToolBarItems
        ' list. Each visibility callback defers to ShowToolBarTool, so the items need no state of
        ' their own.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "SaveQnA",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveQnA_ToolTip", "Save Question and Answers"),
                         .ButtonPath = "SaveRecord",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveQnA")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "AddQuestion",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddQuestionPair_ToolTip", "Add Question"),
                         .ButtonPath = "AddRecord",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddQuestion")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "EditQuestion",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditQuestionPair_ToolTip", "Edit Question"),
                         .ButtonPath = "EditRecord",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditQuestion")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "ViewQuestion",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewQuestion_ToolTip", "View Question"),
                         .ButtonPath = "ViewRecord",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewQuestion")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "DeleteQuestion",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteQuestionPair_ToolTip", "Delete Question"),
                         .ButtonPath = "DeleteRecord",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteQuestion")})

        ToolBarItems.Add(New ToolBarItem With {
                         .ToolBarItemKey = "Sep1",
                         .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem() With {
                         .ToolBarItemKey = "ExportToExcel",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExportExcel_ToolTip", "Export To Excel"),
                         .ButtonPath = "ExportToExcel",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportToExcel")})

        Return ToolBarItems
    End Function

#End Region

#Region "ToolBar Actions"

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Every toolbar tool, including unknown keys, is hidden while the Test tab is selected.
        If SelectedTabIndex <> SelectedTabIndexEnum.ManageQuestions Then
            Return False
        End If

        Select Case ToolBarItemKey
            ' The generic save and exit tools are always hidden on this screen, because saving
            ' goes through SaveQnA.
            Case "ExitWindow", "SaveAndCloseRecord", "SaveRecord" : Return False
            ' Save and Add are mutually exclusive: unsaved changes must be saved before another
            ' pair can be added.
            Case "SaveQnA" : Return Modified
            Case "AddQuestion" : Return Not Modified
            ' Edit and View toggle each other, so exactly one of them shows in each mode. Delete
            ' is available only while editing.
            Case "EditQuestion" : Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case "ViewQuestion" : Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
            Case "DeleteQuestion" : Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
            Case "ExportToExcel" : Return SelectedTabIndex = SelectedTabIndexEnum.ManageQuestions AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

        End Select

        ' Keys not listed here stay visible on the Manage Questions tab.
        Return True
    End Function

#End Region

#End Region

#Region "Screen Commands"

#Region "Screen Actions"

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The questions are loaded inside this screen-update scope before the base data load runs.
        Using uow As New UnitOfScreenUpdate(Me, XperiosLanguage.GetLanguageString("GettingQuestions", "Getting Question & Answer Pairs") & "...", 1, 2)

            Await LoadQuestionsAsync()

        End Using

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' Handled commands return a successful reply, and unrecognised ones fall through to a
        ' failed reply at the end.
        Select Case CStr(Param)
            Case "EditQuestion"
                ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                Return New CommandReplyContext(True)
            Case "ViewQuestion"
                ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                Return New CommandReplyContext(True)
            Case "TestSearch"
                ' In Visual Basic, a Nothing string compares equal to "", so an unset test
                ' question also produces the error message instead of a server call. The reply
                ' from TestSearchAsync is not used here; it shows its own errors.
                If TestQuestion <> "" Then
                    Await TestSearchAsync()
                Else
                    DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("TestQuestionError", "Test Question cannot be empty"), True)
                End If

                Return New CommandReplyContext(True)
            Case "ClearSearch"
                ' Going through the SearchText setter starts the same debounced refilter that
                ' typing does.
                SearchText = ""
                Return New CommandReplyContext(True)
            Case "AddQuestion"
                ' Master pairs are stored against the empty Guid rather than a real customer, the
                ' same key that LoadQuestionsAsync and TestSearchAsync use for the master
                ' knowledge base.
                Dim strMasterCustomerId As String = XperiosViewModel.CurrentCustomerModel.CustomerID.ToString
                If MasterKB Then strMasterCustomerId = Guid.Empty.ToString


                ' The pair starts with one placeholder question and answer, so the editor always
                ' has at least one question to show.
                Dim newQnAModel As New QnAModel With {.Answer = "New Answer", .Questions = New List(Of String) From {"New Question"}, .Source = "Editorial", .Metadata = New QNAMetadataModel With {.ContactCategory = 0, .Customer = strMasterCustomerId.ToString}}
                Dim newVM As New QnAViewModel(Me, newQnAModel) With {.ObjectState = DataEnums.ObjectStateEnum.Added}

                ' Master pairs get only the User flag, while customer pairs get the four audience
                ' flags, matching the screen's default filter for each mode in LoadQuestionsAsync.
                If MasterKB Then
                    newVM.User_Checked = True
                Else
                    newVM.Teacher_Checked = True
                    newVM.Booker_Checked = True
                    newVM.Pupil_Checked = True
                    newVM.School_Checked = True
                End If

                'add new QnA model to VmList
                VmList.Add(newVM)

                ' VmFilteredList is raised before the new pair is selected, so the view already
                ' contains the pair it is asked to select. Edit mode is entered at once so the
                ' placeholders can be replaced.
                newVM.RaisePropertyChanged("AdditionalQuestionsExpanderVisible")
                RaisePropertyChanged("VmFilteredList")
                CurrentListViewModel = newVM

                Modified = True
                ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                RaisePropertyChanged("TabTest_Visible")

                Return New CommandReplyContext(True)
            Case "DeleteQuestion"

                ' Does nothing when no pair is selected.
                If CurrentListViewModel Is Nothing Then Return New CommandReplyContext(True)
                ' The pair stays in VmList so that SaveDataAsync can send its delete.
                ' VmFilteredList hides pairs whose ObjectState is Deleted.
                CurrentListViewModel.MarkAsDeleted()

                RaisePropertyChanged("VmFilteredList")
                ' Selection moves to the first visible pair, or to Nothing if none remain.
                CurrentListViewModel = VmFilteredList.FirstOrDefault

                RaisePropertyChanged("TabTest_Visible")

                Return New CommandReplyContext(True)
            Case "SaveQnA"
                ' The screen returns to view mode whether or not the save succeeded. After a
                ' failed save the pair states are kept, so the next save resends them.
                Await SaveDataAsync()
                ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                Return New CommandReplyContext(True)
            Case "ExportToExcel"
                ' The export runs against this view model through IExcelViewModel.
                ExportGridToExcel(Me)
                Return New CommandReplyContext(True)
            Case "AddAlternateQuestion"
                Dim strNewQuestion As String = "New Alternate Question"
                ' Assumes a pair is selected. The new question is appended and then selected, for
                ' example a pair with two questions gets index 2.
                CurrentListViewModel.ItemModel.Questions.Add(strNewQuestion)
                CurrentListViewModel.SelectedIndex = CurrentListViewModel.ItemModel.Questions.Count - 1
                CurrentListViewModel.RefreshQuestions()
                CurrentListViewModel.RaisePropertyChanged("AdditionalQuestionsExpanderVisible")
                CurrentListViewModel.MarkAsModified()

                Return New CommandReplyContext(True)

            Case "DeleteAlternateQuestion"
                ' List.Remove deletes the first question whose text equals the selected one.
                ' Selection then moves to the last remaining question, or -1 once the list is
                ' empty.
                CurrentListViewModel.ItemModel.Questions.Remove(CurrentListViewModel.SelectedQuestion)
                CurrentListViewModel.SelectedIndex = CurrentListViewModel.ItemModel.Questions.Count - 1
                CurrentListViewModel.RefreshQuestions()
                CurrentListViewModel.RaisePropertyChanged("AdditionalQuestionsExpanderVisible")
                CurrentListViewModel.MarkAsModified()

                Return New CommandReplyContext(True)

        End Select

        Return New CommandReplyContext(False)
    End Function

    ''' <summary>
    ''' Builds one update per changed pair from VmList, mapping Modified, Added and Deleted states
    ''' to Replace, Add and delete operations. Persistent pairs are skipped.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Using uow As New UnitOfScreenUpdate(Me, XperiosLanguage.GetLanguageString("SavingQuestions", "Saving Questions & Answers"), 1, 2)

            Dim lstUpdateModel As New List(Of QNAUpdateModel)
            For Each objVM In VmList
                Dim strOp As String = ""
                If objVM.ObjectState = DataEnums.ObjectStateEnum.Modified Then
                    strOp = "Replace"
                ElseIf objVM.ObjectState = DataEnums.ObjectStateEnum.Added Then
                    strOp = "Add"
                ElseIf objVM.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                    strOp = "delete"
                End If

                If strOp <> "" Then
                    ' The update item carries the whole current pair (answer, id, metadata,
                    ' questions and source) rather than only the changed fields.
                    Dim UpdateItemModel As New QNAUpdateItemModel With {.Answer = objVM.ItemModel.Answer, .Id = objVM.ItemModel.Id, .Metadata = objVM.ItemModel.Metadata, .Questions = objVM.ItemModel.Questions, .Source = objVM.ItemModel.Source}
                    lstUpdateModel.Add(New QNAUpdateModel With {.Op = strOp, .Value = UpdateItemModel})
                End If
            Next
            ' When nothing has changed, no server call is made and a new default reply is
            ' returned.
            If lstUpdateModel.Count > 0 Then
                Using objProxy As New QnAProxy
                    Dim SaveReply As ServerReplyContext = Await objProxy.UpdateKBAsync(lstUpdateModel)
                    If SaveReply.Success Then
                        ' Only added and modified pairs are reset to Persistent. Deleted pairs
                        ' have been sent, so they are removed from VmList.
                        For Each objVM In VmList.Where(Function(x) x.ObjectState = DataEnums.ObjectStateEnum.Added OrElse x.ObjectState = DataEnums.ObjectStateEnum.Modified)
                            objVM.ObjectState = DataEnums.ObjectStateEnum.Persistent
                        Next
                        VmList.RemoveAll(Function(x) x.ObjectState = DataEnums.ObjectStateEnum.Deleted)
                        ' Modified is cleared only when the server accepts the batch, so the Save
                        ' tool stays visible after a failure.
                        Modified = False
                    Else
                        ' The error is shown, but the reply is still returned to the caller as it
                        ' came from the server.
                        DisplayErrorMessage("Save Questions", SaveReply.ErrorContext, True)
                    End If

                    Return SaveReply
                End Using
            End If

            Return New ServerReplyContext

        End Using
    End Function

    ''' <summary>
    ''' Asks the knowledge base for answers as the chosen audiences would receive them, using the
    ''' empty Guid for the master knowledge base and the current customer's id otherwise.
    ''' </summary>
    Private Async Function TestSearchAsync() As Task(Of CommandReplyContext)
        Dim ResponseModel As New ServerObjectListReplyContext(Of QNAAnswer)
        Using objProxy As New QnAProxy()
            If MasterKB Then
                ResponseModel = Await objProxy.AskQuestionAsync(TestQuestion, Guid.Empty.ToString, TestContactCategory)
            Else
                ResponseModel = Await objProxy.AskQuestionAsync(TestQuestion, CurrentCustomerModel.CustomerID.ToString, TestContactCategory)
            End If

        End Using

        ' On failure the previous answers are cleared, so AnswersVisible turns False instead of
        ' still showing an earlier result next to the error.
        If Not ResponseModel.Success Then
            TestAnswersList = Nothing
            DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), ResponseModel.ErrorContext.Message, True)
            Return New CommandReplyContext(False) With {.ErrorContext = ResponseModel.ErrorContext}
        End If

        ' On success the answer list replaces the old one, which also raises AnswersVisible.
        TestAnswersList = ResponseModel.ObjectList

        Return New CommandReplyContext(True)

    End Function


#End Region

#Region "General Actions"

    ''' <summary>
    ''' Clearing VmList first makes every call a full reload, never a merge with pairs already
    ''' shown.
    ''' </summary>
    Public Async Function LoadQuestionsAsync() As Task
        Try

            QuestionsLoaded = False
            VmList.Clear()
            Using objProxy As New QnAProxy
                Dim KBReply As New ServerObjectListReplyContext(Of QnAModel)

                If MasterKB Then
                    KBReply = Await objProxy.GetKBAsync(Guid.Empty, False)
                Else
                    KBReply = Await objProxy.GetKBAsync(CurrentCustomerModel.CustomerID, False)
                End If

                If Not KBReply.Success Then
                    DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("QnAError", "Error getting QnA records") & " " & KBReply.ErrorContext.Message, True)
                    ' Exit Try skips the filter defaults and the flag update below, which leaves
                    ' an empty list and the previous check-box state.
                    Exit Try
                Else
                    For Each objItem In KBReply.ObjectList
                        Dim objVM As New QnAViewModel(Me, objItem)
                        VmList.Add(objVM)
                    Next
                End If


            End Using

            'for all KB screens, the default is to show everything apart from the prospect questions
            Teacher_Checked = True
            ' The User flag is only switched on for the master knowledge base, so customer screens
            ' start with the four audience categories (bitmask 616).
            Booker_Checked = True
            Pupil_Checked = True
            School_Checked = True

            If MasterKB Then
                User_Checked = True
            End If

            QuestionsLoaded = True

            ' The list is raised once more after all the flags are set, because a flag that is
            ' already True raises no change and the list has been rebuilt.
            RaisePropertyChanged("VmFilteredList")

            RaisePropertyChanged("TabTest_Visible")

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#End Region

#Region "Search Filter"

    Public Property SearchText As String
        Get
            Return m_SearchText
        End Get
        Set(value As String)
            If ChangePropertyValue(m_SearchText, value) Then
                RaisePropertyChanged("SearchText")
                ' Every accepted change starts its own background task, and the debounce in
                ' ProcessSearchTextAsync decides which of them applies a filter.
                Task.Run(Async Function()
                             Await ProcessSearchTextAsync()
                         End Function)
            End If
        End Set
    End Property

    Private Async Function ProcessSearchTextAsync() As Task
        ' Captures the text as it was when this task started, so it can be compared after the
        ' delay.
        Dim strFilter As String = SearchText

        Await Task.Delay(200) 'wait 200ms to see if a new search character has been entered

        ' Only the task whose captured text is still current applies it. Typing "a" then "ab"
        ' within 200 ms makes the "a" task find "ab" and do nothing, while the "ab" task sets the
        ' filter. An empty text clears the filter and shows every pair.
        If strFilter = SearchText Then
            SearchFilter = SearchText.ToLower
            RaisePropertyChanged("VmFilteredList")
            RaisePropertyChanged("TabTest_Visible")
        End If

    End Function

#End Region

End Class
