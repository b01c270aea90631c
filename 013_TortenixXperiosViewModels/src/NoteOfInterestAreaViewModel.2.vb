' Loads the form lookup list once per view model and publishes it to bindings. The LookupsLoaded
' flag guards the server call, but LoadLookupsCompletedAsync runs on every call, and the function
' always returns True.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class NoteOfInterestAreaViewModel
	Inherits RecordCardBaseViewModel(Of NoteOfInterestAreaModel)

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		If LookupsLoaded = False Then
            ' The flag is set before the await, so a second call made while the fetch is still
            ' pending skips the reload.
            LookupsLoaded = True
#Region "TortenixFormLookup"
            Dim TortenixFormReply = Await New TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim TortenixFormLKList As New List(Of LKTortenixFormViewModel)
            If TortenixFormReply.Success Then
                For Each LKmodel In TortenixFormReply.ModelList
                    TortenixFormLKList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKmodel})
                Next
                TortenixFormLK = TortenixFormLKList
            Else
                ' When the reply fails, an empty list is assigned, so bindings see an empty set of
                ' forms rather than a stale one.
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("TortenixForm_DisplayName")
#End Region
		End If
		Await LoadLookupsCompletedAsync()
		Return True
	End Function

End Class
