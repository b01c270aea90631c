' Declares the WCF contract for courses and course modules. Courses are read by Guid, saved singly
' or as a list, and offered as a lookup. Modules are read by Guid and offered as a separate
' lookup. GetCoursesByVenue returns tblActivityPlan records for a venue, year and start date.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface ICourse

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCourse(ByVal ConnectionKey As ConnectionContext, ByVal Course As Guid) As tblCourse

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CourseLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoCourseLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCourse(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCourse As tblCourse)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCourseList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listCourse As List(Of tblCourse))

    ''' <summary>
    ''' Takes no course parameter, so the lookup is not narrowed to one course.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CourseModuleLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoCourseModuleLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCourseModule(ByVal ConnectionKey As ConnectionContext, ByVal CourseModuleID As Guid) As tblCourseModule

    ''' <summary>
    ''' AcedemicYear is an Integer and StartDate a Date. The parameter names are part of the wire
    ''' message, so they keep their spelling to stay compatible with existing clients.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCoursesByVenue(ByVal ConnectionKey As ConnectionContext, ByVal VenueID As Guid, ByVal AcedemicYear as Integer, ByVal StartDate as Date) As List(Of tblActivityPlan)


End Interface
