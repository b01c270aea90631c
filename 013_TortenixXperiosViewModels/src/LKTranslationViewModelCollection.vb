' Holds the translation lookup entries as view models and supplies a filtered, size-limited view
' of them for lookup lists. LoadLookupItemsAsync replaces VMLK with view models built from the
' proxy's model list and then raises a change for VMFilteredLK. VMFilteredLK is recomputed on
' every read from LKFilter, the IncludeArchive setting and LookupTakeNo. SetSelectedAsync picks
' its item from this filtered view, so selection depends on the current filter.
Imports System.Collections.Generic
Imports System.IO.Compression
Imports System.Linq
Imports System.Threading.Tasks
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class LKTranslationViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Declarations"
    ''' <summary>
    ''' Backing field for VMLK; its setter keeps the CollectionChanged subscription on whichever
    ''' collection is current.
    ''' </summary>
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKTranslationViewModel)
#End Region
#Region "Properties"
    ''' <summary>
    ''' Gets the FILTERED VMLK
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTranslationViewModel)
        Get
            ' A GUID-shaped filter selects the entry by its ID.
            If Me.VMLK IsNot Nothing AndAlso Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                ' A 36-character filter with "-" at index 8 is treated as an ID, and the ID string
                ' is compared without regard to case. This path skips the archive filter and the
                ' LookupTakeNo limit.
                Return Me.VMLK.Where(Function(x) x.ID.ToString.Equals(Me.LKFilter, StringComparison.OrdinalIgnoreCase))
            End If

            Try
                If Me.VMLK Is Nothing Then
                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList takes precedence; otherwise the code
                ' falls back to a prefix match on Source.
                Dim gLKList As IEnumerable(Of LKTranslationViewModel) = Me.GetFilteredLKList

                If gLKList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return gLKList.Take(XperiosViewModel.LookupTakeNo)
                    Else

                        ' Archived entries are dropped unless IncludeArchive is set, and the
                        ' result is cut to LookupTakeNo items.
                        Return gLKList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else

                    If XperiosViewModel.IncludeArchive Then
                        ' The prefix match lowercases both sides, so filter "Fr" matches Source
                        ' "french".
                        Return Me.VMLK.Where(Function(x) CBool(x.Source.ToLower.StartsWith(Me.LKFilter.ToLower))).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) Not x.Archive AndAlso x.Source.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception, including one raised while the caller enumerates, is hidden here
                ' only if it occurs inside the getter. Callers must handle a Nothing result.
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' All Languages
    ''' </summary>
    Public Property VMLK() As System.Collections.ObjectModel.ObservableCollection(Of LKTranslationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKTranslationViewModel))
            ' Detaching from the old collection stops ListChanged from still receiving its events
            ' after the swap.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property


    Private Sub ListChanged(sender As Object, e As EventArgs)
        Return
    End Sub
#End Region
#Region "Public Functions"
    ''' <summary>
    ''' Refresh Modified datarow, if the datarow has an associated vm, then notify vm 
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the entry with a matching ID is notified; an unknown ID does nothing.
        Dim gVMLang As LKTranslationViewModel = Me.VMLK.Where(Function(x) CBool(x.ID = ID)).FirstOrDefault
        If gVMLang IsNot Nothing Then
            gVMLang.LookupChanged("")
        End If
        Return

    End Sub
#End Region
#Region "Async Functions"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim tmp = Await New Tortenix.Xperios.DataProxy.TranslationProxy().TranslationLookupAsync(Predicate)
        If Not tmp.Success Then
            ' A failed lookup still leaves an empty collection rather than Nothing, and the failed
            ' reply is returned at the end.
            Me.VMLK = New ObservableCollection(Of LKTranslationViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKTranslationViewModel)
            For Each itm In tmp.ModelList
                ' Each view model gets a reference back to this collection through
                ' ParentCollection.
                Me.VMLK.Add(New LKTranslationViewModel With {
                    .LKTranslationModel = itm,
                    .ParentCollection = Me
                })
            Next
        End If
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' Index -1 reselects whichever filtered item matches the current model's ID.
            Await Me.SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is derived from VMLK, so views bound to it must be told to read it again.
        Me.RaisePropertyChanged("VMFilteredLK")

        Return tmp
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' When CurrentLKModel is Nothing, the comparison yields Nothing and If turns it into
            ' False, so no item matches and Nothing is passed on.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' An index outside the filtered view passes Nothing instead of throwing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
#End Region
End Class
