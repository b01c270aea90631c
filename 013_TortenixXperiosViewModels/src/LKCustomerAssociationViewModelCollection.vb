' Keeps a lookup list of customer association view models that loads itself from a proxy on demand
' and exposes a capped, archive-aware filtered view. Reading the filtered property while the list
' is empty starts a background load and returns Nothing. When the load assigns the list, a
' property-changed notification prompts bound views to read the property again. Changing the
' filter clears the list, so the next read reloads. The GettingData flag, shared by the getter and
' the background task, keeps a second load from starting while one is running.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKCustomerAssociationViewModelCollection
    Inherits LKBaseViewModelCollection

    'Return list of filtered items
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCustomerAssociationViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    'Start the task only if there is no Getting Data Task running
                    If Not GettingData Then
                        Me.GettingData = True
                        Dim _Task = Task.Run(Async Function()
                                                 ' A 36-character filter with '-' as its ninth
                                                 ' character is matched exactly and lowercased
                                                 ' against CustomerAssociation. Single quotes are
                                                 ' doubled so the text stays inside the quoted
                                                 ' literal.
                                                 If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                                     Await Me.LoadLookupItemsAsync("CustomerAssociation = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                                     Me.GettingData = False
                                                 Else
                                                     ' Otherwise a CustomerID prefix search runs only
                                                     ' when the large-table load returns False and at
                                                     ' least three characters are typed. A one- or
                                                     ' two-character filter therefore loads nothing here.
                                                     If Not (Await Me.LoadLargeTableLKRecordsAsync()) AndAlso Me.LKFilter.Length >= 3 Then
                                                         Await Me.LoadLookupItemsAsync("CustomerID like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                                     End If
                                                     Me.GettingData = False
                                                 End If
                                             End Function)
                    End If
                    ' The result arrives later through the VMFilteredLK notification raised once
                    ' loading finishes.
                    Return Nothing
                Else
                    Dim _FilteredList As IEnumerable(Of LKCustomerAssociationViewModel) = GetFilteredLKList()
                    If Not _FilteredList Is Nothing Then
                        Return _FilteredList
                    Else
                        ' When GetFilteredLKList gives nothing, the raw list is capped at
                        ' LookupTakeNo items, and archived items are skipped unless IncludeArchive
                        ' is set.
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch Excep As Exception
                ' To the caller, any exception looks the same as a list that is not loaded yet.
                Return Nothing
            End Try
        End Get
    End Property


    'Return List of LKCustomerAssociationViewModel
    Dim m_vmLK As ObservableCollection(Of LKCustomerAssociationViewModel)
    Public Property VMLK As ObservableCollection(Of LKCustomerAssociationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal Value As ObservableCollection(Of LKCustomerAssociationViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced list no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The ID must exist in a loaded VMLK; otherwise FirstOrDefault gives Nothing and
        ' LookupChanged has no item to run on.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next VMFilteredLK read start a new load with the current
        ' filter.
        Me.VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Loads nothing and returns an empty reply, because items are fetched on demand through
        ' VMFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        'Get the LK list
        Dim proxy As New CustomerAssociationProxy
        'Get a ReplyContext
        Dim _replyContext = Await proxy.CustomerAssociationLookupAsync(Predicate)
        ' A failed reply still leaves an empty, non-Nothing list, so the getter does not start
        ' another load.
        If Not _replyContext.Success Then
            Me.VMLK = New ObservableCollection(Of LKCustomerAssociationViewModel)
        Else
            'Move results into LK List
            Me.VMLK = New ObservableCollection(Of LKCustomerAssociationViewModel)
            For Each _element In _replyContext.ModelList
                Me.VMLK.Add(New LKCustomerAssociationViewModel With {.LKCustomerAssociationModel = _element, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on and items present, selecting an item takes the place of the
        ' notification. Otherwise VMFilteredLK is raised so views read it again.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        Else
            'Refresh the lists
            Me.RaisePropertyChanged("VMFilteredLK")
        End If
        Return _replyContext
    End Function


    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        'Update the selected Item
        If Index = -1 Then
            ' Index -1 picks the first item in the filtered view that is shown and not archived.
            ' If there is none, Nothing is passed.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' Any other index addresses the filtered view, not VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
