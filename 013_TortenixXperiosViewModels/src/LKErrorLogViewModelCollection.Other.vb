	Imports Tortenix.Xperios.Core
	Imports Tortenix.Xperios.Models
	Imports Tortenix.Xperios.DataProxy
	Imports System.Collections.ObjectModel
	Imports System.ComponentModel
	Imports System.Text.Json

Partial Public Class LKErrorLogViewModelCollection
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(q) q.Index = Index).FirstOrDefault)

End Class
