' Holds the remission-evidence lookup items loaded from RequestConnectionRemissionEvidenceProxy
' and exposes a filtered view of them for selection. LoadLookupItemsAsync replaces VMLK, links
' each item back to this collection and may select one, then notifies VMFilteredLK, whose getter
' reads VMLK and the inherited LKFilter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core


Public Class LKRequestConnectionRemissionEvidenceViewModelCollection 
Inherits LKBaseViewModelCollection
 



Private m_vmLK As ObservableCollection(Of LKRequestConnectionRemissionEvidenceViewModel)


Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKRequestConnectionRemissionEvidenceViewModel)
Get
' A filter shaped like a hyphenated GUID (36 characters, hyphen at index 8) keeps only items whose
' ID string equals it; any other filter goes through GetFilteredLKList.
If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8,1) = "-" Then
Return VMLK.Where(Function(c) c.ID.ToString = LKFilter)
End If
' Any exception yields Nothing, and a Nothing filter result falls back to the whole list.
Try
If VMLK Is Nothing Then Return Nothing
Dim result = GetFilteredLKList()
If result IsNot Nothing Then Return result

Return VMLK
Catch ex As Exception
Return Nothing
End Try
End Get
End Property
Public Property VMLK As ObservableCollection(Of LKRequestConnectionRemissionEvidenceViewModel)
Get
Return m_vmLK
End Get 
Set(value As ObservableCollection(Of LKRequestConnectionRemissionEvidenceViewModel))
' Moving the handler keeps only the current collection wired to ListChanged.
If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
m_vmLK = value
If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
RaisePropertyChanged("VMLK")
End Set
End Property


Private Sub ListChanged(sender As Object, e As EventArgs)

End Sub

Public Overrides Sub RefreshModifiedItem(ID As Guid)

VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")

End Sub

Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of Core.ServerReplyContext)

Dim result = Await New RequestConnectionRemissionEvidenceProxy().RequestConnectionRemissionEvidenceLookupAsync(Predicate)
If Not result.Success Then
' A failed load still swaps in an empty list, dropping items from earlier loads.
VMLK = New ObservableCollection(Of LKRequestConnectionRemissionEvidenceViewModel) 
Else

VMLK = New ObservableCollection(Of LKRequestConnectionRemissionEvidenceViewModel) 
For Each r In result.ModelList
VMLK.Add(New LKRequestConnectionRemissionEvidenceViewModel() With {
.LKRequestConnectionRemissionEvidenceModel = r,
.ParentCollection = Me
})
Next
End If

' -1 makes SetSelectedAsync pick the first visible, non-archived filtered item.
If AutoSelect Then If VMLK.Count > 0 Then Await SetSelectedAsync(-1)

' VMFilteredLK is computed from VMLK, so bindings must re-read it after the list is replaced.
RaisePropertyChanged("VMFilteredLK")
Return result
End Function


Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
If Index = -1 Then
Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function (x) x.ShowItem = True And x.Archive = False).FirstOrDefault())
Else
Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
End If
End Function


End Class 
