' Holds the loaded prospectus lookup entries in VMLK and exposes VMFilteredLK, the subset shown
' for the current LKFilter text. LoadLookupItemsAsync fetches models from ProspectusProxy, wraps
' each in an LKProspectusViewModel that points back here, can select an entry, and then notifies
' bindings of VMFilteredLK. SetSelectedAsync finds entries by position in the filtered view, and
' RefreshModifiedItem finds them by ID.
Option Strict Off
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKProspectusViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKProspectusViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKProspectusViewModel)
        Get
            ' A 36-character filter with a dash at index 8 has the layout of a GUID string. This
            ' branch matches the entry ID, but skips the archive filter and the
            ' LookupTakeNo limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing Then
                ' Both sides are lower-cased, so an upper-case GUID typed as the filter still
                ' matches.
                Return (From x In VMLK Where x.ID.ToString.ToLower = LKFilter.ToLower)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' When GetFilteredLKList yields a list, that list replaces the description
                    ' match, and only the archive filter and the take limit are applied to it.
                    Dim FilteredList = (GetFilteredLKList)
                    If FilteredList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive = True Then
                            Return (From x In FilteredList Take (XperiosViewModel.LookupTakeNo))
                        Else
                            Return (From x In FilteredList Where (x.Archive = False) Take (XperiosViewModel.LookupTakeNo))
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive = True Then
                            ' This is a case-insensitive prefix match on the description. For
                            ' example, filter "ab" keeps "Abbey Road" but not "Cab Lane", and at
                            ' most LookupTakeNo entries are returned.
                            Return (From x In VMLK Where x.ProspectusDsc.ToLower.StartsWith(LKFilter.ToLower) Take (XperiosViewModel.LookupTakeNo))
                        Else
                            Return (From x In VMLK Where x.ProspectusDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False Take (XperiosViewModel.LookupTakeNo))
                        End If
                    End If
                Catch ex As Exception
                    ' The queries are deferred, so this handler covers only building them. Errors
                    ' raised while a caller enumerates the result surface at that caller.
                    Return Nothing
                End Try

            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKProspectusViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKProspectusViewModel))
            ' The CollectionChanged subscription moves from the old collection to the new one, so
            ' a replaced collection no longer calls ListChanged.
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
        If VMLK Is Nothing Then Return
        ' Only the first entry with a matching ID is refreshed, and an unknown ID does nothing.
        Dim ModifiedItem = (From x In VMLK Where x.ID = ID).FirstOrDefault()
        If ModifiedItem IsNot Nothing Then ModifiedItem.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim serverReply = Await(New ProspectusProxy).ProspectusLookupAsync(Predicate)
        If serverReply.Success = True Then
            ' Each wrapper receives this collection as ParentCollection. Items are added after
            ' VMLK is assigned, so each Add raises CollectionChanged.
            Me.VMLK = New ObservableCollection(Of LKProspectusViewModel)
            For Each itm In serverReply.ModelList
                Me.VMLK.Add(New LKProspectusViewModel() With {.LKProspectusModel = itm, .ParentCollection = Me})
            Next
        Else
            ' On failure, VMLK is still replaced with an empty collection rather than Nothing, and
            ' the failing reply is returned to the caller.
            Me.VMLK = New ObservableCollection(Of LKProspectusViewModel)
        End If

        If Me.AutoSelect Then
            If VMLK.Count > 0 Then
                ' An index of -1 asks SetSelectedAsync for the entry whose ID is Guid.Empty. This
                ' selection happens before VMFilteredLK is announced.
                Await SetSelectedAsync(-1)
            End If
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return serverReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault yields Nothing when no filtered entry has that ID, and that Nothing
            ' is passed on as the current item.
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.ID = Guid.Empty).FirstOrDefault())
        Else
            ' The index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function


End Class
