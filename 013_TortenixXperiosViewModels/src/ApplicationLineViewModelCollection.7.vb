' Loads application lines filtered by one key, an audition time slot or Bursary1, into this
' collection. Both methods fetch through a new proxy honoring UseMaster, load the reply, then load
' lookups unless this is a dependency view model, and return the reply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class ApplicationLineViewModelCollection

#Region "Operations"
    Public Async Function GetItemsByAuditionTimeSlotAsync(AuditionTimeSlot As Guid, Optional IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim reply As ServerModelListReplyContext(Of ApplicationLineModel)


        reply = Await New Tortenix.Xperios.DataProxy.ApplicationLineProxy(Me.UseMaster).GetApplicationLineModelListByAuditionTimeSlotAsync(AuditionTimeSlot, IncludeApplicationLineDependantsMask)
        ' Items are loaded before lookups, so LookupsLoaded is set only after the list is in
        ' place.
        Await Me.LoadListAsync(reply)

        ' Dependency view models skip lookups and leave LookupsLoaded unchanged.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return reply
    End Function
    Public Async Function GetItemsByBursary1Async(Bursary1 As Guid, Optional IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim reply As ServerModelListReplyContext(Of ApplicationLineModel)


        reply = Await New Tortenix.Xperios.DataProxy.ApplicationLineProxy(Me.UseMaster).GetApplicationLineModelListByBursary1Async(Bursary1, IncludeApplicationLineDependantsMask)
        ' Same order as above, keyed on Bursary1.
        Await Me.LoadListAsync(reply)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return reply
    End Function


#End Region


End Class
