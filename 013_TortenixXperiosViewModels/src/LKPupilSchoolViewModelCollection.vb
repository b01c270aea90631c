' Holds a lazily loaded, filterable lookup list of pupil-school view models. Reading VMFilteredLK
' while VMLK is Nothing starts a background load and returns Nothing at once. The load then
' replaces VMLK and either auto-selects an item or raises a change for VMFilteredLK, so a bound
' reader asks again and gets the list. FilterChanged clears VMLK so that the next read loads again
' with the new filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKPupilSchoolViewModelCollection

    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPupilSchoolViewModel)
        Get
            Try
                If Me.VMLK Is Nothing Then
                    ' While the base GettingData flag is True, Nothing is returned and no second
                    ' background load starts.
                    If Me.GettingData = True Then Return Nothing
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at position 8 is treated as
                                 ' a GUID string and matched exactly on PupilSchool, lowercased.
                                 If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then

                                     ' Single quotes are doubled so a filter such as O'Neil
                                     ' becomes O''Neil inside the predicate text.
                                     Await Me.LoadLookupItemsAsync("PupilSchool = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                     Return

                                 ElseIf (Await Me.LoadLargeTableLKRecordsAsync()) = False AndAlso Me.LKFilter.Length >= 3 Then

                                     'Load the filter items
                                     Await Me.LoadLookupItemsAsync("SchoolID like '" & Me.LKFilter.Replace("'", "''") & "%'")

                                 End If

                                 ' If neither load branch ran, VMLK stays Nothing, so the next
                                 ' read of VMFilteredLK tries again.
                                 Me.GettingData = False
                             End Function)
                    ' The caller gets Nothing now; the list arrives through the property change
                    ' that LoadLookupItemsAsync raises.
                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList takes precedence over the archive
                ' and take rules below.
                Dim L2 As IEnumerable(Of LKPupilSchoolViewModel) = GetFilteredLKList()
                If L2 IsNot Nothing Then Return L2

                If XperiosViewModel.IncludeArchive Then
                    Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If

                ' Archived entries are left out unless IncludeArchive is set; either way at most
                ' LookupTakeNo items come back.
                Return Me.VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' Any failure looks the same to a reader as a list that is not loaded yet.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKPupilSchoolViewModel)
    Public Property VMLK As ObservableCollection(Of LKPupilSchoolViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKPupilSchoolViewModel))
            ' Detaching from the old collection stops a replaced collection from still calling
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                ' removing the collection changed handler
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                ' adding in the collection changed handler
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' VMLK must already be loaded here; an ID that is not found is ignored.
        Dim LKToChange As LKPupilSchoolViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If LKToChange IsNot Nothing Then LKToChange.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next VMFilteredLK read start a fresh load.
        Me.VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Nothing is loaded up front; an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ItemsReply As ServerLKModelListReplyContext(Of LKPupilSchoolModel) = Await New DataProxy.PupilSchoolProxy().PupilSchoolLookupAsync(Predicate)

        ' An empty but non-Nothing list stops VMFilteredLK from starting further loads.
        If ItemsReply.Success = False Then
            'Something has gone wrong... So set an empty list so no further attempts to load 
            Me.VMLK = New ObservableCollection(Of LKPupilSchoolViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKPupilSchoolViewModel)

            'Convert data model to view model
            For Each pupilSchool As Tortenix.Xperios.Models.LKPupilSchoolModel In ItemsReply.ModelList
                Me.VMLK.Add(New LKPupilSchoolViewModel With {.LKPupilSchoolModel = pupilSchool, .ParentCollection = Me})
            Next

        End If

        ' Auto-select goes through SetSelectedAsync(-1), which picks the first visible,
        ' non-archived item.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            'We should auto select the first entry
            Await Me.SetSelectedAsync(-1)
        Else
            'Trigger a refresh of the viewmodel
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return ItemsReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' The index counts positions in the filtered, trimmed list, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
