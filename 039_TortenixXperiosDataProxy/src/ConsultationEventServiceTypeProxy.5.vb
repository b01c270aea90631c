Option Strict On
Option Explicit On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
    Inherits TortenixBaseProxy

#Region "Lookups"
    ''' <summary>
    ''' Retrieves a LKConsultationEventServiceType List for a specific Centre Filtered by CentreID
    ''' </summary>
    ''' <param name="CentreID">Identity of the Centre to filter by</param>
    Public Overloads Async Function ConsultationEventServiceTypeLookupByCentreIDAsync(CentreID As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel))
        ' The column is qualified with the table name, so the prefix must follow
        ' UseMasterDatabase; otherwise the filter names a table other than the one being read. The
        ' Guid is formatted in its 36-character hyphenated form inside single quotes, so the value
        ' holds only hex digits and hyphens and never a quote.
        Dim Criteria As String = String.Format("{0}.CentreID = '{1}'", If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType"), CentreID)
        ' Every overload builds only the criteria text and passes it on, so the lookups differ by
        ' column name alone.
        Return Await ConsultationEventServiceTypeLookupAsync(Criteria)
    End Function

    ''' <summary>
    ''' Retrieves a LKConsultationEventServiceType List for a specific ConsultationEvent Filtered by ConsultationEvent
    ''' </summary>
    ''' <param name="ConsultationEvent">Identity of the ConsultationEvent to filter by</param>
    Public Overloads Async Function ConsultationEventServiceTypeLookupByConsultationEventAsync(ConsultationEvent As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel))
        ' This column is named ConsultationEvent, without the ID suffix the centre, event, group
        ' and school filters use.
        Dim Criteria As String = String.Format("{0}.ConsultationEvent = '{1}'", If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType"), ConsultationEvent)
        Return Await ConsultationEventServiceTypeLookupAsync(Criteria)
    End Function

    ''' <summary>
    ''' Retrieves a LKConsultationEventServiceType List for a specific Event Filtered by EventID
    ''' </summary>
    ''' <param name="EventID">Identity of the Event to filter by</param>
    Public Overloads Async Function ConsultationEventServiceTypeLookupByEventIDAsync(EventID As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel))
        Dim Criteria As String = String.Format("{0}.EventID = '{1}'", If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType"), EventID)
        Return Await ConsultationEventServiceTypeLookupAsync(Criteria)
    End Function

    ''' <summary>
    ''' Retrieves a LKConsultationEventServiceType List for a specific ExamSession Filtered by ExamSession
    ''' </summary>
    ''' <param name="ExamSession">Identity of the ExamSession to filter by</param>
    Public Overloads Async Function ConsultationEventServiceTypeLookupByExamSessionAsync(ExamSession As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel))
        ' As with ConsultationEvent, this column has no ID suffix.
        Dim Criteria As String = String.Format("{0}.ExamSession = '{1}'", If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType"), ExamSession)
        Return Await ConsultationEventServiceTypeLookupAsync(Criteria)
    End Function

    ''' <summary>
    ''' Retrieves a LKConsultationEventServiceType List for a specific Group Filtered by GroupID
    ''' </summary>
    ''' <param name="GroupID">Identity of the Group to filter by</param>
    Public Overloads Async Function ConsultationEventServiceTypeLookupByGroupIDAsync(GroupID As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel))
        ' The same table prefix rule applies, so the GroupID column is qualified with whichever
        ' table UseMasterDatabase selects.
        Dim Criteria As String = String.Format("{0}.GroupID = '{1}'", If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType"), GroupID)
        Return Await ConsultationEventServiceTypeLookupAsync(Criteria)
    End Function

    ''' <summary>
    ''' Retrieves a LKConsultationEventServiceType List for a specific School Filtered by SchoolID
    ''' </summary>
    ''' <param name="SchoolID">Identity of the School to filter by</param>
    Public Overloads Async Function ConsultationEventServiceTypeLookupBySchoolIDAsync(SchoolID As System.Guid) As System.Threading.Tasks.Task(Of Core.ServerLKModelListReplyContext(Of Models.LKConsultationEventServiceTypeModel))
        ' The same table prefix rule applies, so the SchoolID column is qualified with whichever
        ' table UseMasterDatabase selects.
        Dim Criteria As String = String.Format("{0}.SchoolID = '{1}'", If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType"), SchoolID)
        Return Await ConsultationEventServiceTypeLookupAsync(Criteria)
    End Function

#End Region

End Class
