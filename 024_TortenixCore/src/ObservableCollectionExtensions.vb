Imports System.Collections.ObjectModel

Public Module ObservableCollectionExtensions
    
  ''' <summary>
  ''' Add items of list 2 at the end of list 1
  ''' </summary>
  ''' <typeparam name="T"></typeparam>
  ''' <param name="OrgList"></param>
  ''' <param name="AppendList"></param>
  ''' <returns></returns>
  <System.Runtime.CompilerServices.Extension()>
  Public Function Append(Of T)(OrgList As ObservableCollection(Of T), AppendList As ObservableCollection(Of T)) As ObservableCollection(Of T)
    For Each lrec In AppendList
      OrgList.Add(lrec)
    Next

    Return OrgList
  End Function

End Module
