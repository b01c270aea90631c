Imports Tortenix.Xperios.Client.TeacherClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Utilities
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Overrides"

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        Me.RaisePropertyChanged("TeacherContractsVisible")

        Dim replyContext = Await Me.LoadTeacherQualificationsAsync()

        replyContext = Await Me.LoadTeacherCoursesAsync()

        Return replyContext

    End Function

    Public Overrides Async Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        '20250903 - Have set the vmList property to not update immediately, instead we will save here in this method
        '20250903 - This is to prevent issues with saving null guids (as the top-level ItemModel guid will usually be assigned only after the first save of root item)
        Me.HTMLSave = True

        ' Only DeleteOnSave children are saved before the root update. Inserts and updates
        ' wait for AfterUpdateProcessUserCodeAsync, once the teacher item has been saved.
        For Each contractViewModel In Me.TeacherContractViewModelCollection.VmList
            For Each payScaleItem As TeacherPayScaleViewModel In contractViewModel.TeacherPayScaleViewModelCollection.VmList _
                                                                  .Where(Function(x) x.ObjectState = ObjectStateEnum.DeleteOnSave)
                ' Children without an ItemModel have nothing to save and are skipped.
                If payScaleItem.ItemModel IsNot Nothing Then
                    Dim reply = Await payScaleItem.SaveDataAsync()
                    ' The first failed child save aborts the whole update with its reply.
                    ' Children saved before it stay saved.
                    If Not reply.Success Then Return reply
                End If
            Next

            For Each contractFTEItem As TeacherContractFTEViewModel In contractViewModel.TeacherContractFTEViewModelCollection.VmList _
                                                                  .Where(Function(x) x.ObjectState = ObjectStateEnum.DeleteOnSave)
                If contractFTEItem.ItemModel IsNot Nothing Then
                    Dim reply = Await contractFTEItem.SaveDataAsync()
                    If Not reply.Success Then Return reply
                End If
            Next

            For Each contractAgreementItem As TeacherContractAgreementViewModel In contractViewModel.TeacherContractAgreementViewModelCollection.VmList _
                                                                  .Where(Function(x) x.ObjectState = ObjectStateEnum.DeleteOnSave)
                If contractAgreementItem.ItemModel IsNot Nothing Then
                    Dim reply = Await contractAgreementItem.SaveDataAsync()
                    If Not reply.Success Then Return reply
                End If
            Next

        Next

        ' Courses are saved before the root update, and their reply becomes the result when
        ' all deletes succeeded.
        Return Await Me.SaveTeacherCoursesAsync()

    End Function

    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        ' This runs only when the record card sits under a contact view model with a linked
        ' contact; otherwise the contact is left unchanged.
        If Me.ItemModel.WasDeleted() AndAlso TypeOf Me.RootViewModel Is ContactViewModel AndAlso TryCast(Me.RootViewModel, ContactViewModel).LKContactViewModel IsNot Nothing Then
            ' On delete, clear only the teacher category bit from the linked contact's
            ' category flags and keep the others. With a category of 5 and a teacher flag of
            ' 4, 5 And Not 4 leaves 1.
            TryCast(Me.RootViewModel, ContactViewModel).LKContactViewModel.LKContactModel.ContactCategory = TryCast(Me.RootViewModel, ContactViewModel).LKContactViewModel.ContactCategory And Not CInt(Me.ContactCategory)
        End If

        For Each contractViewModel In Me.TeacherContractViewModelCollection.VmList
            For Each payScaleItem As TeacherPayScaleViewModel In contractViewModel.TeacherPayScaleViewModelCollection.VmList _
                                                                  .Where(Function(x) x.ObjectState = ObjectStateEnum.UpdateOnSave OrElse x.ObjectState = ObjectStateEnum.InsertOnSave)
                If payScaleItem.ItemModel IsNot Nothing Then
                    Dim reply = Await payScaleItem.SaveDataAsync()
                    If Not reply.Success Then Return reply
                End If
            Next

            For Each contractFTEItem As TeacherContractFTEViewModel In contractViewModel.TeacherContractFTEViewModelCollection.VmList _
                                                                 .Where(Function(x) x.ObjectState = ObjectStateEnum.UpdateOnSave OrElse x.ObjectState = ObjectStateEnum.InsertOnSave)
                If contractFTEItem.ItemModel IsNot Nothing Then
                    Dim reply = Await contractFTEItem.SaveDataAsync()
                    If Not reply.Success Then Return reply
                End If
            Next

            For Each contractAgreementItem As TeacherContractAgreementViewModel In contractViewModel.TeacherContractAgreementViewModelCollection.VmList _
                                                                 .Where(Function(x) x.ObjectState = ObjectStateEnum.UpdateOnSave OrElse x.ObjectState = ObjectStateEnum.InsertOnSave)
                If contractAgreementItem.ItemModel IsNot Nothing Then
                    Dim reply = Await contractAgreementItem.SaveDataAsync()
                    If Not reply.Success Then Return reply
                End If
            Next

        Next

        ' The qualification collection may not exist yet, and then no qualification changes
        ' are sent.
        If Me.TeacherQualificationViewModelCollection IsNot Nothing Then
            Dim reply = Await Me.TeacherQualificationViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Insert Or ObjectStateActionEnum.Update Or ObjectStateActionEnum.Delete)
            If Not reply.Success Then Return reply
        End If

        ' Children are saved first, so any failure there returns before the final teacher save
        ' step runs.
        Return Await Me.AfterSaveTeacherAsync()
    End Function

#End Region ' Overrides

#Region "Courses"

    Private m_TeacherCourseViewModelCollection As TeacherCourseViewModelCollection

    ''' <summary>
    ''' The teacher's courses: Nothing until LoadTeacherCoursesAsync first runs.
    ''' </summary>
    Public Property TeacherCourseViewModelCollection As TeacherCourseViewModelCollection
        Get
            Return m_TeacherCourseViewModelCollection
        End Get
        Set(value As TeacherCourseViewModelCollection)
            If Me.ChangePropertyValue(m_TeacherCourseViewModelCollection, value, "") Then
                RaisePropertyChanged("TeacherCourseViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads the teacher's courses as LoadTeacherQualificationsAsync loads the qualifications: the
    ''' collection is made on the first load and given the card's view mode, and the list is
    ''' refreshed even when the load fails; the reply is the load's.
    ''' </summary>
    Public Async Function LoadTeacherCoursesAsync() As Task(Of ServerReplyContext)

        If Me.TeacherCourseViewModelCollection Is Nothing Then
            Me.TeacherCourseViewModelCollection = New TeacherCourseViewModelCollection(RootViewModel, Me, True)
        End If
        Me.TeacherCourseViewModelCollection.ViewMode = Me.ViewMode

        Dim replyContext As ServerModelListReplyContext(Of TeacherCourseModel) = Await Me.TeacherCourseViewModelCollection.GetItemsByTeacherIDAsync(Me.TeacherID, True)

        Me.TeacherCourseViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

        Return replyContext.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Saves the courses added, changed or deleted since they loaded (none while they have not been
    ''' loaded); the reply is the save's.
    ''' </summary>
    Public Async Function SaveTeacherCoursesAsync() As Task(Of ServerReplyContext)

        If Me.TeacherCourseViewModelCollection Is Nothing Then Return New ServerReplyContext()

        Return Await Me.TeacherCourseViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Insert Or ObjectStateActionEnum.Update Or ObjectStateActionEnum.Delete)

    End Function

    ''' <summary>
    ''' The last step of the teacher's save, once the teacher and its children are saved: the course
    ''' list shows what was saved, and the record card's own after-update step runs.
    ''' </summary>
    Private Async Function AfterSaveTeacherAsync() As Task(Of ServerReplyContext)

        Me.TeacherCourseViewModelCollection?.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

        Return Await MyBase.AfterUpdateProcessUserCodeAsync()

    End Function

#End Region ' Courses

End Class
