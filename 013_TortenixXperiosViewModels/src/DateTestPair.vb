' Pairs a date with an integer order value; both are freely settable.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.Documentation
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DateTestPair

	Public Property TestDate As Date
	''' <summary>
	''' Any integer is accepted, with no range or uniqueness check.
	''' </summary>
	Public Property DateOrder As Integer

End Class
