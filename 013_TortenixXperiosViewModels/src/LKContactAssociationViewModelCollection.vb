''' <summary>
''' Holds the contact-association lookup list and exposes it to display code in filtered, capped and
''' communication-mode-filtered forms. Reading VMFilteredLK while VMLK is empty starts a background
''' load that fills VMLK through LoadLookupItemsAsync. Filling VMLK then raises a VMFilteredLK
''' change, so the view reads the list again. FilterChanged clears VMLK so that the next read
''' reloads it with the current filter. ParentCommunicationsViewModel, when set, narrows
''' FilteredList to items with an email address or a mobile number.
''' </summary>
Public Class LKContactAssociationViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKContactAssociationViewModel)
    ''' <summary>
    ''' All the filtered LK items for display - if VMLK is nothing, launches code to populate it
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property VMFilteredLK As System.Collections.Generic.IEnumerable(Of LKContactAssociationViewModel)
        Get
            ' Any exception while building the list makes the getter return Nothing instead of
            ' throwing into the binding.
            Try
                'If we have no internal list
                If VMLK Is Nothing Then
                    ' While a load is flagged as running, no second load is started and the caller
                    ' gets Nothing.
                    If GettingData Then Return Nothing
                    ' The load runs on a background task and is not awaited, so this read always
                    ' returns Nothing. The filled list arrives later through the VMFilteredLK
                    ' change raised by LoadLookupItemsAsync.
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        ' A 36-character filter with a hyphen at index 8
                                                        ' matches the shape of a GUID string. It is treated
                                                        ' as an exact ContactAssociation key and is
                                                        ' lowercased. Single quotes are doubled before the
                                                        ' predicate text is built.
                                                        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                                            Await LoadLookupItemsAsync("ContactAssociation = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                                        Else
                                                            'Check for the check in case someone tried to type something
                                                            If (Await LoadLargeTableLKRecordsAsync()) = False AndAlso LKFilter.Length >= 3 Then
                                                                Await LoadLookupItemsAsync("ContactID like '" & LKFilter.Replace("'", "''") & "%'")
                                                            End If
                                                            GettingData = False
                                                        End If
                                                    End Function)
                    Return Nothing
                End If
                ' A non-null result from GetFilteredLKList takes precedence over the archive-based
                ' lists below.
                Dim theList As System.Collections.Generic.IEnumerable(Of LKContactAssociationViewModel) = GetFilteredLKList()
                If theList IsNot Nothing Then Return theList
                'If We are including archive, return all records up to the lookup tabke no
                If Tortenix.Xperios.ViewModels.XperiosViewModel.IncludeArchive Then Return VMLK.Take(Tortenix.Xperios.ViewModels.XperiosViewModel.LookupTakeNo)
                ' Without IncludeArchive, archived items are dropped before the LookupTakeNo cap
                ' is applied. The cap therefore counts only visible records.
                Return VMLK.Where(Function(x) x.Archive = False).Take(Tortenix.Xperios.ViewModels.XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of Tortenix.Xperios.ViewModels.LKContactAssociationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKContactAssociationViewModel))
            ' The CollectionChanged handler moves from the old collection to the new one, so a
            ' replaced collection no longer reaches ListChanged. Setting Nothing just unhooks it.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Exit Sub
        ' Only the first item whose ContactAssociation equals ID is refreshed. If there is no
        ' match or no list yet, nothing happens.
        Dim lkViewModel = (From x In VMLK Where x.LKContactAssociationModel.ContactAssociation = ID).FirstOrDefault()
        If lkViewModel IsNot Nothing Then lkViewModel.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list is enough to reload: the next VMFilteredLK read sees Nothing and
        ' starts a load with the new filter.
        VMLK = Nothing
    End Sub

    Private m_ParentCommunicationsViewModel As Tortenix.Xperios.ViewModels.CommunicationsViewModel

    Public Property ParentCommunicationsViewModel As CommunicationsViewModel
        Get
            Return m_ParentCommunicationsViewModel
        End Get
        Set(value As CommunicationsViewModel)
            ' PropertyChanged is raised only when ChangePropertyValue reports that the stored
            ' value was replaced.
            If Me.ChangePropertyValue(m_ParentCommunicationsViewModel, value, "") Then Me.RaisePropertyChanged("ParentCommunicationsViewModel")
        End Set
    End Property

    Public ReadOnly Property FilteredList As System.Collections.Generic.List(Of LKContactAssociationViewModel)
        Get
            If VMLK IsNot Nothing Then
                ' The base list keeps only ShowItem items, ordered by DisplayName. Email and SMS
                ' modes narrow it further and reorder it by the email address or by Mobile1. Other
                ' modes keep the DisplayName order.
                Dim vmDisplayList = From x In VMLK Where x.ShowItem Order By x.DisplayName
                'Filter here for the communications filtering
                If ParentCommunicationsViewModel IsNot Nothing Then
                    Select Case ParentCommunicationsViewModel.CommunicationMode
                        Case CommunicationsViewModel.CommunicationModeEnum.Email
                            'Filter only records with an email
                            vmDisplayList = From x In vmDisplayList Where x.Email <> "" Order By x.Email
                        Case CommunicationsViewModel.CommunicationModeEnum.SMS
                            'Filter only records with a mobile
                            vmDisplayList = From x In vmDisplayList Where x.Mobile1 <> "" Order By x.Mobile1
                    End Select
                End If
                Return vmDisplayList.ToList
            End If
            ' With no list loaded, the result is Nothing rather than an empty list.
            Return Nothing
        End Get
    End Property


    Public Overrides Property CurrentLKModel As ILKBaseViewModel
        Get
            Return MyBase.CurrentLKModel
        End Get
        Set(value As ILKBaseViewModel)
            ' The previous item is captured first so that both the newly selected item and the
            ' deselected one re-evaluate their button visibility.
            Dim oldVM = MyBase.CurrentLKModel
            MyBase.CurrentLKModel = value
            If MyBase.CurrentLKModel IsNot Nothing Then
                Me.CurrentLKModel.RaisePropertyChanged("EmailButtonVisible")
                Me.CurrentLKModel.RaisePropertyChanged("SMSButtonVisible")
            End If
            If oldVM IsNot Nothing Then
                oldVM.RaisePropertyChanged("EmailButtonVisible")
                oldVM.RaisePropertyChanged("SMSButtonVisible")
            End If
        End Set
    End Property

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' This completes at once with an empty reply. The real load is deferred until VMFilteredLK
        ' is first read.
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim xc = Await New Tortenix.Xperios.DataProxy.ContactAssociationProxy().ContactAssociationLookupAsync(Predicate)
        ' On failure VMLK becomes an empty collection, not Nothing. This keeps VMFilteredLK from
        ' starting another load on every read.
        If xc.Success = False Then
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of Tortenix.Xperios.ViewModels.LKContactAssociationViewModel)
        Else
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of Tortenix.Xperios.ViewModels.LKContactAssociationViewModel)
            For Each lkItem In xc.ModelList
                VMLK.Add(New Tortenix.Xperios.ViewModels.LKContactAssociationViewModel With {.LKContactAssociationModel = lkItem, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect and at least one item, index -1 selects the first visible non-archived
        ' item. Otherwise the view is only told to re-read VMFilteredLK.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return xc
    End Function

    ''' <summary>
    ''' Loads the associations of one contact (ContactID) into VMLK, in the same way as LoadLookupItemsAsync.
    ''' </summary>
    Public Async Function GetContactsAssociationsToContactAsync(ContactID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Unlike LoadLookupItemsAsync, this never auto-selects, and it always raises the
        ' VMFilteredLK change. On failure it leaves an empty list.
        Dim xc = Await New Tortenix.Xperios.DataProxy.ContactAssociationProxy().ContactAssociationLookupByContactIDAsync(ContactID)
        VMLK = New System.Collections.ObjectModel.ObservableCollection(Of Tortenix.Xperios.ViewModels.LKContactAssociationViewModel)
        If xc.Success Then
            For Each lkItem In xc.ModelList
                VMLK.Add(New Tortenix.Xperios.ViewModels.LKContactAssociationViewModel With {.LKContactAssociationModel = lkItem, .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return xc
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 means the first VMFilteredLK item that has ShowItem set and is not archived.
        ' Any other index is positional, and an out-of-range index passes Nothing.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.ShowItem And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
