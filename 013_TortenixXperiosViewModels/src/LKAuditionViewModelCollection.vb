' Supplies a filtered audition lookup list, with an optional academic-year restriction, to bound
' views. InitialLoadLookupItemsAsync loads academic years and picks the current one before the
' base load runs. LoadLookupItemsAsync fills VMLK from AuditionProxy and raises VMFilteredLK.
' Changing the year filter or the selected year also raises VMFilteredLK, and VMFilteredLK is
' rebuilt from VMLK, LKFilter, IncludeArchive and LookupTakeNo each time it is read.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKAuditionViewModelCollection
    Inherits LKBaseViewModelCollection


    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionViewModel)
        Get
            Try
                If VMLK Is Nothing Then Return Nothing
                ' A 36-character filter with a hyphen at position 8 is read as an ID. Its matches
                ' are returned without the archive check or the LookupTakeNo cap.
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then ' Filter is a ID
                    Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
                End If
                ' "#exam" matches items whose lowercased Tags, split on commas, hold "exam"
                ' exactly. Tags are not trimmed, so "a, exam" does not match.
                If LKFilter.StartsWith("#") Then 'Search by Tags
                    Return VMLK.Where(Function(x) x.Tags.ToLower.Split(",").Contains(LKFilter.ToLower.Substring(1)))
                End If

                ' The year and name filtering happens in GetFilteredLKList. This step only drops
                ' archived items, when IncludeArchive is off, and caps the count at LookupTakeNo.
                Dim filteredList As IEnumerable(Of LKAuditionViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKAuditionViewModel))
                If filteredList IsNot Nothing Then
                    If Not IncludeArchive Then
                        Return filteredList.Where(Function(x) x.Archive = False).Take(LookupTakeNo)
                    End If
                    Return filteredList.Take(LookupTakeNo)
                Else

                    If IncludeArchive Then
                        Return VMLK.Where(Function(x) x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower) And x.Archive = False).Take(LookupTakeNo)
                    End If

                End If
            Catch ex As Exception
                ' Any failure while building the query gives Nothing, so a bound list shows no
                ' items instead of raising.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKAuditionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionViewModel))
            ' The old collection is unhooked before the swap so that it stops calling ListChanged
            ' once it is replaced.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the item by ID and tells it to refresh its own lookup display.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged()
    End Sub

    Private m_vmLK As ObservableCollection(Of LKAuditionViewModel)
    Public Property FilterByAcademicYear As Boolean
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_FilterByAcademicYear, value) Then
                RaisePropertyChanged("FilterByAcademicYear")
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
        Get
            Return m_FilterByAcademicYear
        End Get
    End Property
    ''' <summary>
    ''' Starts as True, and InitialLoadLookupItemsAsync sets it to True again on every initial load.
    ''' </summary>
    Private m_FilterByAcademicYear As Boolean = True

    Public Property SelectedLKAcademicYearModel As LKAcademicYearModel
        Set(value As LKAcademicYearModel)
            If ChangePropertyValue(Of LKAcademicYearModel)(m_SelectedLKAcademicYearModel, value) Then
                RaisePropertyChanged("SelectedLKAcademicYearModel")
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
        Get
            Return m_SelectedLKAcademicYearModel
        End Get
    End Property
    Private m_SelectedLKAcademicYearModel As LKAcademicYearModel

    Public Property LKAcademicYearModelList As List(Of LKAcademicYearModel)
        Set(value As List(Of LKAcademicYearModel))
            If ChangePropertyValue(Of List(Of LKAcademicYearModel))(m_LKAcademicYearModelList, value) Then
                RaisePropertyChanged("LKAcademicYearModelList")
            End If
        End Set
        Get
            Return m_LKAcademicYearModelList
        End Get
    End Property
    Private m_LKAcademicYearModelList As List(Of LKAcademicYearModel)

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Return "Year"
        End Get
    End Property
    ''' <summary>
    ''' Two queries are each capped at LookupTakeNo and then joined by Union, which drops
    ''' duplicates. The first matches a prefix of the description or the code. The second matches
    ''' the filter anywhere in the description, but only when the filter has at least four
    ''' characters. For example, with a cap of 20, "vio" uses prefixes only, while "olin" also finds
    ''' "Violin". In that case the result can hold up to 40 items. The first branch limits both
    ''' queries to the selected academic year.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        If FilterByAcademicYear AndAlso SelectedLKAcademicYearModel IsNot Nothing Then
            Return VMLK.Where(Function(x) (x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.AuditionCode.ToLower.StartsWith(LKFilter.ToLower)) AndAlso x.AcademicYear = SelectedLKAcademicYearModel.AcademicYear).Take(LookupTakeNo).Union(VMLK.Where(Function(x) x.AuditionDsc.ToLower.Contains(LKFilter.ToLower) AndAlso LKFilter.Length >= 4 AndAlso x.AcademicYear = SelectedLKAcademicYearModel.AcademicYear).Take(LookupTakeNo))
        Else
            Return VMLK.Where(Function(x) x.AuditionDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.AuditionCode.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo).Union(VMLK.Where(Function(x) (x.AuditionDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4)).Take(LookupTakeNo))
        End If

    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the name or the code to filter this list, or enter four of more characters of any part of the name"
    End Function

    Public ReadOnly Property DragMembers_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragMembers_ToolTip", "Drag any Members and drop on to one of these Items")
        End Get
    End Property

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        FilterByAcademicYear = True
        Using years = New AcademicYearProxy
            Dim ays = Await years.AcademicYearLookupAsync("")
            ' Archived years are kept only when IncludeArchive is set. The field is written
            ' directly, so the change notice is raised by hand.
            m_LKAcademicYearModelList = ays.ModelList.Where(Function(x) x.Archive = 0 Or IncludeArchive).ToList
            RaisePropertyChanged("LKAcademicYearModelList")
            ' If no year matches CurrentAcademicYearNo, this is Nothing, and GetFilteredLKList
            ' then skips the year restriction.
            SelectedLKAcademicYearModel = LKAcademicYearModelList.Where(Function(x) x.AcademicYearNo = CurrentAcademicYearNo).FirstOrDefault
        End Using
        ' The base load runs only after the year list and the selected year are set, so the first
        ' filtered view already uses that year.
        Return Await MyBase.InitialLoadLookupItemsAsync()
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        ' When the call fails, an empty collection still replaces VMLK, so readers see an empty
        ' list rather than stale items.
        Dim result = Await ((New AuditionProxy).AuditionLookupAsync(Predicate))
        If result.Success = True Then
            VMLK = New ObservableCollection(Of LKAuditionViewModel)()
            For Each LMEmailTemplate In result.ModelList
                VMLK.Add(New LKAuditionViewModel With {.LKAuditionModel = LMEmailTemplate, .ParentCollection = Me})
            Next
        Else

            VMLK = New ObservableCollection(Of LKAuditionViewModel)()
        End If


        ' An index of -1 selects the first non-archived item of the filtered view.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")

        Return result
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If


    End Function
End Class
