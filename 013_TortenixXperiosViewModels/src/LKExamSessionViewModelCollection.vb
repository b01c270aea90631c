' Provides an exam-session lookup list that can be filtered by typed text, by tag, by exact ID or
' by academic year. InitialLoadLookupItemsAsync first fills and selects the academic-year list and
' then calls the base load. LoadLookupItemsAsync rebuilds VMLK from the proxy reply. VMFilteredLK
' is recomputed on each read from VMLK, LKFilter and the selected year. Setters raise change
' notices for VMFilteredLK so that bound lists query it again.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Collections.ObjectModel


Public Class LKExamSessionViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKExamSessionViewModel)
    Private m_FilterByAcademicYear As Boolean = True
    Private m_SelectedLKAcademicYearModel As LKAcademicYearModel
    Private m_LKAcademicYearModelList As List(Of LKAcademicYearModel)

    ''' <summary>
    ''' The filter text picks the branch: a GUID-shaped value matches one ID, a leading "#" matches
    ''' a tag, and anything else goes through GetFilteredLKList.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamSessionViewModel)
        Get
            'Just do for all
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then 'Can only be primary key e.g. guid
                Return Me.VMLK.Where(Function(x) x.ID.Equals(Guid.Parse(Me.LKFilter.ToUpper)))
            ElseIf Me.LKFilter.StartsWith("#") Then
                ' For "#Exam", each item's Tags are lower-cased and split on commas without
                ' trimming, so "exam" must equal one whole piece.
                Return Me.VMLK.Where(Function(x) x.Tags.ToLower.Split(",").Contains(Me.LKFilter.ToLower.Substring(1)))
            Else
                Try
                    If Me.VMLK Is Nothing Then Return Nothing

                    Dim vmb As IEnumerable(Of LKExamSessionViewModel) = Me.GetFilteredLKList
                    If vmb IsNot Nothing Then
                        ' Archived items are kept only when the global IncludeArchive is set, and
                        ' the result is capped at LookupTakeNo either way.
                        If XperiosViewModel.IncludeArchive Then Return vmb.Take(XperiosViewModel.LookupTakeNo)
                        Return vmb.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        If XperiosViewModel.IncludeArchive Then Return Me.VMLK.Where(Function(x) x.ExamSessionDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Return Me.VMLK.Where(Function(x) x.ExamSessionDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If

                Catch ex As Exception
                    ' Any exception during filtering yields Nothing, so callers such as the year
                    ' setter use "?." on the result.
                    Return Nothing

                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKExamSessionViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKExamSessionViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced
            ' collection no longer raises ListChanged here.
            If Not Me.m_vmLK Is Nothing Then RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.m_vmLK = value
            If Not Me.m_vmLK Is Nothing Then AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged

            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' Nothing happens when no item has this ID, because FirstOrDefault returns Nothing and "?."
    ''' skips the call.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vmx As LKExamSessionViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        vmx?.LookupChanged()

    End Sub

    Public Property FilterByAcademicYear() As Boolean
        Get
            Return Me.m_FilterByAcademicYear
        End Get
        Set(value As Boolean)
            ' Notices are raised only when ChangePropertyValue reports a real change, and
            ' VMFilteredLK is included because the year filter depends on this flag.
            If Me.ChangePropertyValue(Me.m_FilterByAcademicYear, value) Then
                Me.RaisePropertyChanged("FilterByAcademicYear")
                Me.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Public Property SelectedLKAcademicYearModel() As LKAcademicYearModel
        Get
            Return Me.m_SelectedLKAcademicYearModel
        End Get
        Set(value As LKAcademicYearModel)
            If Me.ChangePropertyValue(Me.m_SelectedLKAcademicYearModel, value) Then
                Me.RaisePropertyChanged("SelectedLKAcademicYearModel")
                ' The current item is reset to the first match for the new year before listeners
                ' hear that the filtered list changed.
                Me.CurrentLKModel = Me.VMFilteredLK?.FirstOrDefault
                Me.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Public Property LKAcademicYearModelList() As List(Of LKAcademicYearModel)
        Get
            Return Me.m_LKAcademicYearModelList
        End Get
        Set(value As List(Of LKAcademicYearModel))
            If Me.ChangePropertyValue(Me.m_LKAcademicYearModelList, value) Then
                Me.RaisePropertyChanged("LKAcademicYearModelList")

            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Return "Year"
        End Get
    End Property
    ''' <summary>
    ''' Returns prefix matches on the name or code, combined by Union with substring matches on the
    ''' name that apply only when the filter has at least four characters. Each part is capped
    ''' separately. With LookupTakeNo = 20 and filter "chem", up to 20 prefix hits and 20 substring
    ''' hits are merged, duplicates are dropped, and VMFilteredLK then takes 20.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' The year restriction applies only when the flag is on and a year is selected; otherwise
        ' every year is searched.
        If Me.FilterByAcademicYear AndAlso Me.SelectedLKAcademicYearModel IsNot Nothing Then
            Return Me.VMLK.Where(Function(x) (x.ExamSessionDsc.ToLower.StartsWith(Me.LKFilter.ToLower) Or x.ExamSessionCode.ToLower.StartsWith(Me.LKFilter.ToLower)) AndAlso x.AcademicYear = Me.SelectedLKAcademicYearModel.AcademicYear).Take(XperiosViewModel.LookupTakeNo) _
                .Union(Me.VMLK.Where(Function(x) (x.ExamSessionDsc.ToLower.Contains(Me.LKFilter.ToLower) And Me.LKFilter.Length >= 4) AndAlso x.AcademicYear = Me.SelectedLKAcademicYearModel.AcademicYear).Take(XperiosViewModel.LookupTakeNo))
        Else
            Return Me.VMLK.Where(Function(x) x.ExamSessionDsc.ToLower.StartsWith(Me.LKFilter.ToLower) Or x.ExamSessionCode.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo) _
               .Union(Me.VMLK.Where(Function(x) x.ExamSessionDsc.ToLower.Contains(Me.LKFilter.ToLower) And Me.LKFilter.Length >= 4).Take(XperiosViewModel.LookupTakeNo))
        End If

    End Function


    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the name or the code to filter this list, or enter four of more characters of any part of the name"
    End Function


    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        'Just load 1 year, default is current _Year
        Me.FilterByAcademicYear = True

        Using PROXY As New AcademicYearProxy
            Dim lkReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await PROXY.AcademicYearLookupAsync("")
            ' The field is set directly and the notice raised by hand, so the year list is in
            ' place before the selection below searches it.
            Me.m_LKAcademicYearModelList = lkReply.ModelList.Where(Function(x) x.Archive = False Or XperiosViewModel.IncludeArchive).ToList
            Me.RaisePropertyChanged("LKAcademicYearModelList")
            ' The selected year is the one matching CurrentAcademicYearNo, or Nothing if it is
            ' absent or archived and filtered out.
            Me.SelectedLKAcademicYearModel = Me.LKAcademicYearModelList.Where(Function(x) x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault

        End Using
        Return Await MyBase.InitialLoadLookupItemsAsync


    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lkReply As ServerLKModelListReplyContext(Of LKExamSessionModel)
        lkReply = Await New ExamSessionProxy().ExamSessionLookupAsync(Predicate)

        'Add to viewmodels
        If lkReply.Success = False Then
            ' A failed reply still leaves an empty collection rather than Nothing, so later Count
            ' and Where calls work.
            Me.VMLK = New ObservableCollection(Of LKExamSessionViewModel)
        Else

            Me.VMLK = New ObservableCollection(Of LKExamSessionViewModel)
            For Each m As LKExamSessionModel In lkReply.ModelList
                ' Each item gets this collection as its ParentCollection.
                Me.VMLK.Add(New LKExamSessionViewModel() With {.LKExamSessionModel = m, .ParentCollection = Me})
            Next

        End If
        ' Auto-selection runs only when items exist; index -1 means the first filtered item whose
        ' ShowItem is true.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If

        Me.RaisePropertyChanged("VMFilteredLK")
        ' The reply is returned even on failure so the caller can check Success.
        Return lkReply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If

    End Function


End Class
