' Declares navigation to an address, string or Uri, asynchronously, or to a named view.
Imports System.Threading.Tasks

Public Interface INavigator
    Function NavigateToAsync(Address As String) As Task
    Function NavigateToAsync(Uri As Uri) As Task
    Sub NavigateToView(ViewName As String)
End Interface
