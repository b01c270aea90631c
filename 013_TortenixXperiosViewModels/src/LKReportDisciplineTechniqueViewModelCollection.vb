' Holds the list of report discipline/technique lookup view models and a filtered view of it for
' selection. LoadLookupItemsAsync replaces VMLK with items built from the proxy reply, each linked
' back to this collection. It then optionally selects the first filtered item and announces that
' VMFilteredLK changed. VMFilteredLK is recomputed from LKFilter and VMLK on every read, and
' SetSelectedAsync picks from that view.
Imports System.Collections.ObjectModel
Imports System.Linq

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportDisciplineTechniqueViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportDisciplineTechniqueViewModel)
        Get
            ' A filter of 36 characters with '-' at index 8 is read as a hyphenated Guid and
            ' matched by ID. Any other text goes through GetFilteredLKList, where a Nothing result
            ' means the full list and an exception means Nothing.
            If (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-") Then
                Return VMLK.Where(Function(l) l.ID = Guid.Parse(LKFilter))
            Else
                Try
                    If (VMLK Is Nothing) Then
                        Return Nothing
                    End If
                    Dim lvm As IEnumerable(Of LKReportDisciplineTechniqueViewModel) = GetFilteredLKList()

                    If (lvm IsNot Nothing) Then
                        Return lvm
                    Else
                        Return VMLK
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKReportDisciplineTechniqueViewModel)
    Public Property VMLK As ObservableCollection(Of LKReportDisciplineTechniqueViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportDisciplineTechniqueViewModel))
            ' The CollectionChanged handler is detached from the old list before being attached to
            ' the new one, so a replaced collection no longer calls ListChanged.
            If Not IsNothing(m_vmLK) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If Not IsNothing(m_vmLK) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")

        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    'Constructor
    Public Sub New()

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional call makes an ID that is not in the list a no-op. When several
        ' items share the ID, only the first match is refreshed.
        VMLK.Where(Function(l) l.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim fr = Await New ReportDisciplineTechniqueProxy().ReportDisciplineTechniqueLookupAsync(Predicate)

        ' Both branches assign a new collection, so a failed load empties the list instead of
        ' keeping stale items.
        If Not fr.Success Then
            VMLK = New ObservableCollection(Of LKReportDisciplineTechniqueViewModel)
        Else
            VMLK = New ObservableCollection(Of LKReportDisciplineTechniqueViewModel)

            For Each rdt As LKReportDisciplineTechniqueModel In fr.ModelList
                VMLK.Add(New LKReportDisciplineTechniqueViewModel With {.LKReportDisciplineTechniqueModel = rdt, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK has no setter or backing field, so its change must be raised by hand after
        ' VMLK is replaced.
        RaisePropertyChanged("VMFilteredLK")

        Return fr
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 means the first filtered item. Other indices use ElementAtOrDefault, so
        ' an out-of-range index passes Nothing to SetCurrentLKViewModelAsync.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
