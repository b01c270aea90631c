' Backs a dialog that lists server-side query definitions grouped by section and subsection, lets
' the user narrow them with a text filter, select one by its ID, and move between selecting and
' running queries. LookupQueriesAsync does all loading, both for the first load and after each
' filter change. FilterChangedAsync waits before calling it, so fast typing triggers one lookup.
' The OperationMode property drives which toolbar buttons ShowToolBarTool reports as visible, and
' ProcessCommandAsync changes that mode. The CopyChat command hands the OpenAIReply text to
' ExtractDataViewModel as SQL and makes the extract panel visible.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.QuerySelectorViewModel


Public Class QuerySelectorViewModel
    Inherits DialogViewModel


#Region " Field Declarations "
    ''' <summary>
    ''' Starts in QuerySelect, so the first toolbar shows RunQuery and OpenAI and hides Previous.
    ''' </summary>
    Private m_OperationMode As OperationModeEnum = OperationModeEnum.QuerySelect

    ''' <summary>
    ''' Stays Nothing until the first lookup runs, then holds sections built from the last completed
    ''' lookup.
    ''' </summary>
    Private m_SectionList As List(Of QuerySectionViewModel)

    Private m_Filter As String

    ''' <summary>
    ''' Flat list of every query from the last lookup, searched by query ID when a GUID command
    ''' arrives.
    ''' </summary>
    Private _LKQueryViewModelList As List(Of LKQueryViewModel)

    Private m_SelectedLKQueryViewModel As LKQueryViewModel
    Private m_Prompt As String
    Private m_OpenAIReply As String
    Private m_ExtractDataViewModel As ExtractDataViewModel
    ''' <summary>
    ''' Shows the extract panel; only the CopyChat command sets it True.
    ''' </summary>
    Private m_ExtractVisible As Boolean = False
#End Region

#Region " Property Declarations "
    Public Enum OperationModeEnum
        QuerySelect = 1
        QueryRun = 2
        OpenAI = 3
    End Enum

    Public Property OperationMode As OperationModeEnum
        Get
            Return m_OperationMode
        End Get
        Set(value As OperationModeEnum)

            If ChangePropertyValue(Of OperationModeEnum)(m_OperationMode, value, "") = True Then
                RaisePropertyChanged("OperationMode")
                ' The toolbar is refreshed here because visibility of Previous, RunQuery and
                ' OpenAI depends on this mode.
                ToolbarCoordinator.RefreshToolbarOnce
            End If
        End Set
    End Property

    Public Property SectionList As List(Of QuerySectionViewModel)
        Get
            Return m_SectionList
        End Get
        Set(value As List(Of QuerySectionViewModel))
            If ChangePropertyValue(Of List(Of QuerySectionViewModel))(m_SectionList, value) = True Then
                RaisePropertyChanged("SectionList")
            End If
        End Set
    End Property

    Public ReadOnly Property SectionListEnumerator As IEnumerable(Of QuerySectionViewModel)
        Get
            ' Sorts by section name on each read; because SectionList is Nothing before the first
            ' lookup, reading this earlier fails.
            Return SectionList.OrderBy(Function(x) x.SectionName)
        End Get
    End Property

    Public Property Filter As String
        Get
            Return m_Filter
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_Filter, value) = True Then
                RaisePropertyChanged("Filter")
                ' The lookup runs in the background so typing is not blocked; FilterChangedAsync
                ' receives the value as it was at this keystroke.
                Task.Run(Async Function()
                             Await FilterChangedAsync(value)
                         End Function)

            End If

        End Set
    End Property

    Public ReadOnly Property Filter_ToolTip As String
        Get
            Return "Type in the search filter"
        End Get
    End Property

    Public Property LKQueryViewModelList As List(Of LKQueryViewModel)
        Get
            Return _LKQueryViewModelList
        End Get
        Set(value As List(Of LKQueryViewModel))
            ' Raises no change notification, unlike the other setters; LookupQueriesAsync sets it
            ' together with SectionList.
            _LKQueryViewModelList = value
        End Set

    End Property
    Public Property SelectedLKQueryViewModel As LKQueryViewModel
        Get
            Return m_SelectedLKQueryViewModel
        End Get
        Set(value As LKQueryViewModel)
            If ChangePropertyValue(Of LKQueryViewModel)(m_SelectedLKQueryViewModel, value) = True Then
                RaisePropertyChanged("SelectedLKQueryViewModel")
            End If
        End Set
    End Property


    Public ReadOnly Property OpenAI_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OpenAI_Label", "OpenAI")
        End Get
    End Property

    Public Property Prompt As String
        Get
            Return m_Prompt
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_Prompt, value, "") = True Then
                RaisePropertyChanged("Prompt")
            End If
        End Set
    End Property
    Public Property OpenAIReply As String
        Get
            Return m_OpenAIReply
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_OpenAIReply, value, "") = True Then
                RaisePropertyChanged("OpenAIReply")
            End If
        End Set
    End Property

    Public Property ExtractDataViewModel As ExtractDataViewModel
        Get
            Return m_ExtractDataViewModel
        End Get
        Set(value As ExtractDataViewModel)
            If ChangePropertyValue(Of ExtractDataViewModel)(m_ExtractDataViewModel, value) = True Then
                RaisePropertyChanged("ExtractDataViewModel")
            End If
        End Set
    End Property

    Public Property ExtractVisible As Boolean
        Get
            Return m_ExtractVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ExtractVisible, value) = True Then
                RaisePropertyChanged("ExtractVisible")
            End If
        End Set
    End Property

#End Region

#Region " Private Functions "
    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()


    End Sub

#End Region


    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ' The Previous, RunQuery and OpenAI items ask ShowToolBarTool and SetToolBarToolTip each
        ' time, so their state follows OperationMode after each refresh.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Previous", .ButtonPath = "Backward", .ToolBarToolTip = "Previous Stage",
                               .ToolBarItemVisibleAction = Function()
                                                               Return ShowToolBarTool("Previous")
                                                           End Function,
                               .ToolBarItemToolTipAction = Function()
                                                               Return SetToolBarToolTip("Previous")
                                                           End Function
                               })
        ToolBarItems.Add(New ToolBarItem() With {.ButtonPath = "QuerySelector", .ToolBarItemKey = "RunQuery", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RunQuery", "Run Query"),
                                               .ToolBarItemVisibleAction = Function()
                                                                               Return ShowToolBarTool("RunQuery")
                                                                           End Function,
                                               .ToolBarItemToolTipAction = Function()
                                                                               Return SetToolBarToolTip("RunQuery")
                                                                           End Function
                                               })
        ToolBarItems.Add(New ToolBarItem() With {.ButtonPath = "OpenAI", .ToolBarItemKey = "OpenAI", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenAI", "Open AI"),
                                               .ToolBarItemVisibleAction = Function()
                                                                               Return ShowToolBarTool("OpenAI")
                                                                           End Function,
                                               .ToolBarItemToolTipAction = Function()
                                                                               Return SetToolBarToolTip("OpenAI")
                                                                           End Function
                                               })
        Return ToolBarItems
    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Keys not named below keep whatever the base class decided.
        Dim ReturnValue As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        Select Case ToolBarItemKey
            ' The dialog never shows the base class's exit and save buttons.
            Case "ExitWindow", "SaveAndCloseRecord", "SaveRecord"
                ReturnValue = False
            Case "Previous"
                ' Previous returns to query selection, so it appears only in the other modes.
                ReturnValue = OperationMode <> OperationModeEnum.QuerySelect
            Case "RunQuery"
                ReturnValue = OperationMode = OperationModeEnum.QuerySelect
            Case "OpenAI"
                ReturnValue = OperationMode = OperationModeEnum.QuerySelect
        End Select
        Return ReturnValue
    End Function


    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The first load uses the current Filter, which is still Nothing; VB's string comparison
        ' treats Nothing as equal to "", so no WHERE clause is sent and every query is returned.
        Dim Reply As ServerReplyContext = Await LookupQueriesAsync()


        Return Reply
    End Function
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            ' Named commands return here and never reach the base class handler.
            Case "Previous"
                OperationMode = OperationModeEnum.QuerySelect
                Return New CommandReplyContext(True)
            Case "RunQuery"
                OperationMode = OperationModeEnum.QueryRun
                Return New CommandReplyContext(True)

            Case "OpenAI"

                Return New CommandReplyContext(True)
            Case "SendPrompt"

                Return New CommandReplyContext(True)
            Case "ClearChat"

                Return New CommandReplyContext(True)
            Case "CopyChat"
                ' The stage is set to QuerySelect first, then the SQL text, then QueryDisplay, so
                ' the display stage is entered after the new text is in place.
                ExtractDataViewModel.ExtractStage = ExtractDataViewModel.ExtractStageEnum.QuerySelect
                ExtractDataViewModel.SQLCMD = OpenAIReply
                ExtractDataViewModel.ExtractStage = ExtractDataViewModel.ExtractStageEnum.QueryDisplay
                ExtractVisible = True
                Return New CommandReplyContext(True)

            Case Else
                ' Any other parameter is treated as a possible query ID; a GUID that matches no
                ' loaded query sets the selection to Nothing, and either way the base handler
                ' still runs.
                Dim m_SelectedLKQueryGuid As Guid
                If Guid.TryParse(Param, m_SelectedLKQueryGuid) = True Then
                    SelectedLKQueryViewModel = LKQueryViewModelList.Where(Function(x) x.LKQueryModel.QueryID = m_SelectedLKQueryGuid).FirstOrDefault
                End If
        End Select

        Return Await MyBase.ProcessCommandAsync(Param)

    End Function

    Private Async Function FilterChangedAsync(ChangedFilter As String) As Task(Of Boolean)
        ' Debounce: if the user types "a" then "ab" within 500 ms, the "a" call finds Filter is
        ' now "ab" and returns without a lookup; only the "ab" call queries the server.
        Await Task.Delay(500)
        If ChangedFilter <> Filter Then
            Return True
        End If

        Dim Reply = Await LookupQueriesAsync()


        Return True
    End Function

    Private Async Function LookupQueriesAsync() As Task(Of ServerReplyContext)
        ' Both lists are emptied at once, so the view shows nothing while the lookup is in
        ' progress, and stays empty if the lookup fails or is dropped as stale.
        SectionList = New List(Of QuerySectionViewModel)
        LKQueryViewModelList = New List(Of LKQueryViewModel)
        ' The filter is copied so that a later change can be detected once the server replies.
        Dim LookupFilter = Filter
        Dim NewSectionList As New List(Of QuerySectionViewModel)
        Dim NewLKQueryViewModelList As New List(Of LKQueryViewModel)

        Using qp As New QueryProxy(True, False)


            Dim WhereClause = ""
            If LookupFilter <> "" Then
                ' Apostrophes are doubled for the SQL literal: filter O'Brien gives QueryDsc like
                ' '%O''Brien%' or Tags like 'O''Brien%', so descriptions match anywhere but tags
                ' must start with the text.
                Dim SafeFilter = LookupFilter.Replace("'", "''")
                WhereClause = $"QueryDsc like '%{SafeFilter}%' or Tags like '{SafeFilter}%'"
            End If

            Dim Reply As ServerLKModelListReplyContext(Of LKQueryModel)
            Reply = Await qp.QueryLookupAsync(WhereClause)
            ' On failure the server's reply is passed back, and the lists stay empty.
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            ' A reply for a filter the user has already changed is thrown away; the newer filter's
            ' own lookup will fill the lists.
            If LookupFilter <> Filter Then
                Return New ServerReplyContext
            End If
            For Each QueryModel In Reply.ModelList

                ' Each query goes into the flat list and into exactly one subsection, so both hold
                ' the same view model instances.
                Dim LKQueryViewModel As New LKQueryViewModel With {.LKQueryModel = QueryModel}
                NewLKQueryViewModelList.Add(LKQueryViewModel)
                ' The section comes from the description of the QuerySectionEnum value; an empty
                ' description is grouped under Miscellaneous.
                Dim SectionName = GetEnumDescription(CType(QueryModel.QuerySection, QueryModel.QuerySectionEnum))
                If SectionName = "" Then
                    SectionName = "Miscellaneous"
                End If
                ' Sections are found by exact name, so queries sharing a section description share
                ' one entry.
                Dim SectionModel As QuerySectionViewModel = NewSectionList.Where(Function(x) x.SectionName = SectionName).FirstOrDefault
                If SectionModel Is Nothing Then
                    SectionModel = New QuerySectionViewModel With {.SectionName = SectionName, .SubSectionList = New List(Of QuerySubSectionViewModel)}
                    NewSectionList.Add(SectionModel)
                End If

                Dim SubSectionName = QueryModel.QuerySubSection
                If SubSectionName = "" Then
                    SubSectionName = "Miscellaneous"
                End If
                ' Subsection names are unique only within their section; the same subsection name
                ' under two sections yields two separate entries.
                Dim SubSectionModel = SectionModel.SubSectionList.Where(Function(x) x.SubSectionName = SubSectionName).FirstOrDefault
                If SubSectionModel Is Nothing Then
                    SubSectionModel = New QuerySubSectionViewModel With {.SubSectionName = SubSectionName, .LKQueryViewModelList = New List(Of LKQueryViewModel)}
                    SectionModel.SubSectionList.Add(SubSectionModel)
                End If


                SubSectionModel.LKQueryViewModelList.Add(LKQueryViewModel)
            Next
        End Using

        ' The filled lists are set only now; the view is told here.
        LKQueryViewModelList = NewLKQueryViewModelList
        ' The field is written directly and then the event is raised by hand, so one notification
        ' fires for the finished list.
        m_SectionList = NewSectionList
        RaisePropertyChanged("SectionList")
        Return New ServerReplyContext
    End Function

End Class
