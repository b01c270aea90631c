' Loads remission-evidence lookup items from a proxy into an observable list of view models,
' exposes a filtered view of that list, and selects a current item. LoadLookupItemsAsync replaces
' VMLK, which rewires the change handler and raises notification. It then may call
' SetSelectedAsync(-1), which reads VMFilteredLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKRemissionEvidenceViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKRemissionEvidenceViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKRemissionEvidenceViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is treated as a GUID string, so only
            ' the item whose ID formats to exactly that text matches. Any other filter goes
            ' through GetFilteredLKList.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString() = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If
                    Dim retList As IEnumerable(Of LKRemissionEvidenceViewModel) = GetFilteredLKList
                    ' When the filtered list is Nothing, the whole unfiltered list is returned.
                    ' Any exception yields Nothing.
                    If Not retList Is Nothing Then
                        Return retList
                    Else
                        Return VMLK
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKRemissionEvidenceViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKRemissionEvidenceViewModel))
            ' Detaching from the old collection before the swap stops it from calling ListChanged
            ' after replacement.
            If (Me.m_vmLK IsNot Nothing) Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If

            Me.m_vmLK = value

            If (Me.m_vmLK IsNot Nothing) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the first item with the given ID and calls LookupChanged with an empty string.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault().LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lookupreplyMessage As ServerLKModelListReplyContext(Of LKRemissionEvidenceModel)
        lookupreplyMessage = Await (New RemissionEvidenceProxy()).RemissionEvidenceLookupAsync(Predicate)

        ' On failure the list becomes an empty collection rather than keeping the earlier items.
        If Not lookupreplyMessage.Success Then
            VMLK = New ObservableCollection(Of LKRemissionEvidenceViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKRemissionEvidenceViewModel)()
            For Each mdlItem As LKRemissionEvidenceModel In lookupreplyMessage.ModelList
                VMLK.Add(New LKRemissionEvidenceViewModel With {
                                    .LKRemissionEvidenceModel = mdlItem,
                                    .ParentCollection = Me
                                    })
            Next
        End If

        ' Index -1 asks SetSelectedAsync for the first visible, non-archived item.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged(NameOf(VMFilteredLK))
        Return lookupreplyMessage
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            ' Passes Nothing when no filtered item has ShowItem true and Archive false.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault())
        Else
            ' Index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
End Class
