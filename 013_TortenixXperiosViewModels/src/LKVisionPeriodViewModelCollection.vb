' Holds the lookup list of vision period view models and the filtered view that bindings read.
' LoadLookupItemsAsync replaces VMLK with new wrappers built from VisionPeriodProxy results, may
' select the first filtered entry, and then announces VMFilteredLK. VMFilteredLK is recomputed on
' every read from VMLK, LKFilter and the XperiosViewModel archive and take settings.
' SetSelectedAsync indexes into that filtered result, not into VMLK.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Reflection.Emit
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionPeriodViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKVisionPeriodViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionPeriodViewModel)
        Get
            Try
                ' A 36-character filter with a hyphen at index 8 is treated as Guid text and
                ' matched exactly against each ID string, skipping the archive and take limits. If
                ' LKFilter is Nothing, Length throws and the Catch returns Nothing.
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                    Return VMLK?.Where(Function(x) x.ID.ToString = LKFilter)
                Else
                    If VMLK Is Nothing Then Return Nothing
                    ' A list from the base class's GetFilteredLKList takes precedence; the
                    ' description prefix search below runs only when it gives Nothing.
                    Dim lq As IEnumerable(Of LKVisionPeriodViewModel) = GetFilteredLKList()

                    If lq IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return lq.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return lq.Where(Function(x) x.Archive = False)?.Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Case-insensitive prefix match on the description: the filter "q1"
                            ' keeps "Q1 review" but not "Review Q1". At most LookupTakeNo items
                            ' are returned.
                            Return VMLK?.Where(Function(x) x.VisionPeriodDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK?.Where(Function(x) x.VisionPeriodDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKVisionPeriodViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionPeriodViewModel))

            ' Detaching from the old collection before attaching to the new one keeps ListChanged
            ' bound to the current list only.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Uses the first item whose ID matches; with no match, nothing is refreshed.
        Dim fn = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        fn?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)


        Dim sp = New VisionPeriodProxy
        Dim sr = Await sp.VisionPeriodLookupAsync(Predicate)
        If sr.Success = False Then
            ' A failed lookup still leaves an empty, non-Nothing list, so the filter and Count
            ' checks below run on it.
            VMLK = New ObservableCollection(Of LKVisionPeriodViewModel)
        Else
            VMLK = New ObservableCollection(Of LKVisionPeriodViewModel)
            For Each m As LKVisionPeriodModel In sr.ModelList
                ' Items are added after VMLK is set, so each Add raises CollectionChanged on the
                ' attached handler. ParentCollection links every wrapper back to this collection.
                VMLK.Add(New LKVisionPeriodViewModel With {.LKVisionPeriodModel = m, .ParentCollection = Me})
            Next
        End If
        If AutoSelect Then
            If VMLK.Count > 0 Then
                ' An index of -1 selects the first entry of the filtered view, not of VMLK.
                Await SetSelectedAsync(-1)
            End If
        End If
        ' Bindings on VMFilteredLK re-read it here, because the property has no stored value to
        ' raise a change for.
        RaisePropertyChanged("VMFilteredLK")
        ' The reply is returned whether or not the lookup succeeded, so callers decide how to
        ' report errors.
        Return sr
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' -1 means the first filtered item, or Nothing when the filter yields none; other values
        ' are positions within VMFilteredLK.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK?.FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK?.ElementAt(Index))
        End If
    End Function

End Class
