' Backs a study member row with lookup loading, on-demand detail sections and toolbar command
' handling. Expanding a section starts its load on a background task that is not awaited, so the
' property setter returns before the data arrives. Commands can edit the study, publish an offer
' for this member, or restore it, and any other command is passed to the base class. Study items
' are stored on the parent collection, so all members of that collection share them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Fetches only when no lookup is cached or the cached ID differs from PreviousStudyMember. On
    ''' a failed reply it shows an error and keeps the old cache. On success it raises change
    ''' notices for the lookup and display name and reports the lookup as populated.
    ''' </summary>
    Public Async Function EnsurePreviousStudyMember_StudyMemberLKLoaded() As Task
        If Me.m_PreviousStudyMember_StudyMemberLK Is Nothing OrElse Me.m_PreviousStudyMember_StudyMemberLK.ID <> Me.PreviousStudyMember Then
            Dim Proxy As New StudyMemberProxy
            Dim ServerReply = Await Proxy.StudyMemberLookupItemAsync(CType(Me.PreviousStudyMember, Guid), False)
            If Not ServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup StudyMember", ServerReply.ErrorContext, Nothing)
                Return
            Else
                Me.m_PreviousStudyMember_StudyMemberLK = New LKStudyMemberViewModel With {.LKStudyMemberModel = ServerReply.Model}
                Me.RaisePropertyChanged(NameOf(Me.PreviousStudyMember_StudyMemberLK))
                Me.RaisePropertyChanged(NameOf(Me.PreviousStudyMember_DisplayName))
                Me.LookupPopulated(NameOf(Me.PreviousStudyMember_StudyMemberLK))
            End If
        End If
    End Function

    Public Property StudyItems_IsExpanded() As Boolean
        Get
            Return Me.m_StudyItems_IsExpanded
        End Get
        Set(Value As Boolean)
            ' Notifications and loading run only when ChangePropertyValue reports a change.
            ' Collapsing never loads, and setting True again while already expanded does not
            ' reload.
            If Me.ChangePropertyValue(Me.m_StudyItems_IsExpanded, Value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.StudyItems_IsExpanded))
                If Value Then
                    Task.Run(Async Function()
                                 Await Me.LoadStudyItemsAsync
                             End Function)
                End If
            End If
        End Set
    End Property

    Public Property WebLinkDetails_IsExpanded() As Boolean
        Get
            Return Me.m_WebLinkDetails_IsExpanded
        End Get
        Set(Value As Boolean)
            If Me.ChangePropertyValue(Me.m_WebLinkDetails_IsExpanded, Value, "") Then
                Me.RaisePropertyChanged(NameOf(Me.WebLinkDetails_IsExpanded))
                If Value Then
                    ' Same pattern as the study items section; the reply from LoadWebLinksAsync is
                    ' discarded.
                    Task.Run(Async Function()
                                 Dim ServerReply = Await Me.LoadWebLinksAsync
                             End Function)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only tab index 1 loads anything, the invoice lookup. The toolbar is refreshed on every tab
    ''' change, after that load finishes. As an Async Sub, callers cannot await it.
    ''' </summary>
    Public Overrides Async Sub TabIndexChanged(NewTabIndex As Integer)
        Dim ServerReply As ServerReplyContext
        Select Case NewTabIndex
            Case 1
                ServerReply = Await Me.LoadLookupDLInvoiceAsync(Me.ParentCollection.ParentRecordCardViewModel, Me.ParentCollection.ParentContainerViewModel)
            Case Else

        End Select
        Me.ParentCollection.ParentViewModel.RefreshToolBar()
    End Sub

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case Param
            Case "EditStudy"
                ' The collection is flagged Modified only when the edit returns True, but the
                ' command reports success either way.
                If Await Me.ParentCollection.StudyMemberEditAsync(Me.Study_StudyDsc) Then
                    Me.ParentCollection.Modified = True
                End If
                Return New CommandReplyContext(True)
            Case "PublishStudy"
                ' Publishing goes ahead only if the service type lookup returns True. This member
                ' is then marked "O" with the current time and sent alone in a one-item list.
                If Await Me.ServiceTypeLookup() Then
                    Dim ModelList As List(Of StudyMemberViewModel) = New List(Of StudyMemberViewModel)
                    Me.Status = "O"
                    Me.OfferDate = Date.Now
                    ModelList.Add(Me)
                    Await Me.ParentCollection.PublishMemberOfferEmailAsync(Me.Study_StudyDsc, ModelList, Me.LKServiceTypeModel)
                    Me.RefreshToolBar()
                End If
                Return New CommandReplyContext(True)
            Case "RestoreItem"
                Me.Status = "E"
                Me.RefreshToolBar()
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    ''' <summary>
    ''' Only the first call on a parent collection creates and fetches the shared study items. If
    ''' that fetch fails, an error is shown but member items still load. The collection change
    ''' notice is raised only when the member items load succeeds.
    ''' </summary>
    Private Async Function LoadStudyItemsAsync() As Task
        Dim SMIVMC As StudyMemberViewModelCollection = Me.ParentCollection
        If SMIVMC.StudyItemViewModelCollection Is Nothing Then
            SMIVMC.StudyItemViewModelCollection = New StudyItemViewModelCollection(Me.ParentCollection.ParentViewModel, Me.ParentCollection.ParentContainerViewModel, Me, True)
            Dim ServerReply As ServerModelListReplyContext(Of StudyItemModel) = Await SMIVMC.StudyItemViewModelCollection.GetItemsByStudy(Me.Study)
            If Not ServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Load Study Items", ServerReply.ErrorContext, Nothing)
            End If
        End If
        Dim stat As ServerReplyContext = Await Me.LoadStudyMemberItemsAsync(False)
        If Not stat.Success Then
            BaseViewModel.DisplayErrorMessage("Load Study Member Items", stat.ErrorContext.Message)
        Else
            Me.RaisePropertyChanged(NameOf(Me.StudyMemberItemViewModelCollection))
        End If
    End Function

End Class
