' Fills this collection with applicant models filtered by one Guid key, in four variants that
' differ only in the proxy query they call. Each variant creates a fresh proxy and awaits its
' reply. It passes the reply to LoadListAsync and then loads lookups unless IsDependancyViewModel
' is set. Finally it returns the reply as received.
Imports System.Data.SqlClient
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection


#Region "Methods: Paged List Retrieval"

	Public Async Function GetItemsByBookerAsync(Booker As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of TuitionApplicantModel))

		Dim ProxyReply = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByBookerAsync(Booker)

		' The list is loaded before lookups, and ClearList is passed to LoadListAsync unchanged.
		Await Me.LoadListAsync(ProxyReply, ClearList)

		' When IsDependancyViewModel is set, lookups are skipped and LookupsLoaded keeps whatever
		' value it already had.
		If Not (Me.IsDependancyViewModel) Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		' The reply is returned as received, so callers can inspect it alongside the loaded items.
		Return ProxyReply

	End Function

	Public Async Function GetItemsByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of TuitionApplicantModel))

		Dim ProxyReply = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByBursary1Async(Bursary1)

		Await Me.LoadListAsync(ProxyReply, ClearList)

		If Not (Me.IsDependancyViewModel) Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		Return ProxyReply

	End Function

	Public Async Function GetItemsByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of TuitionApplicantModel))

		Dim ProxyReply = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByBursary2Async(Bursary2)

		Await Me.LoadListAsync(ProxyReply, ClearList)

		If Not (Me.IsDependancyViewModel) Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		Return ProxyReply

	End Function

	Public Async Function GetItemsByVenueContactIDAsync(VenueContactID As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of TuitionApplicantModel))

		' This follows the same sequence as the other variants, but the query filters by
		' VenueContactID.
		Dim ProxyReply = Await New TuitionApplicantProxy(Me.UseMaster, False).GetTuitionApplicantModelListByVenueContactIDAsync(VenueContactID)

		Await Me.LoadListAsync(ProxyReply, ClearList)

		If Not (Me.IsDependancyViewModel) Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		Return ProxyReply

	End Function

#End Region


End Class
