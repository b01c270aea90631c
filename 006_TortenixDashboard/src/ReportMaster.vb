' Client wrapper for the ReportMaster service at DashboardCloudService's "Live" endpoint. It reads
' report index, techniques, comment, view and teacher data, and saves, submits and authorises
' pupil reports. Every method is a direct pass-through that prepends the shared ConnectionKey. The
' class itself does no validation, caching or change tracking.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.Data

Public Class ReportMaster

    Inherits DashboardWCFClientBase(Of IReportMaster)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ReportMaster", "Live"))
    End Function

    ''' <summary>
    ''' ProvisionPeriod and TeacherID are nullable and are forwarded as given, Nothing included. The
    ''' Char codes are also forwarded unchanged.
    ''' </summary>
    Public Function GetReportMasterIndex(UserID As Guid,
                 OPtionType As Char,
                 ProvisionPeriod As Guid?,
                 FilterOption As Char,
                 TeacherID As Guid?) As dtoReportMasterIndex
        Return Me.Client.GetReportMasterIndex(ConnectionKey, UserID, OPtionType, ProvisionPeriod, FilterOption, TeacherID)
    End Function

    Public Function GetReportMasterTechniques(TeacherID As Guid, PupilProvisionID As Guid) As dtoReportMasterTechniques
        Return Me.Client.GetReportMasterTechniques(ConnectionKey, TeacherID, PupilProvisionID)
    End Function

    ''' <summary>
    ''' CommentCategoryID may be Nothing and is forwarded as is.
    ''' </summary>
    Public Function GetReportMasterComment(UserID As Guid, OptionType As Char, PupilProvisionID As Guid, CommentCategoryID As Guid?) As dtoReportMasterComment
        Return Me.Client.GetReportMasterComment(ConnectionKey, UserID, OptionType, PupilProvisionID, CommentCategoryID)
    End Function

    Public Function GetReportMasterViewReport(UserID As Guid, OptionType As Char, PupilProvisionID As Guid) As dtoReportMasterViewReport
        Return Me.Client.GetReportMasterViewReport(ConnectionKey, UserID, OptionType, PupilProvisionID)
    End Function

    Public Function GetReportMasterTeachers(LineManagerID As Guid, ProvisionPeriod As Guid?) As dtoReportMasterTeachers
        Return Me.Client.GetReportMasterTeachers(ConnectionKey, LineManagerID, ProvisionPeriod)
    End Function

    ''' <summary>
    ''' New and existing level rows are sent as two separate lists in one call. Unlike the Update
    ''' methods in the other wrappers, nothing here checks HasChanges or accepts changes afterwards.
    ''' </summary>
    Public Sub UpdatePupilTechniques(PupilLevelListNew As List(Of tblReportPupilProvisionLevel), PupilLevelListExisting As List(Of tblReportPupilProvisionLevel))
        Call Client.UpdatePupilTechniques(ConnectionKey, PupilLevelListNew, PupilLevelListExisting)
    End Sub

    Public Sub UpdatePupilComment(OptionType As Char, PupilProvisionID As Guid, Comment As String)
        Call Client.UpdatePupilComment(ConnectionKey, OptionType, PupilProvisionID, Comment)
    End Sub

    ''' <summary>
    ''' SubmitReport and AuthoriseReport take the same arguments, and each makes exactly one service
    ''' call.
    ''' </summary>
    Public Sub SubmitReport(TeacherID As Guid, PupilProvisionID As Guid)
        Call Client.SubmitReport(ConnectionKey, TeacherID, PupilProvisionID)
    End Sub

    Public Sub AuthoriseReport(TeacherID As Guid, PupilProvisionID As Guid)
        Call Client.AuthoriseReport(ConnectionKey, TeacherID, PupilProvisionID)
    End Sub

    Public Function isLineManager(TeacherID As Guid) As Boolean
        Return Me.Client.isLineManager(ConnectionKey, TeacherID)
    End Function

End Class
