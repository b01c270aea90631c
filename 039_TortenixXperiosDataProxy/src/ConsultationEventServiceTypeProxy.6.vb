' Builds data requests for consultation event service types. Four lookup methods each turn one
' column value into a filter expression and pass it to ConsultationEventServiceTypeLookupAsync.
' Two getters build a query string for the inherited GetModelListAsync or GetModelAsync with a
' fixed route. Every lookup reads UseMasterDatabase when it is called, so the table prefix follows
' that flag's value at that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
    Inherits TortenixBaseProxy

    Public Async Function ConsultationEventServiceTypeLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim tblName As String = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        ' The Guid is written in its default hyphenated form and wrapped in single quotes, so the
        ' filter reads tblConsultationEventServiceType.ServiceType = 'followed by the Guid text'.
        Return Await ConsultationEventServiceTypeLookupAsync(String.Format("{0}.ServiceType = '{1}'", tblName, ServiceType))

    End Function

    Public Async Function ConsultationEventServiceTypeLookupByServiceTypeCategoryAsync(ServiceTypeCategory As Byte) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim tblName As String = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        ' Unlike the Guid lookups, the Byte is inserted without quotes. For example, category 3
        ' with UseMasterDatabase True gives
        ' tblConsultationEventServiceTypeMaster.ServiceTypeCategory = 3.
        Return Await ConsultationEventServiceTypeLookupAsync(String.Format("{0}.ServiceTypeCategory = {1}", tblName, ServiceTypeCategory))

    End Function

    Public Async Function ConsultationEventServiceTypeLookupByStudyAsync(Study As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim tblName As String = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        Return Await ConsultationEventServiceTypeLookupAsync(String.Format("{0}.Study = '{1}'", tblName, Study))

    End Function

    Public Async Function ConsultationEventServiceTypeLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim tblName As String = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        ' This uses the same quoted-Guid form as the Study and ServiceType lookups, with only the
        ' column name changed.
        Return Await ConsultationEventServiceTypeLookupAsync(String.Format("{0}.TeacherID = '{1}'", tblName, TeacherID))

    End Function

    Public Async Function GetConsultationEventServiceTypeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))

        ' Booleans format as True or False, so the defaults produce
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelList", query).ConfigureAwait(False)

    End Function

    Public Async Function GetConsultationEventServiceTypeModelAsync(ConsultationEventServiceType As Guid) As Task(Of ServerModelReplyContext(Of ConsultationEventServiceTypeModel))

        Dim query As String = String.Format("ConsultationEventServiceType={0}", ConsultationEventServiceType)
        ' The route here is the bare controller name without an action segment, unlike the list
        ' call, and the key is the only query value.
        Return Await GetModelAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType", query).ConfigureAwait(False)

    End Function

End Class
