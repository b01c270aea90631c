' A dialog view model that lists processed pay dates and, for the selected date, the claims
' processed on it. Dataload fetches the dates and asks that collection to make its first item
' current. The claims fetch itself runs from the setter of
' CurrentTeacherPayClaim_SelectPayProcessedDatesViewModel. The toolbar's Excel button and
' communication tools read the claims collection's filtered and selected lists. Commands go to the
' base first, and only unhandled ones reach export or communication handling.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class BusManTeacherPayProcessedViewModel
    Inherits DialogViewModel

#Region "Declarations"

    Dim _TeacherPayClaim_SelectPayProcessedDatesViewModelCollection As TeacherPayClaim_SelectPayProcessedDatesViewModelCollection
    Dim _TeacherPayClaim_SelectProcessedClaimsViewModelCollection As TeacherPayClaim_SelectProcessedClaimsViewModelCollection
    ''' <summary>
    ''' Backing field for the selected pay date, written only through ChangePropertyValue in the
    ''' property setter.
    ''' </summary>
    Dim m_CurrentTeacherPayClaim_SelectPayProcessedDatesViewModel As TeacherPayClaim_SelectPayProcessedDatesViewModel

#End Region

#Region "Properties"

    Public Property TeacherPayClaim_SelectPayProcessedDatesViewModelCollection() As TeacherPayClaim_SelectPayProcessedDatesViewModelCollection
        Get
            Return _TeacherPayClaim_SelectPayProcessedDatesViewModelCollection
        End Get
        Set(ByVal value As TeacherPayClaim_SelectPayProcessedDatesViewModelCollection)
            _TeacherPayClaim_SelectPayProcessedDatesViewModelCollection = value
        End Set
    End Property

    Public Property TeacherPayClaim_SelectProcessedClaimsViewModelCollection() As TeacherPayClaim_SelectProcessedClaimsViewModelCollection
        Get
            Return _TeacherPayClaim_SelectProcessedClaimsViewModelCollection
        End Get
        Set(ByVal value As TeacherPayClaim_SelectProcessedClaimsViewModelCollection)
            _TeacherPayClaim_SelectProcessedClaimsViewModelCollection = value
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Label() As String
        Get
            Return "Processed Date"
        End Get
    End Property

    Public Property CurrentTeacherPayClaim_SelectPayProcessedDatesViewModel() As TeacherPayClaim_SelectPayProcessedDatesViewModel
        Get
            Return m_CurrentTeacherPayClaim_SelectPayProcessedDatesViewModel
        End Get
        Set(value As TeacherPayClaim_SelectPayProcessedDatesViewModel)

            ' The notification and the claims reload run only when ChangePropertyValue returns
            ' True. Setting Nothing raises the notification but loads nothing.
            If ChangePropertyValue(Of TeacherPayClaim_SelectPayProcessedDatesViewModel)(m_CurrentTeacherPayClaim_SelectPayProcessedDatesViewModel, value, "") Then
                RaisePropertyChanged("CurrentTeacherPayClaim_SelectPayProcessedDatesViewModel")


                'We are to get the processed claims here
                If value Is Nothing Then Exit Property
                ' The fetch is fire-and-forget, so the setter returns before claims arrive. Only
                ' the date part of PayClaimProcessed is sent. The toolbar is refreshed before the
                ' call and again on success, while a failure shows an error instead.
                Task.Run(
                    Async Function()
                        ToolbarCoordinator.RefreshToolbarOnce()
                        Dim tServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectProcessedClaimsModel) = Await Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection.GetItemsAsync(
                            value.PayClaimProcessed.Value.Date)
                        If tServerReply.Success = False Then
                            DisplayErrorMessage("Get Claims", tServerReply.ErrorContext, True, Nothing)
                        Else
                            ToolbarCoordinator.RefreshToolbarOnce()
                        End If
                    End Function)

            End If
        End Set
    End Property

#End Region

#Region "Initialisation"

    Public Overrides Sub InitialiseViewModel()

        ' Both collections are built before the base initialisation and before any dataload or
        ' toolbar callback reads them.
        TeacherPayClaim_SelectPayProcessedDatesViewModelCollection = New TeacherPayClaim_SelectPayProcessedDatesViewModelCollection(Me, Nothing)
        TeacherPayClaim_SelectProcessedClaimsViewModelCollection = New TeacherPayClaim_SelectProcessedClaimsViewModelCollection(Me, Nothing)
        MyBase.InitialiseViewModel()

    End Sub


    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The base result is discarded. The separator and Excel button are appended to the shared
        ' ToolBarItems list after the base entries, followed by the communication tools.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' Visibility and tooltip are lambdas evaluated later, so the button follows the grid's
        ' current contents rather than its state at definition time.
        ToolBarItems.Add(
            New ToolBarItem With {
            .ToolBarItemKey = "ExportToExcel",
            .ToolBarToolTip = XperiosLanguage.GetLanguageString("Excel", "Open Grid in Excel"),
            .ButtonPath = "ExportToExcel",
            .ToolBarItemVisibleAction = (Function() Me.ShowToolBarTool("ExportToExcel")),
            .ToolBarItemToolTipAction = (Function() Me.SetToolBarToolTip("ExportToExcel"))})

        DefineCommunicationTools()

        Return ToolBarItems

    End Function

    ''' <summary>
    ''' With three claims selected, SendMail, SendSMS and SecureMessage are enabled but
    ''' AddJournalEntry is not. It needs exactly one selected claim. Unknown keys return False,
    ''' never Nothing.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?

        Select Case ToolBarItemKey
            Case "SendMail"
                If Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection.SelectedViewModelList.Count > 0 Then
                    Return True
                Else
                    Return False
                End If

            Case "SendSMS"
                If Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection.SelectedViewModelList.Count > 0 Then
                    Return True
                Else
                    Return False
                End If

            Case "SecureMessage"
                If Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection.SelectedViewModelList.Count > 0 Then
                    Return True
                Else
                    Return False
                End If

            Case "AddJournalEntry"
                If Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection.SelectedViewModelList.Count = 1 Then
                    Return True
                Else
                    Return False
                End If

            Case Else
                Return False

        End Select


    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' The base answer stands for every key except ExportToExcel, which is overridden below.
        Dim tToolBarItemVisibleAction As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        Select Case ToolBarItemKey

            Case "ExportToExcel"
                ' This counts the filtered list, so a filter that hides every loaded claim also
                ' hides the export button.
                tToolBarItemVisibleAction = (Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection.VmFilteredList.Count > 0)

        End Select

        Return tToolBarItemVisibleAction

    End Function

#End Region

#Region "Dataload"

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' This is set before any data is requested.
        UseStandardMenuActions = False

        'get the initial set of pay dates
        Dim tServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayProcessedDatesModel) = Await Me.TeacherPayClaim_SelectPayProcessedDatesViewModelCollection.GetItemsAsync()
        ' If the dates fetch fails, no date is made current, so no claims load. The failed reply
        ' is still returned to the caller.
        If tServerReply.Success Then
            Await Me.TeacherPayClaim_SelectPayProcessedDatesViewModelCollection.SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.First, True)
        End If

        Return tServerReply

    End Function

#End Region

#Region "Processing"

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' Commands the base handles are returned unchanged. Only those it leaves unprocessed are
        ' examined here.
        Dim tCommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

        If tCommandReply.CommandProcessed = False Then

            Select Case CStr(Param)
                Case "ExportToExcel"
                    ExportGridToExcel(Me.TeacherPayClaim_SelectProcessedClaimsViewModelCollection)
                    ' The export returns a fresh processed reply without awaiting anything.
                    Return New CommandReplyContext(True)

                Case Else
                    ' Every other command string, including unknown ones, is passed to
                    ' communication handling, and its reply becomes the result.
                    tCommandReply = Await Me.ProcessCommunicationCommandAsync(CStr(Param))

            End Select

        End If

        Return tCommandReply
    End Function

#End Region

End Class
