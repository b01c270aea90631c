' Holds the report-period lookup list for a picker. LoadLookupItemsAsync fills VMLK from the proxy
' and links each item back to this collection. It can then select the first filtered entry, and it
' signals that VMFilteredLK should be re-read. VMFilteredLK rebuilds the visible subset from
' LKFilter on every read, and SetSelectedAsync picks from that subset, so a selection depends on
' the current filter and archive setting.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

Public Class LKReportPeriodViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportPeriodViewModel)
        Get
            ' A 36-character filter with a dash at index 8 is treated as a GUID string and matches
            ' only the item whose ID text equals it; the archive and take limits are not applied
            ' here.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                'this is guid - search by ID
                Return From x In VMLK Where x.ID.ToString = LKFilter
            Else
                Try
                    If VMLK Is Nothing Then
                        'not loaded yet
                        Return Nothing
                    End If
                    ' A list from GetFilteredLKList takes precedence over the prefix match below;
                    ' a failed cast or any other exception in this branch returns Nothing, the
                    ' same as not loaded.
                    Dim filteredList As IEnumerable(Of LKReportPeriodViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKReportPeriodViewModel))
                    If filteredList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return filteredList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return filteredList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Case-insensitive prefix match on ReportPeriodDsc, since both sides
                            ' are lowered. For example, filter "q1" matches "Q1 report". At most
                            ' LookupTakeNo items are returned.
                            Return (From pet In VMLK Where pet.ReportPeriodDsc.ToLower _
                                    .StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From pet In VMLK Where pet.ReportPeriodDsc.ToLower _
                                    .StartsWith(LKFilter.ToLower) AndAlso Not pet.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKReportPeriodViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportPeriodViewModel))
            ' The old collection is unhooked before the swap so a replaced list no longer calls
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")

        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' IDs not present in VMLK are ignored.
        Dim item As LKReportPeriodViewModel = (From x In VMLK Where x.ID = ID).FirstOrDefault

        If item IsNot Nothing Then
            item.LookupChanged("")
        End If

    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim PeriodoModelReply As ServerLKModelListReplyContext(Of LKReportPeriodModel)
        PeriodoModelReply = Await New ReportPeriodProxy().ReportPeriodLookupAsync(Predicate)

        ' A failed reply still leaves VMLK as an empty, non-null collection; the reply is returned
        ' so the caller can check Success.
        If Not PeriodoModelReply.Success Then
            VMLK = New ObservableCollection(Of LKReportPeriodViewModel)
        Else
            VMLK = New ObservableCollection(Of LKReportPeriodViewModel)
            For Each ReportPeriodoModel In PeriodoModelReply.ModelList
                VMLK.Add(New LKReportPeriodViewModel With {
                    .LKReportPeriodModel = ReportPeriodoModel,
                    .ParentCollection = Me
                    })
            Next
        End If

        ' nastaveni first cursor
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' -1 means the first item of the filtered view, not of VMLK.
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")

        Return PeriodoModelReply

    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' Nothing is selected when the filtered view is empty or unavailable. Other indices are
        ' positions within the filtered view.
        If Index = -1 Then
            Dim filtered As IEnumerable(Of LKReportPeriodViewModel) = VMFilteredLK
            Await SetCurrentLKViewModelAsync(If(filtered Is Nothing, Nothing, filtered.FirstOrDefault))
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
    ''' <summary>
    ''' Assign only through the VMLK setter so the handlers stay balanced.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKReportPeriodViewModel)
End Class
