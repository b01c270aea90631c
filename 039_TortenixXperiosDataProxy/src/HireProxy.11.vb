' Filters hire records by one Guid-valued column. Each public method picks a table name from the
' inherited UseMasterDatabase flag, builds an equality where clause on that column, and passes it
' to HireLookupAsync, returning that reply unchanged. The methods share no state beyond that flag,
' so they can be called in any order.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
  Inherits TortenixBaseProxy
  Public Async Function HireLookupByProgressedFromAsync(ByVal ProgressedFrom As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    ' The table name is read from UseMasterDatabase at call time, so changing the flag between
    ' calls changes the prefix on the column.
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    ' A Guid formats in its hyphenated form and cannot be null. With the flag false and the Guid
    ' 1b4e28ba-2fa1-11d2-883f-0016d3cca427, the clause is tblHire.ProgressedFrom =
    ' '1b4e28ba-2fa1-11d2-883f-0016d3cca427'.
    Dim whereClause As String = String.Format("{0}.ProgressedFrom = '{1}'", myTableName, ProgressedFrom)

    ' Any error or empty result comes from HireLookupAsync; this method adds no handling of its
    ' own.
    Return Await HireLookupAsync(whereClause)
  End Function
  Public Async Function HireLookupByLeaveReasonAsync(ByVal LeaveReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    Dim whereClause As String = String.Format("{0}.LeaveReason = '{1}'", myTableName, LeaveReason)

    Return Await HireLookupAsync(whereClause)
  End Function
  Public Async Function HireLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    Dim whereClause As String = String.Format("{0}.AdditionalInformationForm = '{1}'", myTableName, AdditionalInformationForm)

    Return Await HireLookupAsync(whereClause)
  End Function
  Public Async Function HireLookupByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    Dim whereClause As String = String.Format("{0}.PupilID = '{1}'", myTableName, PupilID)

    Return Await HireLookupAsync(whereClause)
  End Function
  Public Async Function HireLookupByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    Dim whereClause As String = String.Format("{0}.Remission = '{1}'", myTableName, Remission)

    Return Await HireLookupAsync(whereClause)
  End Function
  Public Async Function HireLookupByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    Dim whereClause As String = String.Format("{0}.ResourceGroup = '{1}'", myTableName, ResourceGroup)

    Return Await HireLookupAsync(whereClause)
  End Function
  Public Async Function HireLookupByResourceTypeAsync(ByVal ResourceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim myTableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
    ' Every lookup here differs only in the column name in the format string, so a new lookup
    ' follows the same three steps.
    Dim whereClause As String = String.Format("{0}.ResourceType = '{1}'", myTableName, ResourceType)

    Return Await HireLookupAsync(whereClause)
  End Function
End Class
