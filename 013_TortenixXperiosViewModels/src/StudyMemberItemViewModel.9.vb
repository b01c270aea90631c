' Fills four lookup lists for a study member item the first time it is asked, one server call
' after another, then hands off to the shared completion step. Each list is fetched through its
' proxy with an empty argument, and every returned model is wrapped in a lookup view model before
' the list is stored on the item. A failed reply stores an empty list instead. Change notices for
' the list and its display names follow each store so bound views refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first await, so a call made while the fetches are still
        ' running skips them rather than loading twice, and a later call never reloads.
        If Not LookupsLoaded Then
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of the method, including the change notices,
            ' continue off the caller's context.
            Dim msgBursaryLK As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy(UseMaster, False).BursaryLookupAsync("").ConfigureAwait(False)
            Dim bursaryList As List(Of LKBursaryViewModel) = New List(Of LKBursaryViewModel)
            If msgBursaryLK.Success Then
                For Each item In msgBursaryLK.ModelList
                    bursaryList.Add(New LKBursaryViewModel With {.LKBursaryModel = item})
                Next
                Me.BursaryLK = bursaryList
            Else
                Me.BursaryLK = New List(Of LKBursaryViewModel)
            End If
            RaisePropertyChanged("AvailableBursaryLK")
            ' Raised once BursaryLK has been replaced, so that bound display names are read again.
            RaisePropertyChanged("Bursary1_DisplayName")
            RaisePropertyChanged("Bursary2_DisplayName")

            Dim msgRemissionLK As ServerLKModelListReplyContext(Of LKRemissionModel) = Await New RemissionProxy(UseMaster, False).RemissionLookupAsync("").ConfigureAwait(False)
            Dim remissionList As List(Of LKRemissionViewModel) = New List(Of LKRemissionViewModel)
            If msgRemissionLK.Success Then
                For Each item In msgRemissionLK.ModelList
                    remissionList.Add(New LKRemissionViewModel With {.LKRemissionModel = item})
                Next
                Me.RemissionLK = remissionList
            Else
                Me.RemissionLK = New List(Of LKRemissionViewModel)
            End If
            RaisePropertyChanged("AvailableRemissionLK")
            RaisePropertyChanged("Remission_DisplayName")

            Dim msgStudyItemLK As ServerLKModelListReplyContext(Of LKStudyItemModel) = Await New StudyItemProxy(UseMaster, False).StudyItemLookupAsync("").ConfigureAwait(False)
            Dim studyItemList As List(Of LKStudyItemViewModel) = New List(Of LKStudyItemViewModel)
            If msgStudyItemLK.Success Then
                For Each item In msgStudyItemLK.ModelList
                    studyItemList.Add(New LKStudyItemViewModel With {.LKStudyItemModel = item})
                Next
                Me.StudyItemLK = studyItemList
            Else
                Me.StudyItemLK = New List(Of LKStudyItemViewModel)
            End If
            RaisePropertyChanged("AvailableStudyItemLK")
            RaisePropertyChanged("StudyItem_DisplayName")

            Dim msgSubsidyLK As ServerLKModelListReplyContext(Of LKSubsidyModel) = Await New SubsidyProxy(UseMaster, False).SubsidyLookupAsync("").ConfigureAwait(False)
            Dim subsidyList As List(Of LKSubsidyViewModel) = New List(Of LKSubsidyViewModel)
            If msgSubsidyLK.Success Then
                For Each item In msgSubsidyLK.ModelList
                    subsidyList.Add(New LKSubsidyViewModel With {.LKSubsidyModel = item})
                Next
                Me.SubsidyLK = subsidyList
            Else
                Me.SubsidyLK = New List(Of LKSubsidyViewModel)
            End If
            RaisePropertyChanged("AvailableSubsidyLK")
            RaisePropertyChanged("Subsidy_DisplayName")
        End If


        ' Runs on every call, even when the lookups were loaded earlier, and the method returns
        ' True whether or not the replies succeeded.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function

End Class
