' Navigates to an address given as a string or a Uri, or to a named view.
Imports System.Threading.Tasks

Partial Public Interface INavigator
  Function NavigateToAsync(ByVal Address As String) As Task
  Function NavigateToAsync(ByVal Uri As System.Uri) As Task
  Sub NavigateToView(ByVal ViewName As String)
End Interface
