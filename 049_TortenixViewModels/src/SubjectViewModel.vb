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

End Class
