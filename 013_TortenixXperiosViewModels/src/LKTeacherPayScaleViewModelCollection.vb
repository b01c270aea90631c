' Keeps the observable list of pay scale lookup view models and exposes a filtered view of it for
' binding. LoadLookupItemsAsync replaces VMLK with items from the proxy and can auto-select one.
' The VMLK setter moves the CollectionChanged subscription to the new list. VMFilteredLK is
' computed on every read, either as an exact ID match or through the base class filter.
Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKTeacherPayScaleViewModelCollection
    Inherits Tortenix.Xperios.ViewModels.LKBaseViewModelCollection

    Private m_vmLK As ObjectModel.ObservableCollection(Of LKTeacherPayScaleViewModel)

    ''' <summary>
    ''' Returns the filtered list
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeacherPayScaleViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 that parses as a Guid is treated as
            ' a record ID and matched exactly. The Guid is parsed once, before filtering.
            Dim tmpFilterID As Guid
            ' The length check comes first, so Substring(8, 1) runs only on a 36-character filter.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(Me.LKFilter, tmpFilterID) AndAlso Me.VMLK IsNot Nothing Then
                Return VMLK.Where(Function(x) x.ID = tmpFilterID)
            Else
                ' Any exception thrown while filtering is caught here, and the property then
                ' returns Nothing.
                Try
                    If (VMLK Is Nothing) Then
                        Return Nothing
                    End If

                    Dim tmpTable As IEnumerable(Of LKTeacherPayScaleViewModel) = Me.GetFilteredLKList

                    ' When GetFilteredLKList gives Nothing, the full unfiltered list is returned.
                    If tmpTable IsNot Nothing Then
                        Return tmpTable
                    Else
                        Return VMLK
                    End If
                Catch ex As Exception
                End Try
            End If
            Return Nothing
        End Get
    End Property


    Public Property VMLK As ObjectModel.ObservableCollection(Of LKTeacherPayScaleViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LKTeacherPayScaleViewModel))
            ' The handler is removed from the old list first, so a replaced collection no longer
            ' calls ListChanged.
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


    ''' <summary>
    ''' Aktualisiert ein Item in der Liste
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed, and an unknown ID does nothing.
        Dim tmpLLK As LKTeacherPayScaleViewModel = (From x In VMLK Where x.ID = ID).FirstOrDefault
        If tmpLLK IsNot Nothing Then
            tmpLLK.LookupChanged("")
        End If
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim tmpProxy As New Tortenix.Xperios.DataProxy.TeacherPayScaleProxy
        Dim tmpReply As ServerLKModelListReplyContext(Of LKTeacherPayScaleModel) = Await tmpProxy.TeacherPayScaleLookupAsync(Predicate)

        ' Even on failure VMLK becomes an empty collection rather than Nothing, so the Count check
        ' below is safe.
        If Not tmpReply.Success Then
            'FAIL
            Me.VMLK = New ObjectModel.ObservableCollection(Of LKTeacherPayScaleViewModel)
        Else
            Me.VMLK = New ObjectModel.ObservableCollection(Of LKTeacherPayScaleViewModel)
            'Lookup anzeigen
            For Each tmpLK In tmpReply.ModelList
                ' Each item gets a back-reference to this collection through ParentCollection.
                Me.VMLK.Add(New LKTeacherPayScaleViewModel With {.LKTeacherPayScaleModel = tmpLK, .ParentCollection = Me})
            Next
        End If

        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' Passing -1 asks SetSelectedAsync to pick the first shown, non-archived item.
            Await Me.SetSelectedAsync(-1)
        End If

        ' VMFilteredLK has no backing field, so bindings must be told to read it again after VMLK
        ' changes.
        Me.RaisePropertyChanged("VMFilteredLK")

        ' The proxy reply is returned whether the load succeeded or not, so callers check Success
        ' themselves.
        Return tmpReply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When no visible, non-archived item exists, FirstOrDefault yields Nothing and that is
            ' what gets set as current.
            Await Me.SetCurrentLKViewModelAsync((From x In Me.VMFilteredLK Where x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' The index counts positions in the filtered view, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

    Public Sub New()
    End Sub
End Class
