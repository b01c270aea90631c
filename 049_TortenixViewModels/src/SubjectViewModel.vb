Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' The subject record card of V5 (tblSubject). The subject lists of auditions, exam sessions,
''' groups and applications take the card's own lookup row when a subject card is their parent.
''' </summary>
Partial Public Class SubjectViewModel
    Inherits RecordCardBaseViewModel(Of SubjectModel)

    Public ReadOnly Property LKSubjectViewModel() As LKSubjectViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#Region "Properties"
    ' As GenreViewModel's: from the loaded ItemModel, else from the lookup row.
    <VSEditor("tblSubject", "Subject")>
    Public Property Subject As Guid
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.Subject
            If LKSubjectViewModel IsNot Nothing Then Return LKSubjectViewModel.ID
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            Dim oldValue As Guid = ItemModel.Subject
            If ChangePropertyValue(ItemModel.Subject, Value, "Subject") Then RaisePropertyChanged("Subject")
            PropertyModified("Subject", oldValue, True)
        End Set
    End Property

    <VSEditor("tblSubject", "SubjectDsc")>
    Public Property SubjectDsc As String
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.SubjectDsc
            If LKSubjectViewModel IsNot Nothing Then Return LKSubjectViewModel.SubjectDsc
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored, as on the other cards.
            If Value IsNot Nothing Then
                Dim oldValue As String = ItemModel.SubjectDsc
                If ChangePropertyValue(ItemModel.SubjectDsc, Value, "SubjectDsc") Then RaisePropertyChanged("SubjectDsc")
                PropertyModified("SubjectDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc("SubjectDsc", userLabel) Then Return EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            Dim retAbbrv As String = GetAbbrv()
            If retAbbrv <> "" Then Return retAbbrv
            If LKViewModel Is Nothing Then Return CoreFunctions.GetAbbreviation(DisplayName)
            Return LKViewModel.AbbrvDsc
        End Get
    End Property

    ''' <summary>
    ''' The user's name for the card, else the lookup row's, else the description; a new subject
    ''' with none shows "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim rtnName As String = GetDisplayName()
            If rtnName <> "" Then Return rtnName
            If LKViewModel IsNot Nothing Then Return LKViewModel.DisplayName
            rtnName = If(SubjectDsc, "")
            If rtnName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then rtnName = "Adding New Record"
            Return rtnName
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
#End Region

    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        If ItemModel Is Nothing Then Return
        ItemModel.Subject = ID
        Modified = True
    End Sub

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then Return New ServerReplyContext
        BeforeGetItem()
        Dim SubjectProxy As New SubjectProxy
        Dim result = Await SubjectProxy.GetSubjectAsync(ID, False)
        If result.Success Then
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"Subject with ID {Me.ID} not found", "", "")
                Return result.ToServerReplyContext
            End If
            Me.ItemModel = result.Model
            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If
        Return result.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using Proxy As New SubjectProxy
            Dim lkReply = Await Proxy.SubjectLookupItemAsync(Me.ID, False)
            If lkReply.Success Then LKViewModel = New LKSubjectViewModel With {.LKSubjectModel = lkReply.Model}
            Return lkReply
        End Using
    End Function

    ''' <summary>
    ''' Saves the subject through SubjectProxy, then its sync row and the console's subject list, as
    ''' GenreViewModel.Save does.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = OKToSave()
        If Not reply.Success Then Return reply

        StartScreenUpdate("Updating " & DisplayName, 0)
        reply = Await BeforeUpdateUserCode()
        If reply.Success AndAlso ItemModel.IsAddedOrModifiedOrDeleted Then
            Dim proxy As New SubjectProxy
            UpdateStages += 1
            reply = Await proxy.UpdateSubjectAsync(ItemModel, False)
            UpdateProgress += 1
            If reply.Success Then
                Dim vmSubjectSync = TryCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKSubjectViewModelCollection)
                reply = Await AfterUpdateUserCode()
                If reply.Success Then
                    Modified = False
                    ' Before AcceptAllChanges: UpdateLKData reads whether the subject was added, modified or deleted.
                    Await UpdateLKData(proxy, vmSubjectSync)
                    If vmSubjectSync IsNot Nothing Then vmSubjectSync.RefreshLookupList()
                    RaisePropertyChanged("LKViewModel")
                    ItemModel.AcceptAllChanges()
                End If
            End If
        End If
        EndScreenUpdate()
        Return reply
    End Function

    Public Async Function UpdateLKData(SubjectProxy As SubjectProxy, LKSubjectViewModelCollection As LKSubjectViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Await SubjectProxy.UpdateSubjectToSyncAsync(True, New syncSubjectModel With {.Subject = Subject, .SubjectDsc = SubjectDsc, .SubjectImage = ItemModel.SubjectImage, .Archive = Archive}, False)
            If LKSubjectViewModelCollection Is Nothing Then Return
            Dim LKSubjectReply = Await SubjectProxy.SubjectLookupItemAsync(Subject, False)
            If Not LKSubjectReply.Success OrElse LKSubjectReply.Model Is Nothing Then Return
            Dim lk As LKSubjectViewModel = LKSubjectViewModelCollection.vmLK?.Where(Function(x) x.ID = Subject).FirstOrDefault
            If ItemModel.WasAdded Then
                LKSubjectViewModelCollection.vmLK?.Add(New LKSubjectViewModel With {.LKSubjectModel = LKSubjectReply.Model, .ParentCollection = LKSubjectViewModelCollection})
            ElseIf lk IsNot Nothing Then
                lk.LKSubjectModel = LKSubjectReply.Model
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim lk As LKSubjectViewModel = LKSubjectViewModelCollection?.vmLK.Where(Function(x) x.ID = Subject).FirstOrDefault
            If lk IsNot Nothing Then LKSubjectViewModelCollection.vmLK.Remove(lk)
            Await SubjectProxy.DeleteSubjectToSyncAsync(True, Subject, False)
        End If
    End Function

End Class
