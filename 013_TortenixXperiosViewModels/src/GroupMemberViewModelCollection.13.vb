' Fetches group member lists from the server, filtered by subsidy, VAT code, status, or group and
' academic year, and loads each reply into this collection. Every method runs the same sequence: a
' new GroupMemberProxy query, then LoadListAsync with the caller's ClearList flag, then lookups
' unless the collection is a dependency, and finally returns the raw reply.
#Region " Imports "

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


#End Region

Partial Public Class GroupMemberViewModelCollection

#Region " Model Loading Priamry Methods "

    Public Async Function GetItemsBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' Each call builds a fresh proxy from this collection's UseMaster setting, with the second
        ' argument always False.
        Dim result = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListBySubsidyAsync(Subsidy)

        Await Me.LoadListAsync(result, ClearList)

        ' Dependency collections skip lookup loading, so LookupsLoaded keeps its earlier value.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return result

    End Function

    Public Async Function GetItemsByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim result = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByVATCodeAsync(VATCode)

        Await Me.LoadListAsync(result, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return result

    End Function

    Public Async Function GetItemsByStatusAsync(Status As String, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim result = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByStatusAsync(Status)

        Await Me.LoadListAsync(result, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return result

    End Function

    ''' <summary>
    ''' AcademicYear is nullable and is passed to the proxy unchanged.
    ''' </summary>
    Public Async Function GetItemsByGroupIDAcademicYearAsync(GroupID As Guid, AcademicYear As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim result = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByGroupIDAcademicYearAsync(GroupID, AcademicYear)

        Await Me.LoadListAsync(result, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' The reply is returned even after loading, so callers can still inspect it.
        Return result

    End Function

#End Region

End Class
