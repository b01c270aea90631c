' Partial view model for a study member that fetches lookup items for its pupil and its previous
' study member on demand, loads the study's items and this member's items, and saves the member.
' Each lookup loader caches the fetched lookup view model in a private field. It refetches only
' when the cached ID no longer matches the current key, then raises change notifications for the
' lookup and its display name and calls LookupPopulated. The study item collection is stored on
' the parent collection, so it is created and loaded once and then reused by every member of that
' collection. Failures are shown to the user through DisplayErrorMessage.
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy

Public Partial Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region " Controls "


#End Region


#Region " Construction and Destruction "



#End Region

#Region " Validation "



#End Region

#Region " Lookups "

    Private m_PupilID_PupilLK As LKPupilViewModel


    ''' <summary>
    ''' PupilID must hold a value whenever a fetch happens, because its Value is read for the proxy
    ''' call.
    ''' </summary>
    Public Async Function LoadPupilID_PupilLKAsync() As Task

        ' For example, if the cache holds pupil 5 and PupilID becomes 7, the IDs differ and the
        ' lookup is refetched; if PupilID is still 5, no server call is made.
        If Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID Then
            Dim response = Await New PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(Me.PupilID.Value)
            If Not response.Success Then
                DisplayErrorMessage("Lookup Pupil", response.ErrorContext, Nothing)
            Else
                ' On failure this assignment is skipped, so any previously cached lookup stays in
                ' place.
                Me.m_PupilID_PupilLK = New LKPupilViewModel() With {.LKPupilModel = response.Model}
                Me.RaisePropertyChanged("PupilID_PupilLK")
                Me.RaisePropertyChanged("PupilID_DisplayName")
                Me.LookupPopulated("PupilID_PupilLK")
            End If
        End If

    End Function



    Private m_PreviousStudyMember_StudyMemberLK As LKStudyMemberViewModel


    Public Async Function LoadPreviousStudyMember_StudyMemberLKAsync() As Task

        ' Uses the same caching rule as the pupil lookup, keyed by PreviousStudyMember.
        If Me.m_PreviousStudyMember_StudyMemberLK Is Nothing OrElse Me.m_PreviousStudyMember_StudyMemberLK.ID <> Me.PreviousStudyMember Then
            Dim response = Await New StudyMemberProxy(Me.UseMaster, False).StudyMemberLookupItemAsync(Me.PreviousStudyMember.Value)
            If Not response.Success Then
                DisplayErrorMessage("Lookup StudyMember", response.ErrorContext, Nothing)
            Else
                Me.m_PreviousStudyMember_StudyMemberLK = New LKStudyMemberViewModel() With {.LKStudyMemberModel = response.Model}
                Me.RaisePropertyChanged("PreviousStudyMember_StudyMemberLK")
                Me.RaisePropertyChanged("PreviousStudyMember_DisplayName")
                Me.LookupPopulated("PreviousStudyMember_StudyMemberLK")

            End If
        End If

    End Function


#End Region

#Region " Child Collections "

    ''' <summary>
    ''' Returns the reply from whichever load step decides the outcome: a failed study item load, or
    ''' otherwise the member item load.
    ''' </summary>
    Public Async Function LoadStudyMemberCollectionsAsync() As Task(Of ServerReplyContext)
        With Me.ParentCollection
            If .StudyItemViewModelCollection Is Nothing Then
                .StudyItemViewModelCollection = New StudyItemViewModelCollection(Me.ParentCollection.ParentViewModel, Me, True)
                Dim loadResponse = Await .StudyItemViewModelCollection.GetItemsByStudyAsync(Me.Study)
                If Not loadResponse.Success Then
                    DisplayErrorMessage("LoadAsync Study Items", loadResponse.ErrorContext, Nothing)
                    ' Returning here means this member's items are not loaded after a study item
                    ' failure.
                    Return loadResponse.ToServerReplyContext
                End If
            End If
        End With
        Dim studyMemberItemResponse = Await Me.GetStudyMemberItemViewModelsAsync()
        If Not studyMemberItemResponse.Success Then
            DisplayErrorMessage("LoadAsync Study Member Items", studyMemberItemResponse.ErrorContext.Message)
        Else
            Me.RaisePropertyChanged("StudyMemberItemViewModelCollection")

        End If
        ' Returned whether it succeeded or failed, after the error has already been shown.
        Return studyMemberItemResponse

    End Function

#Region " StudyItems "

#Region " StudyMemberItems "



#End Region


#End Region

#End Region

#Region " Properties "


    Public Async Function SaveStudyMemberAsync() As Task(Of ServerReplyContext)
        ' Unmodified members are not sent to the server. A failed save is shown to the user and
        ' returned to the caller.
        If Me.Modified Then
            Dim response As ServerReplyContext = Await Me.SaveDataAsync
            If Not response.Success Then
                DisplayErrorMessage("Save Study Member", response.ErrorContext, Nothing)
            End If
            Return response
        End If
        Return New ServerReplyContext
    End Function


#End Region

#Region " Properties and Methods "


    Private m_OnHandCount As Integer
    Private m_SellDate As Date
    Private m_SellPrice As Decimal


#End Region

#Region " ITaskPanelViewModel "

    ''' <summary>
    ''' Calls made through the interface save nothing and complete immediately with a new reply
    ''' context; SaveStudyMemberAsync performs the real save.
    ''' </summary>
    Private Async Function TaskPanelSaveDataAsync() As Task(Of ServerReplyContext) Implements ITaskPanelViewModel.SaveDataAsync
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
