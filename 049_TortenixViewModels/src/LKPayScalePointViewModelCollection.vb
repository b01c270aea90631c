' Holds the pay-scale-point lookup entries as view models and gives the UI a filtered sequence of
' them. LoadLookupItemsAsync fetches models through PayScalePointProxy and wraps each one in an
' LKPayScalePointViewModel that points back to this collection. It then replaces vmLK, announces
' vmFilteredLK and picks a default entry through SetSelected. vmFilteredLK uses the base class's
' GetFilteredLKList and falls back to the whole list, so SetSelected and the bound UI read the
' same sequence.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKPayScalePointViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKPayScalePointViewModel)

#Region "Public Properties"
    ''' <summary>
    ''' Returns the base filter result when it is not Nothing, otherwise the full vmLK. An unloaded
    ''' list gives Nothing, and so does any exception during filtering or the cast. Unlike the form
    ''' collection, this property adds no archive or take-count filtering.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKPayScalePointViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim FilterResult As IEnumerable(Of LKPayScalePointViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKPayScalePointViewModel))
                If FilterResult IsNot Nothing Then
                    Return FilterResult
                Else
                    Return vmLK
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Replacing the list moves the CollectionChanged subscription from the old instance to the new
    ''' one, so a discarded list no longer reaches ListChanged.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKPayScalePointViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKPayScalePointViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
#End Region

#Region "Constructors"
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
#End Region

#Region "Public functions"
    ''' <summary>
    ''' Index -1 selects the first filtered entry that is shown and not archived, or Nothing if
    ''' there is none. Any other index picks by position in vmFilteredLK, so index 5 in a three-item
    ''' list gives Nothing.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
#End Region

#Region "Overridden functions"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Only the first entry with a matching ID is refreshed; an unknown ID does nothing.
        Dim ModifiedLK As LKPayScalePointViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If ModifiedLK IsNot Nothing Then
            ModifiedLK.LookupChanged("")
        End If
    End Sub
#End Region

#Region "Load Items Functions"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim PayScalePointProxy As New PayScalePointProxy
        Dim vmReplyCOntext = Await PayScalePointProxy.PayScalePointLookupAsync(Predicate, UseMaster)
        ' Both branches start from a new empty list, so a failed reply leaves an empty lookup
        ' instead of the previous entries, and the reply is still returned to the caller.
        If vmReplyCOntext.Success = False Then
            vmLK = New ObservableCollection(Of LKPayScalePointViewModel)
        Else
            vmLK = New ObservableCollection(Of LKPayScalePointViewModel)
            For Each LK As LKPayScalePointModel In vmReplyCOntext.ModelList
                Dim newLK As New LKPayScalePointViewModel
                newLK.LKPayScalePointModel = LK
                newLK.ParentCollection = Me
                vmLK.Add(newLK)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only after vmFilteredLK has been announced and only when something
        ' loaded; an empty result leaves CurrentLKModel at its previous value.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return vmReplyCOntext
    End Function
#End Region

End Class
