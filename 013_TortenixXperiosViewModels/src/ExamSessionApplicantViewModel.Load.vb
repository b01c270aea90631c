Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' What the applicant's load and save (ExamSessionApplicantViewModel.4) go through.
''' </summary>
Partial Public Class ExamSessionApplicantViewModel

    ''' <summary>
    ''' The key of the applicant's record that its loads read: the one GetItemAsync(ID) was given
    ''' (ID), else the record's own or its lookup's (ExamSessionApplicant). A view model made from
    ''' a lookup holds no record to read the key from.
    ''' </summary>
    Friend ReadOnly Property ItemKey As Guid
        Get
            Return If(ID <> Guid.Empty, ID, ExamSessionApplicant)
        End Get
    End Property

    ''' <summary>
    ''' Reads the applicant with that key into this view model, once pending changes are dealt
    ''' with. A successful reply with no model becomes a not-found failure.
    ''' </summary>
    Friend Async Function ReadItemAsync(ByVal ID As Guid, ByVal IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim applicantReply As ServerModelReplyContext(Of ExamSessionApplicantModel) = Await New ExamSessionApplicantProxy(UseMaster, False).GetExamSessionApplicantModelAsync(ID)
        If applicantReply.Success Then
            If applicantReply.Model Is Nothing Then
                applicantReply.ResultInformation = ""
                applicantReply.Success = False
                applicantReply.ErrorContext = New ErrorContext(String.Format("ExamSessionApplicant with ID {0} not found", ID))
                Return applicantReply.ToServerReplyContext()
            End If
            ItemModel = applicantReply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        Return applicantReply.ToServerReplyContext()
    End Function


    ''' <summary>
    ''' Points Item at the pupil's lookup row of the key that Key reads and loads that row
    ''' (EnsurePupilID_PupilLKLoadedAsync): nothing is done without a key or while Item holds that
    ''' key's row. Once the row is read, the bindings over it (PupilID_PupilLK, PupilID_DisplayName)
    ''' are told; a failed read leaves Item without a row, so the next read tries again.
    ''' </summary>
    Private Function LoadAttachedItem(ByRef Item As LKPupilViewModel, Key As Func(Of Guid?)) As Task
        Dim ID As Guid? = Key()
        If ID Is Nothing OrElse (Item IsNot Nothing AndAlso Item.LKPupilModel IsNot Nothing AndAlso Item.ID = ID.Value) Then Return Task.CompletedTask
        If Item Is Nothing OrElse Item.LKPupilModel IsNot Nothing Then Item = New LKPupilViewModel
        Return LoadAttachedItemAsync(Item, ID.Value)
    End Function

    Private Async Function LoadAttachedItemAsync(Item As LKPupilViewModel, ID As Guid) As Task
        If (Await Item.EnsureItemLoadedAsync(ID)).Success Then
            RaisePropertyChanged("PupilID_PupilLK")
            RaisePropertyChanged("PupilID_DisplayName")
        End If
    End Function

End Class
