Imports System.Threading.Tasks

Partial Public Interface INavigator
End Interface
