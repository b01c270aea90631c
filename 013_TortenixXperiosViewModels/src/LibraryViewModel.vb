' Loads published library items from the customer database and, for customers other than number
' 100001, shared items from the master database as well. It wraps them as LibraryItemViewModel
' objects and builds a library, category, section and title tree, plus a flat MinimalList of the
' same title objects. Selecting a title, either directly or through ProcessCommandAsync with its
' GUID, logs the viewing in the background. UpdateRatingAsync then writes the user's rating onto
' that log. LoadLibraryItemsAsync must run before titles can be found, and a title's viewing must
' be logged before its rating is accepted, because m_LoggedTitle and the current log model hold
' that link.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LibraryViewModel
    Inherits DialogViewModel

#Region "Private Variables"
    ''' <summary>
    ''' Flat list of item view models taken from both sources, in load order: customer items first,
    ''' then master items. LoadResults walks it to build the tree.
    ''' </summary>
    Private m_vmLK As List(Of LibraryItemViewModel)
    ''' <summary>
    ''' Holds the same title objects that sit in the tree, one per vmLK entry. ProcessCommandAsync
    ''' searches it by ViewModelID.
    ''' </summary>
    Private m_MinimalList As List(Of OnlineResourceTitle)
    ''' <summary>
    ''' Top level of the tree, with one entry per distinct Library value. LoadResults adds to it in
    ''' place.
    ''' </summary>
    Private m_LibraryList As List(Of OnlineResourceLibrary)
    Private m_SelectedOnlineResourceLibrary As OnlineResourceLibrary
    Private m_SelectedCategory As OnlineResourceCategory
    Private m_SelectedSection As OnlineResourceSection
    Private m_SelectedTitle As OnlineResourceTitle

    Private m_LibraryItemType As LibraryItemModel.LibraryItemTypeEnum
    ''' <summary>
    ''' Passed unchanged to both proxy queries, so it selects which set of items is fetched.
    ''' </summary>
    Private m_TrainingContent As Boolean
    ''' <summary>
    ''' An empty filter lets every published item through. Otherwise an item's Tags must contain
    ''' this text.
    ''' </summary>
    Private m_TabFilter As String

    Private m_MinimalDisplay As Boolean
    ''' <summary>
    ''' Log record returned by the most recent successful LogViewingAsync. Each new viewing replaces
    ''' it rather than updating it.
    ''' </summary>
    Private _CurrentLibraryItemLogModel As LibraryItemLogModel = New LibraryItemLogModel
    ''' <summary>
    ''' Title that CurrentLibraryItemLogModel belongs to. UpdateRatingAsync compares against it by
    ''' reference, so a rebuilt but equal title object does not match.
    ''' </summary>
    Private m_LoggedTitle As OnlineResourceTitle

#End Region

#Region "Public Properties"

    Public Property vmLK As List(Of LibraryItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As List(Of LibraryItemViewModel))
            If ChangePropertyValue(Of List(Of LibraryItemViewModel))(m_vmLK, value) Then
                RaisePropertyChanged("vmLK")
            End If
        End Set
    End Property
    Public Property MinimalList As List(Of OnlineResourceTitle)
        Get
            Return m_MinimalList
        End Get
        Set(ByVal value As List(Of OnlineResourceTitle))
            If ChangePropertyValue(Of List(Of OnlineResourceTitle))(m_MinimalList, value) Then
                RaisePropertyChanged("MinimalList")
            End If
        End Set
    End Property

    Public Property LibraryList As List(Of OnlineResourceLibrary)
        Get
            Return m_LibraryList
        End Get
        Set(ByVal value As List(Of OnlineResourceLibrary))
            If ChangePropertyValue(Of List(Of OnlineResourceLibrary))(m_LibraryList, value) Then
                RaisePropertyChanged("LibraryList")
            End If
        End Set
    End Property

    Public Property SelectedOnlineResourceLibrary As OnlineResourceLibrary
        Get
            Return m_SelectedOnlineResourceLibrary
        End Get
        Set(ByVal value As OnlineResourceLibrary)
            If ChangePropertyValue(Of OnlineResourceLibrary)(m_SelectedOnlineResourceLibrary, value) Then
                RaisePropertyChanged("SelectedOnlineResourceLibrary")
            End If
        End Set
    End Property
    Public Property SelectedCategory As OnlineResourceCategory
        Get
            Return m_SelectedCategory
        End Get
        Set(ByVal value As OnlineResourceCategory)
            If ChangePropertyValue(Of OnlineResourceCategory)(m_SelectedCategory, value) Then
                RaisePropertyChanged("SelectedCategory")
            End If
        End Set
    End Property
    Public Property SelectedSection As OnlineResourceSection
        Get
            Return m_SelectedSection
        End Get
        Set(ByVal value As OnlineResourceSection)
            If ChangePropertyValue(Of OnlineResourceSection)(m_SelectedSection, value) Then
                RaisePropertyChanged("SelectedSection")
            End If
        End Set
    End Property
    Public Property SelectedTitle As OnlineResourceTitle
        Get
            Return m_SelectedTitle
        End Get
        Set(ByVal value As OnlineResourceTitle)
            ' Logging runs only when the selection actually changes, so selecting the same title
            ' again does not log a second viewing.
            If ChangePropertyValue(Of OnlineResourceTitle)(m_SelectedTitle, value) Then
                RaisePropertyChanged("SelectedTitle")
                If value IsNot Nothing Then
                    ' The setter does not wait for the log. A rating submitted right after a new
                    ' selection can still see the previous m_LoggedTitle, and UpdateRatingAsync
                    ' then refuses it.
                    Task.Run(Async Function()
                                 Await LogViewingAsync(value)
                             End Function)
                End If
            End If
        End Set
    End Property


    Public Property LibraryItemType As LibraryItemModel.LibraryItemTypeEnum
        Get
            Return m_LibraryItemType
        End Get
        Set(ByVal value As LibraryItemModel.LibraryItemTypeEnum)
            If ChangePropertyValue(Of LibraryItemModel.LibraryItemTypeEnum)(m_LibraryItemType, value) Then
                RaisePropertyChanged("LibraryItemType")
                ' LibraryItemTypeTemplate is derived from this value, so bindings on it must be
                ' told to refresh too.
                RaisePropertyChanged("LibraryItemTypeTemplate")
            End If
        End Set
    End Property

    Public Property TrainingContent As Boolean
        Get
            Return m_TrainingContent
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_TrainingContent, value) Then
                RaisePropertyChanged("TrainingContent")
            End If
        End Set
    End Property

    Public Property TabFilter As String
        Get
            Return m_TabFilter
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_TabFilter, value) Then
                RaisePropertyChanged("TabFilter")
            End If
        End Set
    End Property

    Public Property MinimalDisplay As Boolean
        Get
            Return m_MinimalDisplay
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_MinimalDisplay, value) Then
                RaisePropertyChanged("MinimalDisplay")
                ' MinimalDisplay also changes the result of LibraryItemTypeTemplate.
                RaisePropertyChanged("LibraryItemTypeTemplate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 in minimal mode whatever the item type is. Otherwise it returns the enum's integer
    ''' value, so LibraryItemType X with MinimalDisplay False yields the integer value of X.
    ''' </summary>
    Public ReadOnly Property LibraryItemTypeTemplate As Integer
        Get
            If MinimalDisplay = True Then
                Return 0
            Else
                Return LibraryItemType
            End If
        End Get
    End Property

    Private Property CurrentLibraryItemLogModel As LibraryItemLogModel
        Get

            Return _CurrentLibraryItemLogModel

        End Get
        Set(value As LibraryItemLogModel)

            _CurrentLibraryItemLogModel = value

        End Set
    End Property

    Public Property SelectedValuePath As String
        Get
            Return m_SelectedValuePath
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_SelectedValuePath, value) Then
                RaisePropertyChanged("SelectedValuePath")
            End If
        End Set
    End Property
    Private m_SelectedValuePath As String

#End Region

#Region "Shared Properties"

#End Region

#Region "Submodels"

#End Region

#Region "ReadOnly Properties"
    Public ReadOnly Property GetStartedVideos_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GetStartedVideos_Label", "A set of Get Started videos - coming soon")
        End Get
    End Property

    ''' <summary>
    ''' Only EBook_PDF items hide the resource URL. Every other type shows it.
    ''' </summary>
    Public ReadOnly Property DisplayResourceURL As Boolean
        Get
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.EBook_PDF Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Needs LibraryList and MinimalList to be non-null; LoadLibraryItemsAsync sets both first.
    ''' Libraries, categories and sections are found by matching name or else created, but a title
    ''' is always appended. For example, items A (Lib1/Cat1/Sec1) and B (Lib1/Cat1/Sec2) give one
    ''' library, one category and two sections. Two items with the same title give two title
    ''' entries.
    ''' </summary>
    Private Sub LoadResults()
        For Each vmLKTitle In vmLK

            ' This local shadows the SelectedOnlineResourceLibrary property. Building the tree
            ' therefore changes no selection and raises no PropertyChanged.
            Dim SelectedOnlineResourceLibrary = (From Library In LibraryList Where Library.Library = vmLKTitle.Library).FirstOrDefault
            If SelectedOnlineResourceLibrary Is Nothing Then

                SelectedOnlineResourceLibrary = New OnlineResourceLibrary With {.Library = vmLKTitle.Library, .CategoryList = New List(Of OnlineResourceCategory), .ParentOnlineResourceViewModel = Me}
                LibraryList.Add(SelectedOnlineResourceLibrary)

            End If

            Dim SelectedCategory = (From Category In SelectedOnlineResourceLibrary.CategoryList Where Category.Category = vmLKTitle.Category).FirstOrDefault
            If SelectedCategory Is Nothing Then

                ' Each new node keeps a link back to its parent, so a title can be traced upward
                ' through section, category and library.
                SelectedCategory = New OnlineResourceCategory With {.Category = vmLKTitle.Category, .SectionList = New List(Of OnlineResourceSection), .ParentOnlineResourceLibrary = SelectedOnlineResourceLibrary}
                SelectedOnlineResourceLibrary.CategoryList.Add(SelectedCategory)

            End If

            Dim SelectedSection = (From Category In SelectedCategory.SectionList Where Category.Section = vmLKTitle.Section).FirstOrDefault
            If SelectedSection Is Nothing Then

                SelectedSection = New OnlineResourceSection With {.Section = vmLKTitle.Section, .TitleList = New List(Of OnlineResourceTitle), .ParentOnlineResourceCategory = SelectedCategory}
                SelectedCategory.SectionList.Add(SelectedSection)

            End If

            ' The title keeps its source view model. LogViewingAsync reads that view model to pick
            ' the master or the customer database.
            Dim SelectedTitle As New OnlineResourceTitle With {.Title = vmLKTitle.Title, .LibraryItemViewModel = vmLKTitle, .ParentOnlineResourceSection = SelectedSection}
            SelectedSection.TitleList.Add(SelectedTitle)

            ' Adding to the list in place raises no change notification; the caller raises it
            ' after the loop.
            MinimalList.Add(SelectedTitle)


        Next

    End Sub


#End Region

#Region "Public Functions"
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' A null Param compares equal to "" here, so it is skipped. Any other text must be a GUID,
        ' because Guid.Parse throws on anything else.
        If CStr(Param) <> "" Then
            ' A GUID with no matching title sets the selection to Nothing, which triggers no
            ' logging.
            SelectedTitle = (From minTitle In MinimalList Where minTitle.ViewModelID = Guid.Parse(Param)).FirstOrDefault
        End If
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function

    Public Async Function LoadLibraryItemsAsync() As Task
        ' Reset before the first query, so an early failure leaves an empty title list.
        ' LibraryList and vmLK keep their earlier contents until the customer query succeeds.
        MinimalList = New List(Of OnlineResourceTitle)

        Dim lbr = Await (New LibraryItemProxy).GetLibraryItemModelListByTrainingContentAsync(TrainingContent)
        If lbr.Success = False Then
            BaseViewModel.DisplayErrorMessage("Read Library Items from User Database", lbr.ErrorContext)
            Exit Function
        End If

        LibraryList = New List(Of OnlineResourceLibrary)
        vmLK = New List(Of LibraryItemViewModel)
        For Each LibraryItem In lbr.ModelList
            ' Unpublished items are dropped before the tab filter is applied.
            If (LibraryItem.Publish = True) Then
                If TabFilter = "" OrElse LibraryItem.Tags.Contains(TabFilter) Then
                    vmLK.Add(New LibraryItemViewModel With {.ItemModel = LibraryItem, .MasterLibraryItem = False, .LibraryView = True})
                End If
            End If
        Next

        ' Master items are added only when the current customer number is not 100001.
        If XperiosViewModel.CurrentCustomerModel.CustomerNo <> 100001 Then
            Dim lbrM = Await (New LibraryItemProxy(True)).GetLibraryItemModelListByTrainingContentAsync(TrainingContent)
            If lbrM.Success = False Then
                BaseViewModel.DisplayErrorMessage("Read Library Items from Master", lbrM.ErrorContext)
                ' A failure in the master query exits before LoadResults. The customer items
                ' already in vmLK then never reach the tree, and MinimalList stays empty.
                Exit Function
            End If

            For Each LibraryItem In lbrM.ModelList
                If (LibraryItem.Publish = True) Then
                    ' From the master database, only items marked as shared are shown, and they
                    ' are flagged MasterLibraryItem so their viewing is logged there.
                    If (LibraryItem.SharedItem = True) Then
                        If TabFilter = "" OrElse LibraryItem.Tags.Contains(TabFilter) Then
                            vmLK.Add(New LibraryItemViewModel With {.ItemModel = LibraryItem, .MasterLibraryItem = True, .LibraryView = True})
                        End If
                    End If
                End If
            Next
        End If

        LoadResults()

        ' Raised by hand because LoadResults filled the existing list without assigning the
        ' property.
        RaisePropertyChanged("MinimalList")
    End Function

    Private Async Function LogViewingAsync(OnlineResourceTitle As OnlineResourceTitle) As Task(Of ServerReplyContext)
        Dim ContactID As Long

        ' Master items are logged against the contact ID that the master database holds for
        ' this user's ZendevioContactID. Customer-database items are logged against the local
        ' UserID.
        If OnlineResourceTitle.LibraryItemViewModel.MasterLibraryItem Then 'Retrieve the ContactID on the Master
            Dim ctr = Await (New ContactProxy(True)).GetContactModelListByZendevioContactIDAsync(XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID)
            If ctr.Success = False Then
                BaseViewModel.DisplayErrorMessage("Log Library Item View - Get Contact", ctr.ErrorContext)
                Return ctr.ToServerReplyContext
            End If
            ' When no master contact matches, nothing is logged and m_LoggedTitle keeps its old
            ' value, yet the method still goes on to clear SubmittedRating and return.
            If ctr.ModelList.Count > 0 Then
                ' If several contacts match, the first one is used.
                Dim rr = Await (New LibraryItemLogProxy(True)).LogViewing(OnlineResourceTitle.LibraryItemViewModel.LibraryItem, ctr.ModelList(0).ContactID)
                If rr.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Log Library Item View", rr.ErrorContext)
                    Return rr
                End If
                CurrentLibraryItemLogModel = rr.Model
                m_LoggedTitle = OnlineResourceTitle
            End If
        Else
            Dim rr2 = Await (New LibraryItemLogProxy).LogViewing(OnlineResourceTitle.LibraryItemViewModel.LibraryItem, XperiosViewModel.CurrentUserModel.UserID)
            If rr2.Success = False Then
                BaseViewModel.DisplayErrorMessage("Log Library Item View", rr2.ErrorContext)
                Return rr2
            End If
            CurrentLibraryItemLogModel = rr2.Model
            m_LoggedTitle = OnlineResourceTitle
        End If

        ' Reached only after a log attempt without error, so a failed log leaves SubmittedRating
        ' as it was.
        OnlineResourceTitle.SubmittedRating = False
        Return New ServerReplyContext
    End Function

    Public Async Function UpdateRatingAsync(OnlineResourceTitle As OnlineResourceTitle) As Task(Of ServerReplyContext)
        Dim lir As LibraryItemLogProxy
        If OnlineResourceTitle.LibraryItemViewModel.MasterLibraryItem Then
            lir = (New LibraryItemLogProxy(True))
        Else
            lir = (New LibraryItemLogProxy())
        End If

        ' The rating is written to the log from the most recent viewing. The proxy chosen
        ' above must point at the same database that LogViewingAsync used for that log.
        ' Nothing is written unless that log belongs to this title.
        If m_LoggedTitle IsNot OnlineResourceTitle Then
            Dim NotLogged As New ServerReplyContext
            NotLogged.SetError("Update Library Item Rating", "The viewing of this item has not been logged yet.", "")
            BaseViewModel.DisplayErrorMessage("Update Library Item Rating", NotLogged.ErrorContext)
            Return NotLogged
        End If
        ' The rating is copied onto the log model, and the title's UserRating is cleared before
        ' the save. If the save fails, the value survives only on CurrentLibraryItemLogModel.
        CurrentLibraryItemLogModel.Rating = OnlineResourceTitle.UserRating
        ' Marks the record as edited so the proxy writes it as an update.
        CurrentLibraryItemLogModel.ObjectState = DataEnums.ObjectStateEnum.Edited
        OnlineResourceTitle.UserRating = 0
        Dim rr = Await lir.UpdateLibraryItemLogModelAsync(CurrentLibraryItemLogModel)
        If rr.Success = False Then
            BaseViewModel.DisplayErrorMessage("Update Library Item Rating", rr.ErrorContext)
            Return rr
        End If
        ' Shown only after the update succeeds. The same successful reply is then returned to the
        ' caller.
        BaseViewModel.DisplayMessage("Submitted Rating", "Thanks for your feedback!")
        Return rr
    End Function

#End Region



End Class
