' Wraps the Education course service: single course and module reads, course saves, a description
' check, venue-based course lists and two lookup lists. The lookups share one pattern. Unless
' isTortenixLive is set, a named local cache is tried first, then the service is called and its
' result is cached, and a filter is added before the list is returned. UpdateCourse sends a course
' only when it reports changes, then accepts them.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Insight

Public Class Course
    Inherits DashboardWCFClientBase(Of ICourse)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Course", "Education"))
    End Function

    Public Function GetCourseDsc(ByVal Course As Guid) As String
        ' Makes a full GetCourse service call just to read CourseDsc.
        Return GetCourse(Course).CourseDsc
    End Function

    Public Function GetCourse(ByVal Course As Guid) As Tortenix.DataObject.Models.tblCourse
        Return Client.GetCourse(ConnectionKey, Course)

    End Function


    Public Function GetCoursesByVenue(ByVal VenueID As Guid, ByVal AcedemicYear As Integer, ByVal StartDate As Date) As List(Of Tortenix.DataObject.Models.tblActivityPlan)


        ' The service result is copied into a new List so callers get a List of tblActivityPlan
        ' rows whatever collection type the service returns.
        Return New List(Of Tortenix.DataObject.Models.tblActivityPlan)(Client.GetCoursesByVenue(ConnectionKey, VenueID, AcedemicYear, StartDate))
    End Function

    Public Sub UpdateCourse(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCourse As tblCourse)
        If tblCourse.HasChanges Then
            Client.UpdateCourse(ConnectionKey, UpdateContext, tblCourse)
            tblCourse.AcceptAllChanges()
        End If
    End Sub

    Public Function ValidateCourse(ByVal tblCourse As tblCourse) As String
        ' A Nothing CourseDsc also compares equal to "" in Visual Basic, so it gets the same
        ' message; "" is returned on success.
        If tblCourse.CourseDsc = "" Then
            Return "Please enter the Course description"
        Else
            Return ""
        End If

    End Function

    Public Function CourseLookup(ByVal IncludeArchive As Boolean) As List(Of Tortenix.DataObject.dtoCourseLookup)
        Dim lkCourse As DataObjectLookupBase(Of dtoCourseLookup) = Nothing
        Dim DAL As LookupBase(Of dtoCourseLookup) = New LookupBase(Of dtoCourseLookup)(ConnectionKey)

        If Connector.ConnectorSharedData.isTortenixLive = False Then lkCourse = DAL.GetLookupCache("Course")

        If lkCourse Is Nothing Then
            lkCourse = Client.CourseLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then DAL.SaveLookupCache(lkCourse)
        End If

        If IncludeArchive = False Then
            lkCourse.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.isEqualTo, False)
        End If

        Return lkCourse.GetFilteredLookupList()

    End Function

    Public Function CourseModuleLookup(ByVal CourseID As Guid) As List(Of dtoCourseModuleLookup)
        Dim lkCourseModule As DataObjectLookupBase(Of dtoCourseModuleLookup) = Nothing
        Dim DAL As LookupBase(Of dtoCourseModuleLookup) = New LookupBase(Of dtoCourseModuleLookup)(ConnectionKey)

        ' The module lookup is cached under the single name "CourseModule" for all courses, and
        ' the CourseID filter is applied afterwards.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lkCourseModule = DAL.GetLookupCache("CourseModule")

        If lkCourseModule Is Nothing Then
            lkCourseModule = Client.CourseModuleLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then DAL.SaveLookupCache(lkCourseModule)
        End If

        ' For a Guid, Nothing means Guid.Empty. Passing an empty CourseID therefore skips the
        ' filter and returns modules for every course, while any other ID keeps only that course's
        ' modules.
        If Not CourseID = Nothing Then lkCourseModule.AddFilter("CourseID", DataObjectLookupRowBase.FilterOperator.isEqualTo, CourseID)
        Return lkCourseModule.GetFilteredLookupList()
    End Function

    ''' <summary>
    ''' Declared without a return type, so callers receive the GetCourseModule result typed as
    ''' Object.
    ''' </summary>
    Public Function GetModule(ByVal CourseModuleID As Guid)
        Return Client.GetCourseModule(ConnectionKey, CourseModuleID)
    End Function
End Class
