' A dialog view model that shows notes of interest beside contact activity records. It saves both
' lists and offers mail or SMS when a single note is selected. InitialiseViewModel must run first
' because it creates both collections, which the toolbar, lookup loading and command handling all
' use later. Commands go to the base class first. If the base leaves a command unprocessed,
' "SaveRecord" saves both collections, and any other command goes to the note collection and then
' to communication handling.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Public Class BusManNoteOfInterestListViewModel
    Inherits DialogViewModel

    Public Property NoteOfInterestViewModelCollection As NoteOfInterestViewModelCollection

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            ' The change notification is raised here only when ChangePropertyValue reports a
            ' change, so assigning the value already held raises nothing.
            If ChangePropertyValue(Of ContactActivityViewModelCollection)(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    Public Overrides Sub InitialiseViewModel()
        ' Both collections are built before the base initialisation runs, so they already exist
        ' during it.
        NoteOfInterestViewModelCollection = New NoteOfInterestViewModelCollection(Me, Me, False)
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        UseStandardMenuActions = False

        MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base toolbar is built first, then the note collection's items are merged into
        ' ToolBarItems, then the communication tools are added. The same ToolBarItems list is
        ' returned.
        MyBase.DefineMenuToolBar()
        MergeToolbars(ToolBarItems, NoteOfInterestViewModelCollection.DefineMenuToolBar)
        DefineCommunicationTools()
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Nothing from the base means it gives no answer for this key, so the note collection
        ' decides. A True or False from the base always wins.
        Dim m_Visible = MyBase.ShowToolBarTool(ToolBarItemKey)
        If Not m_Visible.HasValue Then
            Return NoteOfInterestViewModelCollection.ShowToolBarTool(ToolBarItemKey)
        Else
            Return m_Visible
        End If

    End Function

    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?

        Select Case ToolBarItemKey
            Case "SendMail"
                ' Mail is offered only when exactly one note is selected and its contact email is
                ' non-empty. With no collection, no selection or two selected notes, the result is
                ' False, even if every selected contact has an address.
                If Not NoteOfInterestViewModelCollection Is Nothing AndAlso Not NoteOfInterestViewModelCollection.SelectedViewModelList Is Nothing AndAlso NoteOfInterestViewModelCollection.SelectedViewModelList.Count > 0 Then
                    'Can only email to one person
                    If NoteOfInterestViewModelCollection.SelectedViewModelList.Count = 1 Then
                        Return NoteOfInterestViewModelCollection.SelectedViewModelList(0).ContactID_Email <> ""
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Case "SendSMS"
                ' Follows the same single-selection rule as mail, but checks ContactID_Mobile1.
                If Not NoteOfInterestViewModelCollection Is Nothing AndAlso Not NoteOfInterestViewModelCollection.SelectedViewModelList Is Nothing AndAlso NoteOfInterestViewModelCollection.SelectedViewModelList.Count > 0 Then
                    'Can only SMS to one person
                    If NoteOfInterestViewModelCollection.SelectedViewModelList.Count = 1 Then
                        Return NoteOfInterestViewModelCollection.SelectedViewModelList(0).ContactID_Mobile1 <> ""
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            ' Unlike ShowToolBarTool, this returns False for every other key rather than Nothing,
            ' so these tools are hidden.
            Case "SecureMessage"
                Return False
            Case "AddJournalEntry"
                Return False
            Case Else
                Return False
        End Select


    End Function

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' Note lookups are awaited before the base data load starts.
        Await NoteOfInterestViewModelCollection.LoadLookupsAsync

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim m_CommandReply As CommandReplyContext

        m_CommandReply = Await MyBase.ProcessCommandAsync(Param)
        If Not m_CommandReply.CommandProcessed Then
            Select Case CStr(Param)
                ' "SaveRecord" is always reported as processed, even after a failed save, because
                ' ProcessUpDateDataAsync shows its own errors and returns nothing.
                Case "SaveRecord"
                    Await ProcessUpDateDataAsync()
                    Return New CommandReplyContext(True)
                Case Else
                    Dim m_SubReply = Await NoteOfInterestViewModelCollection.ProcessCommandAsync(Param)
                    If Not m_SubReply.CommandProcessed Then
                        ' When the note collection does not handle the command, the communication
                        ' reply replaces the base's unprocessed reply.
                        m_CommandReply = Await ProcessCommunicationCommandAsync(CStr(Param))
                    Else
                        Return m_SubReply
                    End If
            End Select
        End If

        Return m_CommandReply

    End Function

    Private Async Function ProcessUpDateDataAsync() As Task
        ' Modified is cleared before saving, so it stays cleared even when a save below fails.
        Modified = False
        Dim m_Reply = Await NoteOfInterestViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateListData)

        ' A failed note save returns here, so contact activity is not saved and the list is not
        ' refreshed.
        If Not m_Reply.Success Then
            BaseViewModel.DisplayErrorMessage("Update Resources", m_Reply.ErrorContext.Message, True)
            Return

        End If

        m_Reply = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateListData)

        ' A failed contact activity save only shows an error, and the note list is still refreshed
        ' below.
        If Not m_Reply.Success Then
            BaseViewModel.DisplayErrorMessage("Update Contact Activity", m_Reply.ErrorContext, True, Nothing)
        End If

        NoteOfInterestViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.RefreshCurrentRecord)

    End Function

End Class
