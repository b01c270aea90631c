' Keeps a lookup list of default-image view models loaded from the server and exposes a filtered,
' size-limited view of it for a lookup filter box. LoadLookupItemsAsync replaces the whole list,
' may select an item, and then signals that the filtered view changed. VMFilteredLK is recomputed
' on each read from the filter text, the optional image-type filter and the archive setting.
' Setting DefaultImageType or calling ShowFilterChanged also signals the filtered view, so
' bindings read it again.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKDefaultImageViewModelCollection
    Inherits Tortenix.Xperios.ViewModels.LKBaseViewModelCollection

    ''' <summary>
    ''' Internal collection of view models
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKDefaultImageViewModel)
    ''' <summary>
    ''' Filtered enu as shown in Lookup filter box
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDefaultImageViewModel)
        Get
            Dim v As IEnumerable(Of LKDefaultImageViewModel)

            ' Filter text that is 36 characters long with a hyphen at index 8, such as
            ' "0f8fad5b-d9cb-469f-a165-70867728950e", is parsed as a GUID and matched exactly
            ' against ID, with no archive check or take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                v = Me.VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))

            Else
                Try
                    Dim lst As IEnumerable(Of LKDefaultImageViewModel)

                    If Me.VMLK Is Nothing Then
                        Return Nothing
                    End If
                    ' When this returns Nothing, the fallback below does a case-insensitive prefix
                    ' match of DefaultImageName against LKFilter.
                    lst = GetFilteredLKList()

                    If Not (lst Is Nothing) Then
                        If XperiosViewModel.IncludeArchive Then
                            v = lst.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' An Archive value of 0 or Nothing counts as not archived, and results
                            ' are capped at LookupTakeNo items.
                            v = lst.Where(Function(x) x.Archive = 0 OrElse x.Archive = Nothing).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            v = Me.VMLK.Where(Function(x) x.DefaultImageName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            v = Me.VMLK.Where(Function(x) (x.Archive = 0 OrElse x.Archive = Nothing) AndAlso x.DefaultImageName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing for the whole view instead of
                    ' propagating to the binding.
                    Return Nothing
                End Try
            End If

            Return v
        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer calls ListChanged.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKDefaultImageViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDefaultImageViewModel))
            'Unsubscribe events
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            'Resubscribe events
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            MyBase.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Searches the full VMLK list, not the filtered view, and calls LookupChanged with empty text
    ''' to refresh the item's displayed text.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Refresh displayed filter text on selected item
        Dim o As LKDefaultImageViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        o.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Constructor for lookup filter collection
    ''' </summary>

    Public Sub New()
        MyBase.New
        ' The constructor enables the additional filter area and switches it on.
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True
    End Sub

    Private m_DefaultImageType As Integer

    Public Property DefaultImageType() As Integer
        Get
            Return m_DefaultImageType
        End Get
        Set(ByVal value As Integer)
            ' Both notifications are raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_DefaultImageType, value) Then
                MyBase.RaisePropertyChanged("DefaultImageType")
                MyBase.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setup default FilterArea check values
    ''' </summary>

    Public Overrides Sub ShowFilterChanged()
        ' A type of 0 disables the type filter in GetFilteredLKList.
        DefaultImageType = 0
        MyBase.RaisePropertyChanged("VMFilteredLK")
    End Sub


    ''' <summary>
    ''' Filter lookup items using additional, popup area, optional filters
    ''' </summary>
    ''' <returns>Filtered items</returns>

    Public Overrides Function GetFilteredLKList() As System.Collections.Generic.IEnumerable(Of LKBaseViewModel)
        ' The type filter applies only when ShowAdditionalFilterOff is True and the type is
        ' nonzero. For example, Off = True with type 3 returns only type-3 items sorted by name;
        ' any other combination defers to the base.
        If Not ShowAdditionalFilterOff OrElse DefaultImageType = 0 Then
            Return MyBase.GetFilteredLKList
        Else
            Return Me.VMLK.Where(Function(x) x.DefaultImageType = DefaultImageType).OrderBy(Function(x) x.DefaultImageName)
        End If
    End Function


    ''' <summary>
    ''' Load (or reload) collection from server
    ''' </summary>
    ''' <param name="Predicate">Load predicate to restrict items being loaded</param>

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim dip As New DefaultImageProxy()

        Dim c As ServerLKModelListReplyContext(Of LKDefaultImageModel) = Await dip.DefaultImageLookupAsync(Predicate)

        ' A failed reply still leaves VMLK as an empty collection rather than Nothing. The reply
        ' is returned either way, so callers can check Success.
        If Not c.Success Then
            VMLK = New ObservableCollection(Of LKDefaultImageViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDefaultImageViewModel)
            For Each mdl In c.ModelList
                ' Each item gets this collection as ParentCollection.
                VMLK.Add(New LKDefaultImageViewModel With {.LKDefaultImageModel = mdl, .ParentCollection = Me})
            Next
        End If

        If Me.AutoSelect AndAlso VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If

        MyBase.RaisePropertyChanged("VMFilteredLK")

        Return c
    End Function

    ''' <summary>
    ''' Set current item 
    ''' </summary>
    ''' <param name="Index">Index of the item to select, -1 to set current selected item to null</param>

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' An index of -1 selects the first null element of the filtered view, and
            ' FirstOrDefault gives Nothing when there is none, so the current item is cleared.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x Is Nothing).FirstOrDefault)
        Else
            ' Index counts positions within the filtered view, not within VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
