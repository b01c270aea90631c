' Holds the activity plan lookup as view models and serves a capped, optionally archive-filtered
' view of it. Reading VMFilteredLK while VMLK is Nothing starts a background server load and
' returns Nothing until that load fills VMLK and raises a change for VMFilteredLK. FilterChanged
' and each new load share a counter, so only the latest request writes VMLK. After an applied load
' that returns items, the first shown, non-archived item becomes current.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Zendevio.ViewModels

Public Class LKActivityPlanViewModelCollection
  Inherits LKBaseViewModelCollection
  Private m_vmLK As ObservableCollection(Of LKActivityPlanViewModel)
  ''' <summary>
  ''' Incremented by each load and each filter change; a load applies its reply only if the counter
  ''' still holds the value it took.
  ''' </summary>
  Private m_loadVersion As Integer

#Region "Public Properties"
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityPlanViewModel)
    Get
      Try
        If VMLK Is Nothing Then
          ' Async load VMLK
          If Not LoadLargeTableLKRecords() Then
            ' A server load starts only after three filter characters; doubling quotes turns a
            ' filter such as O'Br into ActivityPlanDsc like 'O''Br%'.
            If Me.LKFilter.Length >= 3 Then
              Task.Run(
                Async Function()
                  Await LoadLookupItemsAsync($"ActivityPlanDsc like '{Me.LKFilter.Replace("'", "''")}%'").ConfigureAwait(False)
                End Function).ConfigureAwait(False)
            End If
          End If

          Return Nothing
        End If

        Dim filteredList = GetFilteredLKList()

        If filteredList IsNot Nothing Then
          Return filteredList
        End If

        ' With no filtered list, at most LookupTakeNo items are returned, and archived ones only
        ' when the archive is included.
        If EnsembleViewModel.IncludeArchive Then
          Return (From x In VMLK).Take(EnsembleViewModel.LookupTakeNo)
        Else
          Return (From x In VMLK
                  Where x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Public Property VMLK() As ObservableCollection(Of LKActivityPlanViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKActivityPlanViewModel))
      ' Moving the handler means a replaced collection no longer reports changes here.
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
#End Region

#Region "Overrides"
  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim proxy As New ActivityPlanProxy
    Dim version As Integer = Interlocked.Increment(m_loadVersion)
    Dim serverReply As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await proxy.ActivityPlanLookupAsync(Predicate, UseMaster)

    ' A reply for a load that has since been superseded is not applied.
    If version <> Volatile.Read(m_loadVersion) Then
      Return serverReply
    End If

    If serverReply.Success = False Then
      ' A failed load leaves an empty collection, not Nothing, so later reads do not start another
      ' load until the filter changes.
      VMLK = New ObservableCollection(Of LKActivityPlanViewModel)
    Else
      Dim tempCaseCollection As New ObservableCollection(Of LKActivityPlanViewModel)

      For Each oItem As LKActivityPlanModel In serverReply.ModelList
        Dim oTmp As New LKActivityPlanViewModel
        oTmp.LKActivityPlanModel = oItem
        oTmp.ParentCollection = Me

        tempCaseCollection.Add(oTmp)
      Next

      VMLK = tempCaseCollection
    End If

    RaisePropertyChanged("VMFilteredLK")

    If VMLK.Count > 0 Then
      SetSelected(-1)
    End If

    Return serverReply
  End Function

  Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
    Dim serverReply As ServerReplyContext = Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    Return serverReply
  End Function

  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    If VMLK Is Nothing Then
      Return
    End If
    Dim LK = (From x In VMLK
             Where x.ID = ID).FirstOrDefault
    If LK IsNot Nothing Then
      LK.LookupChanged()
    End If
  End Sub

  Public Overrides Sub FilterChanged()
    ' Raising the counter discards any reply still pending, and clearing VMLK makes the next read
    ' start a fresh load.
    Interlocked.Increment(m_loadVersion)
    VMLK = Nothing
  End Sub
#End Region

#Region "Public Methods"
  Public Sub SetSelected(ByVal Index As Integer)
    If Index = -1 Then
      Me.CurrentLKModel = (From x In VMFilteredLK
                                   Where x.ShowItem = True AndAlso x.Archive = False).FirstOrDefault
    Else
      CurrentLKModel = VMFilteredLK(Index)
    End If
  End Sub
#End Region

#Region "Private Methods"
  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub
#End Region
End Class
