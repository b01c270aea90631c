Imports System.Collections.ObjectModel

Imports System.Runtime.CompilerServices

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class LKEventViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Sub New()
        MyBase.New()
    End Sub


    Private m_vmLK As ObservableCollection(Of LKEventViewModel)

    ''' <summary>
    ''' The filter is tried in a fixed order. A 36-character value with "-" at index 8 is
    ''' matched as an event ID, then "#" as a tag, then as text. The ID and tag branches skip
    ''' the archive filter and the LookupTakeNo cap.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKEventViewModel)
        Get
            ' The filter may be the string representation of an ID if it's 36 chars length
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' Get the match based on GUID 
                Return From x In VMLK Where x.ID.ToString = LKFilter

            ElseIf LKFilter.StartsWith("#") Then
                ' Tags are lowercased and split on commas without trimming, so they match only
                ' exactly. For example, "#sport" matches Tags "Music,Sport" but not "Music,
                ' Sport".
                Return From x In VMLK Where x.Tags.ToLower.Split(",").Contains(LKFilter.ToLower.Substring(1))

            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' Return the list filtered by what the person has entered, which is what the type ahead filter will pick up
                    Dim result As IEnumerable(Of LKEventViewModel) = GetFilteredLKList()


                    If result IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            ' Each half of GetFilteredLKList is capped separately, so the
                            ' union can hold up to twice LookupTakeNo. This Take restores the
                            ' cap.
                            Return result.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' Archived items count toward each half's cap before they are
                            ' removed here, so fewer than LookupTakeNo may be shown.
                            Return result.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return From x In VMLK Where x.EventDsc.ToLower.StartsWith(LKFilter.ToLower) Take XperiosViewModel.LookupTakeNo
                        Else
                            Return From x In VMLK Where Not x.Archive AndAlso x.EventDsc.ToLower.StartsWith(LKFilter.ToLower) Take XperiosViewModel.LookupTakeNo
                        End If
                    End If
                Catch ex As Exception
                    ' Returns Nothing rather than an empty list. The queries are deferred, so
                    ' errors raised later, while the result is enumerated, are not caught
                    ' here.
                    Return Nothing
                End Try
            End If

        End Get

    End Property

    ''' <summary>
    ''' The handler is detached from the old collection before swapping, so a replaced list no
    ''' longer calls back into this object. Only VMLK is raised here, and callers raise
    ''' VMFilteredLK themselves.
    ''' </summary>
    Public Property VMLK() As ObservableCollection(Of LKEventViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal Value As ObservableCollection(Of LKEventViewModel))
            ' If we're changing the list we must also add and remove handlers
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                ' Add collection change to detect added items
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when the ID is not in the list.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Will be bound to the check box on the UI to decide whether to filter events by the academic year or not
    ''' </summary>
    Private m_FilterByAcademicYear As Boolean = True

    Public Property FilterByAcademicYear() As Boolean
        Get
            Return m_FilterByAcademicYear
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FilterByAcademicYear, value) Then
                RaisePropertyChanged("FilterByAcademicYear")
                ' Lets the bound list re-run its query with the new setting.
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_SelectedLKAcademicYearModel As LKAcademicYearModel
    ''' <summary>
    ''' Holds the item selected by the UI for filtering event list by academic year
    ''' </summary>
    Public Property SelectedLKAcademicYearModel() As LKAcademicYearModel
        Get
            Return m_SelectedLKAcademicYearModel
        End Get
        Set(value As LKAcademicYearModel)
            If ChangePropertyValue(m_SelectedLKAcademicYearModel, value) Then
                RaisePropertyChanged("SelectedLKAcademicYearModel")
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_LKAcademicYearModelList As List(Of LKAcademicYearModel)
    ''' <summary>
    ''' Holds the list of academic years to be used for selection
    ''' </summary>
    Public Property LKAcademicYearModelList() As List(Of LKAcademicYearModel)
        Get
            Return m_LKAcademicYearModelList
        End Get
        Set(value As List(Of LKAcademicYearModel))
            If ChangePropertyValue(m_LKAcademicYearModelList, value) Then
                RaisePropertyChanged("LKAcademicYearModelList")
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Return "Year"
        End Get
    End Property

    ''' <summary>
    ''' The first part matches the start of the description or the code. The second adds matches
    ''' anywhere in the description, only once the filter has 4 or more characters. For example,
    ''' "math" finds "Applied Maths", but "mat" does not. An empty filter matches every item,
    ''' capped.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

        ' The year restriction applies only when the box is ticked and a year is selected.
        ' Otherwise all years are included.
        If FilterByAcademicYear AndAlso SelectedLKAcademicYearModel IsNot Nothing Then
            ' The display will always include those which do not macth the filter on the description - but if it does match the description then it needs to match on the academic year.
            Return (
            VMLK.
                Where(Function(x) (x.EventDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.EventCode.ToLower.StartsWith(LKFilter.ToLower)) AndAlso x.AcademicYear = SelectedLKAcademicYearModel.AcademicYear).
                Take(XperiosViewModel.LookupTakeNo)
            ).Union(
            VMLK.
                Where(Function(x) (x.EventDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4) AndAlso x.AcademicYear = SelectedLKAcademicYearModel.AcademicYear).
                Take(XperiosViewModel.LookupTakeNo)
            )

        Else
            ' The display will always include those which do not macth the filter on the description - but if it does match the description then it needs to match on the academic year.
            Return (
            VMLK.
                Where(Function(x) x.EventDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.EventCode.ToLower.StartsWith(LKFilter.ToLower)).
                Take(XperiosViewModel.LookupTakeNo)
            ).Union(
            VMLK.
                Where(Function(x) x.EventDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4).
                Take(XperiosViewModel.LookupTakeNo)
            )

        End If

    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the Event name or the Event code to filter this list, or enter four of more characters of any part of the name"
    End Function

#Region "prevent load of lookup until security determined"
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' try making the default to filter by academic year
        FilterByAcademicYear = True
        ' Also load the academic years
        Using pxy As New AcademicYearProxy
            Dim AcademicYearServerReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await pxy.AcademicYearLookupAsync("")
            ' Only show non archived academic years unless archive is included
            m_LKAcademicYearModelList = (From x In AcademicYearServerReply.ModelList Where x.Archive = 0 Or XperiosViewModel.IncludeArchive).ToList
            RaisePropertyChanged("LKAcademicYearModelList")
            ' This is Nothing when the current year is not in the list. In that case, events
            ' are not filtered by year.
            SelectedLKAcademicYearModel = (From x In LKAcademicYearModelList Where x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault()

        End Using
        ' Show the default set of items filtered as appropriate
        Return Await MyBase.InitialLoadLookupItemsAsync()

    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim EventServerReply As ServerLKModelListReplyContext(Of LKEventModel) = Await (New EventProxy).EventLookupAsync(Predicate)
        ' On failure the list is emptied, not left stale, and the reply is still returned so
        ' the caller can check Success.
        If Not EventServerReply.Success Then
            VMLK = New ObservableCollection(Of LKEventViewModel)
        Else
            VMLK = New ObservableCollection(Of LKEventViewModel)
            Dim LKEventModel As LKEventModel
            For Each LKEventModel In EventServerReply.ModelList
                VMLK.Add(New LKEventViewModel() With {.LKEventModel = LKEventModel, .ParentCollection = Me})
            Next
        End If

        ' With no events there is nothing to select.
        If AutoSelect AndAlso (VMLK.Count > 0) Then
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")

        Return EventServerReply

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If (Index = -1) Then
            ' -1 means the first non-archived event in the filtered view. It is Nothing when
            ' there is none.
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function


#End Region


End Class
