' Holds the full list of event lookups loaded from EventProxy and exposes a filtered, size-capped
' view of it for a lookup selector. LoadLookupItemsAsync rebuilds vmLK, raises the change for
' vmFilteredLK and selects a default item. vmFilteredLK applies the text matching of
' GetFilteredLKList plus the archive rule from EnsembleViewModel, and SetSelected picks
' CurrentLKModel from that view. LKFilter and LookupTakeNo are read on each evaluation.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class LKEventViewModelCollection
    Inherits LKBaseViewModelCollection


#Region "   Lookup"

    ''' <summary>
    ''' Backing field for vmLK; change it only through the property, so that the CollectionChanged
    ''' handler follows the current collection.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKEventViewModel)


    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKEventViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' GetFilteredLKList returns a sequence of LKEventViewModel typed as the base
                ' class, so the cast restores the element type; the branches below only add the
                ' archive rule and the cap.
                Dim filteredList = DirectCast(GetFilteredLKList(), IEnumerable(Of LKEventViewModel))
                If filteredList IsNot Nothing Then
                    ' With IncludeArchive, archived events are kept; otherwise only items with
                    ' Archive False remain. Either way, at most LookupTakeNo items are returned.
                    If EnsembleViewModel.IncludeArchive Then
                        Return filteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return filteredList.Where(Function(x As LKEventViewModel) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    ' Reached only if GetFilteredLKList returns Nothing; it matches on a
                    ' description prefix alone, made case-insensitive by ToLower.
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.EventDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.EventDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If


                End If

            Catch ex As Exception
                ' Any exception raised while building the view yields Nothing.
                Return Nothing
            End Try
        End Get

    End Property

    Public Property vmLK() As ObservableCollection(Of LKEventViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKEventViewModel))
            ' Detaching from the old collection before the swap means a replaced list no longer
            ' calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub


    Public Sub SetSelected(ByVal Index As Integer)

        ' An Index of -1 picks the first filtered item that is shown and not archived, or Nothing
        ' if there is none. Other values index the filtered, capped list by position, so 0 is the
        ' first match rather than the first loaded event.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If


    End Sub


    ''' <summary>
    ''' Searches the full vmLK rather than the filtered view, so an item hidden by the current
    ''' filter is still refreshed through LookupChanged.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim LK = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub
    Public Sub New()
        'Set default properties for the LookupSelector behavior here
        HelpPopupEnabled = True
    End Sub
    ''' <summary>
    ''' Joins two capped queries with Union: events whose description or code starts with the
    ''' filter, plus, once the filter has four or more characters, events whose description contains
    ''' it anywhere. With the filter "gala", "Gala Night" matches the first query and "Spring Gala"
    ''' the second; with "ga", only prefix matches appear. The result can hold up to twice
    ''' LookupTakeNo items before vmFilteredLK caps it again.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

        Return vmLK.
            Where(Function(x) x.EventDsc.ToLower.StartsWith(LKFilter.ToLower) Or
                                x.EventCode.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).
            Union(
            vmLK.
            Where(Function(x) x.EventDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4).Take(EnsembleViewModel.LookupTakeNo))
    End Function

    ''' <summary>
    ''' Returns the Help information for each Control on screen.
    ''' </summary>
    ''' <param name="ControlName">The name (not value) of the xaml control you want the help information about</param>
    ''' <returns>String</returns>
    Public Overrides Function GetHelpText(ControlName As String) As String


        ' Every control name gets the same help text.
        Select Case ControlName
            Case Else
                Return "Start typing the first few characters of the Event name or the Event code to filter this list, or enter four of more characters of any part of the name"
        End Select
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DP As New EventProxy()
        Dim responseCTX = Await DP.EventLookupAsync(Predicate, UseMaster)
        ' A failed lookup still replaces vmLK with an empty collection, clearing earlier items,
        ' and the reply is returned either way for the caller to inspect.
        If Not responseCTX.Success Then
            vmLK = New ObservableCollection(Of LKEventViewModel)
        Else
            vmLK = New ObservableCollection(Of LKEventViewModel)
            For Each LK As LKEventModel In responseCTX.ModelList
                Dim viewModel As New LKEventViewModel
                viewModel.LKEventModel = LK
                viewModel.ParentCollection = Me
                vmLK.Add(viewModel)
            Next
        End If
        ' vmFilteredLK has no setter, so its change is raised here once vmLK has been rebuilt.
        RaisePropertyChanged("vmFilteredLK")

        ' A default is selected only when something has loaded, and SetSelected(-1) works on the
        ' filtered view, so the current LKFilter applies.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return responseCTX
    End Function


#End Region


End Class
