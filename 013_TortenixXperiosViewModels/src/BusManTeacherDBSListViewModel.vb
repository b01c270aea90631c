''' <summary>
''' Lists teacher DBS records for a chosen academic year and lets the user reach the listed teachers
''' by mail, SMS, secure message or journal entry. It owns a
''' Teacher_SelectTeacherDBSInfoViewModelCollection that InitialiseViewModel creates. It merges that
''' collection's toolbar into its own, and it hands commands the base class does not process first
''' to the collection, then to the communication handler. InitialiseDataloadAsync loads the academic
''' years and picks the current one. Setting that year starts LoadDBSListAsync on a background task,
''' which refills the collection's filtered list under a lock. Toggling ShowVenueDetail reloads the
''' list the same way, and ShowDBSTracking is copied into the collection.
''' </summary>
Public Class BusManTeacherDBSListViewModel : Inherits DialogViewModel

    ''' <summary>
    ''' Assigned in InitialiseViewModel. The toolbar, command, communication and ShowDBSTracking
    ''' members below dereference it with no null check, so initialisation has to happen before any
    ''' of them run.
    ''' </summary>
    Public Property Teacher_SelectTeacherDBSInfoViewModelCollection As Teacher_SelectTeacherDBSInfoViewModelCollection
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_LKAcademicYearViewModel As LKAcademicYearViewModel
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' Each read builds a new list that holds only years up to the current one. For
            ' example, with CurrentAcademicYearNo = 5 and stored years 4, 5 and 6, the getter
            ' returns 4 and 5, while the backing field still holds all three.
            Return m_AcademicYearLK.Where(Function(x) x.AcademicYearNo <= CurrentAcademicYearNo).ToList
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(m_AcademicYearLK, value) Then
                RaisePropertyChanged("AcademicYearLK")
            End If
        End Set
    End Property
    Private m_ShowVenueDetail As Boolean
    ''' <summary>
    ''' Serialises the Clear-then-Load in LoadDBSListAsync, since both the year setter and the venue
    ''' setter can start overlapping reloads on thread-pool tasks.
    ''' </summary>
    Private ReadOnly m_DBSListLock As New Object
    Private m_ShowDBSTracking As Boolean
    Public Property ShowDBSTracking As Boolean
        Get
            Return m_ShowDBSTracking
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowDBSTracking, value) Then
                RaisePropertyChanged("ShowDBSTracking")
                ' Runs only when the value actually changed, and keeps the collection's flag in
                ' step with this dialog's flag.
                Teacher_SelectTeacherDBSInfoViewModelCollection.ShowDBSTracking = ShowDBSTracking
            End If
        End Set
    End Property

    Public ReadOnly Property VenueDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("VenueDetail_Label", "Show Venue Detail")
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property
    Public ReadOnly Property SelectAcademicYear_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectAcademicYear_ToolTip", "Select Academic Year")
        End Get
    End Property
    Public ReadOnly Property DBSTracking_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DBSTracking_Label", "Show DBS Tracking")
        End Get
    End Property
    Public Overrides Sub InitialiseViewModel()
        ' Passes this dialog in both constructor arguments and creates the collection before the
        ' base initialisation runs.
        Teacher_SelectTeacherDBSInfoViewModelCollection = New Teacher_SelectTeacherDBSInfoViewModelCollection(Me, Me)
        MyBase.InitialiseViewModel()
    End Sub


    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ' The collection's tools are merged into this dialog's ToolBarItems first, and the
        ' communication tools are added after them.
        XperiosViewModel.MergeToolbars(ToolBarItems, Teacher_SelectTeacherDBSInfoViewModelCollection.DefineMenuToolBar)

        DefineCommunicationTools()

        Return ToolBarItems
    End Function
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base answer wins whenever it has a value, including False. Only Nothing from the
        ' base defers the key to the collection.
        Return If(MyBase.ShowToolBarTool(ToolBarItemKey),
            Teacher_SelectTeacherDBSInfoViewModelCollection.ShowToolBarTool(ToolBarItemKey))
    End Function
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        Dim ValidMailingRecipient = False
        Dim ValidSMSRecipient = False
        Dim ValidTeacherRecipient = False
        ' In checkbox mode the loop stops at the first selected teacher who has any contact route,
        ' so at most one flag is set, with priority contact ID, then work email, then mobile. For
        ' example, if the first such teacher has both a ZendevioContactID and an email, only
        ' Messaging/SecureMessage is enabled and SendMail stays disabled. Selected teachers with
        ' no route are skipped.
        If Teacher_SelectTeacherDBSInfoViewModelCollection.ShowSelectCheckBox Then
            For Each Teacher As Teacher_SelectTeacherDBSInfoViewModel In Teacher_SelectTeacherDBSInfoViewModelCollection.VmList.Where(Function(x) x.IsSelected)
                If Teacher.ZendevioContactID IsNot Nothing Then
                    ValidTeacherRecipient = True
                    Exit For
                ElseIf Not Teacher.WorkEmail = "" Then
                    ValidMailingRecipient = True
                    Exit For
                ElseIf Not Teacher.Mobile1 = "" Then
                    ValidSMSRecipient = True
                    Exit For
                End If
            Next
        ElseIf Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel IsNot Nothing Then
            ValidTeacherRecipient = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.ZendevioContactID IsNot Nothing
            ValidMailingRecipient = Not Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.WorkEmail = ""
            ValidSMSRecipient = Not Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.Mobile1 = ""
        End If

        Dim Result As Boolean?
        ' AddJournalEntry is always enabled. Unknown keys return Nothing so that a caller can fall
        ' back to its own rule.
        Select Case ToolBarItemKey
            Case "SendMail"
                If ValidMailingRecipient Then
                    Result = True
                Else : Result = False
                End If
            Case "SendSMS"
                If ValidSMSRecipient Then
                    Result = True
                Else : Result = False
                End If
            Case "Messaging", "SecureMessage"
                If ValidTeacherRecipient Then
                    Result = True
                Else : Result = False
                End If
            Case "AddJournalEntry"
                Result = True
            Case Else
                Result = Nothing
        End Select

        Return Result
    End Function
    Public Sub SendMessage(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum)
        Dim CommunicationViewModel As New CommunicationsViewModel(Me, ParentViewModel, CommunicationMode)

        CommunicationViewModel.DefineStandardContactList()
        Dim ReturnView
        ' SMS and SecureMessage get their own views; every other mode opens the journal entry
        ' view.
        Select Case CommunicationMode
            Case CommunicationsViewModel.CommunicationModeEnum.SMS
                ReturnView = (CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucSMS", CommunicationViewModel))
            Case CommunicationsViewModel.CommunicationModeEnum.SecureMessage
                ReturnView = (CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucSecureMessage", CommunicationViewModel))
            Case Else
                ReturnView = (CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucJournalEntry", CommunicationViewModel))
        End Select
        Dim Flyin As New DisplayPanelViewModel With {
            .View = ReturnView,
            .ViewModel = CommunicationViewModel
        }
        ' Closing only hides the flyin panel, and the panel is then shown straight away, before
        ' the recipients are filled in.
        CommunicationViewModel.CloseAction = Sub() CommunicationViewModel.DisplayContainerViewModel.FlyinPanelShow = False

        CommunicationViewModel.DisplayContainerViewModel.FlyinPanel = Flyin
        CommunicationViewModel.DisplayContainerViewModel.FlyinPanelShow = True
        ' The mode depends on the size of the filtered list alone, whether or not checkboxes are
        ' shown. One row or none gives Normal.
        If Teacher_SelectTeacherDBSInfoViewModelCollection.FilteredViewModelList.Count > 1 Then
            CommunicationViewModel.RecipientMode = CommunicationsViewModel.RecipientModeEnum.List
        Else
            CommunicationViewModel.RecipientMode = CommunicationsViewModel.RecipientModeEnum.Normal
        End If

        ' Checkbox mode adds every row of FilteredViewModelList, not only the ticked ones, sorted
        ' by last name and then first name. Each row starts selected.
        If Teacher_SelectTeacherDBSInfoViewModelCollection.ShowSelectCheckBox Then
            For Each Teacher As Teacher_SelectTeacherDBSInfoViewModel In Teacher_SelectTeacherDBSInfoViewModelCollection.FilteredViewModelList.OrderBy(Function(x) x.LastName).ThenBy(Function(x) x.FirstName)
                Dim CommunicationInfo = New CommunicationInfoViewModel With {
                        .ContactID = Teacher.ContactID,
                        .Email = Teacher.WorkEmail,
                        .Individual = True,
                        .FirstName = Teacher.FirstName,
                        .ContactName = Teacher.LastName,
                        .Mobile = Teacher.Mobile1,
                        .IsSelected = True,
                        .DataObject = Teacher
                    }
                ' For SMS, a row whose mobile equals "" is still listed but unticked, so it stays
                ' visible without being messaged.
                If CommunicationMode = CommunicationsViewModel.CommunicationModeEnum.SMS AndAlso CommunicationInfo.Mobile = "" Then CommunicationInfo.IsSelected = False
                CommunicationViewModel.Recipients.Add(CommunicationInfo)
            Next
        ElseIf Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel IsNot Nothing Then
            CommunicationViewModel.Recipients.Add(
                    New CommunicationInfoViewModel With {
                        .ContactID = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.ContactID,
                        .Email = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.WorkEmail,
                        .Individual = True,
                        .FirstName = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.FirstName,
                        .ContactName = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.LastName,
                        .Mobile = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel.Mobile1,
                        .IsSelected = True,
                        .DataObject = Teacher_SelectTeacherDBSInfoViewModelCollection.CurrentListViewModel
                    }
                    )
        End If
        ' Raised after all recipients are added, so that the view re-reads the selection from the
        ' filled list.
        CommunicationViewModel.RaisePropertyChanged("SelectedMailRecipients")
    End Sub
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return Await LoadTeacherDBSAsync()
    End Function
    Public Async Function LoadTeacherDBSAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext = Await New AcademicYearProxy().AcademicYearLookupAsync("")
        Dim AcademicYears As New List(Of LKAcademicYearViewModel)
        ' When the lookup fails, the list is replaced with an empty one instead of keeping earlier
        ' years, so the combo box shows nothing.
        If ReplyContext.Success Then
            For Each AcademicYear As Models.LKAcademicYearModel In ReplyContext.ModelList
                AcademicYears.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = AcademicYear})
            Next
            AcademicYearLK = AcademicYears
        Else
            AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        RaisePropertyChanged("AcademicYearLK")
        ' Selects the entry whose number equals the current year, or Nothing if none matches.
        ' Going through the property setter is what starts the DBS list load.
        LKAcademicYearViewModel = AcademicYearLK.Where(Function(x) x.AcademicYearNo = CurrentAcademicYearNo).FirstOrDefault

        ' A new reply context is returned whatever the outcome of the year lookup, so a failed
        ' lookup is not reported to the caller.
        Return New ServerReplyContext
    End Function
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim ReplyContext = Await MyBase.ProcessCommandAsync(Param)
        ' Commands the base class handles stop here. The Select Case that follows has only Case
        ' Else, so every other command goes to the collection and then to the communication
        ' handler.
        If ReplyContext.CommandProcessed Then Return ReplyContext

        Select Case CType(Param, String)
            Case Else
                ReplyContext = Await Teacher_SelectTeacherDBSInfoViewModelCollection.ProcessCommandAsync(Param)
                If Not ReplyContext.CommandProcessed Then ReplyContext = Await ProcessCommunicationCommandAsync(CType(Param, String))
        End Select

        Return ReplyContext

    End Function

    Public Async Function LoadDBSListAsync() As Task
        ' With no year selected, Guid.Empty is sent as the year ID. The first argument is always
        ' Nothing.
        Dim ReplyContext = Await New Teacher_SelectTeacherDBSInfoProxy().SelectByAsync(Nothing, If(LKAcademicYearViewModel Is Nothing, Guid.Empty, LKAcademicYearViewModel.ID))

        ' On a failed reply the existing rows are left as they are, not cleared.
        If ReplyContext.Success Then
            SyncLock m_DBSListLock
                Teacher_SelectTeacherDBSInfoViewModelCollection.FilteredViewModelList.Clear()
                Teacher_SelectTeacherDBSInfoViewModelCollection.FilteredViewModelList.Load(ReplyContext.ModelList)
            End SyncLock
        End If

    End Function

    Public Property LKAcademicYearViewModel As LKAcademicYearViewModel
        Get
            Return m_LKAcademicYearViewModel
        End Get
        Set(ByVal value As LKAcademicYearViewModel)
            If ChangePropertyValue(Of LKAcademicYearViewModel)(m_LKAcademicYearViewModel, value) Then
                RaisePropertyChanged("LKAcademicYearViewModel")
                ' Started without being awaited, so the setter returns at once and any exception
                ' from the load is not observed here. Two quick changes can run two loads, and the
                ' lock only keeps each Clear-and-Load pair whole.
                Task.Run(
                Async Function()
                    Await LoadDBSListAsync()
                End Function
            )
            End If
        End Set
    End Property
    Public Property ShowVenueDetail As Boolean
        Get
            Return m_ShowVenueDetail
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowVenueDetail, value) Then
                RaisePropertyChanged("ShowVenueDetail")
                ' The toggle reloads through the same background path as a year change.
                ' LoadDBSListAsync sends only the year ID, so the request itself is the same as
                ' for a year reload.
                Task.Run(
                Async Function()
                    Await LoadDBSListAsync()
                End Function
            )
            End If
        End Set
    End Property


End Class
