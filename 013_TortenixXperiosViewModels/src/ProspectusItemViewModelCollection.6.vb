' Extends the prospectus item list view model with lookup loading, selection handling and tab
' handling. InitialiseDataloadAsync fills the academic year and academic year term lookups before
' handing off to the base load. When the current item changes, its detail is loaded and the
' visibility and template bindings are refreshed. When the tab changes, the subject or language
' sub-detail for the current item is fetched as needed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

#Region "Sub classes"
#End Region

#Region "Properties"
#End Region

#Region "Local Lookups"

    ''' <summary>
    ''' Each lookup list doubles as a cache, so a non-null list skips the proxy call. On failure an
    ''' error is shown and the list stays Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMProspectusItemListLookupEnum) As Task
        Select Case ListLookup
            Case VMProspectusItemListLookupEnum.AcademicYear
                If AcademicYearLK IsNot Nothing Then Return
                Dim theResponse = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                If Not theResponse.Success Then
                    DisplayErrorMessage("Error Loading AcademicYear Lookup", theResponse.ErrorContext.ToString, True)
                    Return
                End If
                ' The list is filled completely before the single change notification, so bindings
                ' never see a partly built lookup.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
                For Each lk In theResponse.ModelList
                    AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = lk})
                Next
                RaisePropertyChanged(NameOf(AcademicYearLK))
            Case VMProspectusItemListLookupEnum.AcademicYearTerm
                If AcademicYearTermLK IsNot Nothing Then Return
                Dim theResponse = Await New AcademicYearTermProxy(UseMaster, False).AcademicYearTermLookupAsync("")
                If Not theResponse.Success Then
                    DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", theResponse.ErrorContext.ToString, True)
                    Return
                End If
                AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                For Each lk In theResponse.ModelList
                    AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = lk})
                Next
                RaisePropertyChanged(NameOf(AcademicYearTermLK))
        End Select
    End Function
#End Region

    ''' <summary>
    ''' The two lookups are awaited one after the other. A failed lookup still lets the base load
    ''' run, because LoadListLookupsAsync reports the error and returns normally.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of Xperios.Core.ServerReplyContext)
        Await LoadListLookupsAsync(VMProspectusItemListLookupEnum.AcademicYear)
        Await LoadListLookupsAsync(VMProspectusItemListLookupEnum.AcademicYearTerm)
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    ''' <summary>
    ''' Moves back to the first tab and copies this collection's view mode onto the newly selected
    ''' item. A deleted item skips loading its detail.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ProspectusItemViewModel) As Task(Of Boolean)
        If Not Value Is Nothing Then
            SelectedTabIndex = 0
            Value.ViewMode = Me.ViewMode
            If Value.ObjectState <> Core.DataEnums.ObjectStateEnum.Deleted Then
                Await LoadProspectusItemDetailAsync(Value)
                RaisePropertyChanged(NameOf(PageVisible))
                RaisePropertyChanged(NameOf(SubjectsVisible))
                RaisePropertyChanged(NameOf(LanguagesVisible))
                RaisePropertyChanged("DisplayTemplate")
            End If
        End If
        ' These notifications are raised whether or not an item is selected, including when Value
        ' is Nothing, so the bindings also update when the selection is cleared.
        RaisePropertyChanged(NameOf(PageVisible))
        RaisePropertyChanged(NameOf(SubjectsVisible))
        RaisePropertyChanged(NameOf(LanguagesVisible))
        RaisePropertyChanged("DisplayTemplate")
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

    ''' <summary>
    ''' Loads the sub detail when the tab changes
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        ' With no current item, nothing is loaded for any tab.
        If Not CurrentListViewModel Is Nothing Then
            Select Case NewTabIndex
                Case ProspectusTabIndexEnum.Subjects
                    Await CurrentListViewModel.GetProspectusItemSubjectAsync
                Case ProspectusTabIndexEnum.Languages
                    ' Picks the first language entry that differs from the configured language. It
                    ' reads the collection as it stands before the language load below, and the
                    ' null-conditional operator yields Nothing when there is no collection.
                    CurrentListViewModel.CurrentProspectusItemAdditionalLanguageViewModel = CurrentListViewModel.ProspectusItemLanguageViewModelCollection?.VmList.Where(Function(x) x.Language <> CurrentConfiguration.Language).FirstOrDefault
                    ' load language
                    Await CurrentListViewModel.GetProspectusItemLanguageAsync
                    ' Translations are synced only when the item flags it, and only after its
                    ' languages are loaded.
                    If CurrentListViewModel.SyncTranslationsRequired Then Await CurrentListViewModel.SyncTranslationsAsync
            End Select
        End If
    End Function
#Region "Icons"
#End Region

End Class
