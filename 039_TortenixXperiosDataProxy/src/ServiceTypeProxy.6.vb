Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

#Region " Helper Methods  -  Not in Original Database Proxy "

    ''' <summary>
    ''' Get a list of Service Types with the specified ResourceServiceType
    ''' </summary>
    ''' <param name="ResourceServiceType"></param>
    ''' <returns>ServerLKModelListReplyContext(Of LKServiceTypeModel)</returns>
    Public Async Function ServiceTypeLookupByResourceServiceTypeAsync(ResourceServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        ' The filter column is prefixed with the same table name that UseMasterDatabase
        ' selects. Keep both table names in step with the table the lookup reads, or the
        ' column reference will not match.
        Dim ParentTableName As String = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        ' A Guid interpolates in its default form: 36 hex digits and hyphens. The single
        ' quotes make it a string literal in the where clause.
        Dim whereClause As String = $"{ParentTableName}.ResourceServiceType = '{ResourceServiceType}'"
        ' The reply from ServiceTypeLookupAsync is returned as is, with no filtering or null
        ' check here.
        Return Await Me.ServiceTypeLookupAsync(whereClause)
    End Function

    ''' <summary>
    ''' Get a list of Service Types with the specified Area
    ''' </summary>
    ''' <param name="Area"></param>
    ''' <returns>ServerLKModelListReplyContext(Of LKServiceTypeModel)</returns>
    Public Async Function ServiceTypeLookupByAreaAsync(Area As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        ' Same table choice and quoted Guid filter as the ResourceServiceType lookup.
        Dim ParentTableName As String = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        Dim whereClause As String = $"{ParentTableName}.Area = '{Area}'"
        Return Await Me.ServiceTypeLookupAsync(whereClause)
    End Function

    ''' <summary>
    ''' Get a list of Service Types with the specified Department
    ''' </summary>
    ''' <param name="Department"></param>
    ''' <returns>ServerLKModelListReplyContext(Of LKServiceTypeModel)</returns>
    Public Async Function ServiceTypeLookupByDepartmentAsync(Department As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        ' Same table choice and quoted Guid filter as the ResourceServiceType lookup.
        Dim ParentTableName As String = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        Dim whereClause As String = $"{ParentTableName}.Department = '{Department}'"
        Return Await Me.ServiceTypeLookupAsync(whereClause)
    End Function

#End Region

    ''' <summary>
    ''' Get the withdrawal request tasks for the specified user
    ''' </summary>
    ''' <param name="UserID"></param>
    ''' <returns>ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel)</returns>
    Public Async Function SelectWithdrawalRequestTasksAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel))
        ' The Guid is written unquoted into the query string. Its default form holds only hex
        ' digits and hyphens, so it needs no URL escaping.
        Dim queryString As String = $"UserID={UserID}"
        ' ConfigureAwait(False) lets the rest of this method run off the caller's
        ' synchronization context. Nothing after the await uses that context.
        Return Await Me.GetModelListAsync(Of ServiceType_SelectWithdrawalRequestTasksModel)("ServiceType/SelectWithdrawalRequestTasks", queryString).ConfigureAwait(False)
    End Function

#Region " Helper Methods  -  Not in Original Database Proxy "

    ''' <summary>
    ''' Get a list of Service Types with the specified LedgerCode
    ''' </summary>
    ''' <param name="LedgerCode"></param>
    ''' <returns>ServerLKModelListReplyContext(Of LKServiceTypeModel)</returns>
    Public Async Function ServiceTypeLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        ' Same table choice and quoted Guid filter as the ResourceServiceType lookup.
        Dim ParentTableName As String = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        Dim whereClause As String = $"{ParentTableName}.LedgerCode = '{LedgerCode}'"
        Return Await Me.ServiceTypeLookupAsync(whereClause)
    End Function

    ''' <summary>
    ''' Get a list of Service Types with the specified NoteOfInterestArea
    ''' </summary>
    ''' <param name="NoteOfInterestArea"></param>
    ''' <returns>ServerLKModelListReplyContext(Of LKServiceTypeModel)</returns>
    Public Async Function ServiceTypeLookupByNoteOfInterestAreaAsync(NoteOfInterestArea As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        ' Same table choice and quoted Guid filter as the ResourceServiceType lookup.
        Dim ParentTableName As String = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        Dim whereClause As String = $"{ParentTableName}.NoteOfInterestArea = '{NoteOfInterestArea}'"
        Return Await Me.ServiceTypeLookupAsync(whereClause)
    End Function

    ''' <summary>
    ''' Get a list of Service Types with the specified TeacherActivityType
    ''' </summary>
    ''' <param name="TeacherActivityType"></param>
    ''' <returns>ServerLKModelListReplyContext(Of LKServiceTypeModel)</returns>
    Public Async Function ServiceTypeLookupByTeacherActivityTypeAsync(TeacherActivityType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        ' Same table choice and quoted Guid filter as the ResourceServiceType lookup.
        Dim ParentTableName As String = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        Dim whereClause As String = $"{ParentTableName}.TeacherActivityType = '{TeacherActivityType}'"
        Return Await Me.ServiceTypeLookupAsync(whereClause)
    End Function
#End Region

End Class
