Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Utility
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel
    Public Overrides Async Function GetItemAsync(ID As Integer, IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Make sure Master/Detail & Lookup data is populated
        If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext

        'Child classes may not define if
        'Therefore ensure we load to Lookups, if required
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim dr = Await New GroupMemberProxy(Me.UseMaster, False).GetGroupMemberModelAsync(ID)

        ' A successful reply with no model is turned into a failure with a not-found error, so
        ' callers only need to check Success.
        If dr.Success = True AndAlso dr.Model Is Nothing Then
            dr.ResultInformation = ""
            dr.Success = False
            dr.ErrorContext = New ErrorContext($"GroupMember with ID {ID} not found", "", "")
        End If

        If dr.Success = True Then
            Me.ItemModel = dr.Model

            Await Me.LoadLinkedTablesAsync()

            Dim drFinal = Await Me.AfterGetItemAsync()
            ' Cleared last, so any change made while loading linked tables or in the after-get
            ' hook does not count as an edit.
            Me.Modified = False

        End If

        ' The reply from the fetch is returned, not the after-get hook's reply.
        Return dr.ToServerReplyContext
    End Function


    Public Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous one succeeded, and the first failing reply is
        ' returned as is.
        Dim dr = Await Me.BeforeUpdateUserCodeAsync()

        If dr.Success Then
            Dim proxy As New GroupMemberProxy(Me.UseMaster, False)
            dr = Await proxy.UpdateGroupMemberModelAsync(Me.ItemModel)

            If dr.Success Then
                dr = Await Me.AfterUpdateUserCodeAsync()

                If dr.Success Then
                    ' Modified is cleared and lookup data refreshed only after the save and
                    ' both hooks have succeeded.
                    Me.Modified = False
                    Await Me.UpdateLKDataAsync(proxy)
                End If
            End If
        End If

        Return dr
    End Function

    Public Overrides Async Function SyncLookupsAsync() As Task(Of ServerReplyContext)
        ' Lookups are flagged as not loaded before the base sync runs, so it reloads them.
        Me.Modified = True

        'We do not need to see if the Lookups have already been loaded.
        'Because, if they have we would not have been called in the first place.
        'So instead we force it to reload, by setting it LookupsLoaded flag as False
        Me.LookupsLoaded = False

        Return Await MyBase.SyncLookupsAsync()
    End Function



End Class
