' Looks up prospectus items by one Guid column at a time: each method picks a table prefix from
' UseMasterDatabase, builds a quoted equality filter on that column and passes it to
' ProspectusItemLookupAsync, returning its reply unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    Public Async Function ProspectusItemLookupByVenueIDAsync(ByVal VenueID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        ' The prefix is read from UseMasterDatabase on each call, so True gives
        ' tblProspectusItemMaster.VenueID and False gives tblProspectusItem.VenueID.
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        ' The Guid goes into the filter in its default hyphenated form inside single quotes, for
        ' example tblProspectusItem.VenueID = 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        Return Await ProspectusItemLookupAsync($"{Table}.VenueID = '{VenueID}'")
    End Function

    Public Async Function ProspectusItemLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        ' The filter is on the AdditionalInformationForm column, built the same way as the VenueID
        ' filter.
        Return Await ProspectusItemLookupAsync($"{Table}.AdditionalInformationForm = '{AdditionalInformationForm}'")
    End Function

    Public Async Function ProspectusItemLookupByHireInformationFormAsync(ByVal HireInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        Return Await ProspectusItemLookupAsync($"{Table}.HireInformationForm = '{HireInformationForm}'")
    End Function

    Public Async Function ProspectusItemLookupByProspectusAsync(ByVal Prospectus As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        ' The Prospectus column takes the whole Guid as its filter value, so the lookup returns
        ' every item whose Prospectus matches it.
        Return Await ProspectusItemLookupAsync($"{Table}.Prospectus = '{Prospectus}'")
    End Function

    Public Async Function ProspectusItemLookupByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        Return Await ProspectusItemLookupAsync($"{Table}.ResourceGroup = '{ResourceGroup}'")
    End Function

    Public Async Function ProspectusItemLookupByServiceTypeAsync(ByVal ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        Return Await ProspectusItemLookupAsync($"{Table}.ServiceType = '{ServiceType}'")
    End Function

    Public Async Function ProspectusItemLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemModel))
        Dim Table As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        ' TeacherID follows the same pattern, so changing the table names means changing all seven
        ' methods.
        Return Await ProspectusItemLookupAsync($"{Table}.TeacherID = '{TeacherID}'")
    End Function

End Class
