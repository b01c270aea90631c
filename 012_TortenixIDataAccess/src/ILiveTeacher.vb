' A WCF service contract for a teacher's diary: listing diary entries for a week, reading one
' diary venue entry, reading pupil attendance and its history, and reading a pupil provision. All
' operations are read-only and take a ConnectionContext first. Some return extra flags through
' ByRef parameters, which WCF carries back in the reply.
Imports System.Data.Common
Imports System.ServiceModel

Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.OperationAttribute

<ServiceContract()>
Public Interface ILiveTeacher

    ''' <summary>
    ''' Takes a TeacherId and a WeekStartDate, and returns a list of the same dtoLiveDiary type that
    ''' GetTeacherDiary returns singly.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetTeacherDiaryList(ByVal ConnectionKey As ConnectionContext, ByVal TeacherId As Guid, ByVal WeekStartDate As Date) As List(Of dtoLiveDiary)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetTeacherDiary(ByVal ConnectionKey As ConnectionContext, ByVal DiaryVenueId As Guid) As Tortenix.DataObject.dtoLiveDiary

    ''' <summary>
    ''' The four ByRef Booleans are outputs. WCF returns them with the attendance DTO, so one call
    ''' gives the client both the data and these display and edit flags.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetDiaryPupilAttendance(ByVal ConnectionKey As ConnectionContext, ByVal DiaryVenueId As Guid, ByVal TeacherID As Guid, ByRef ShowMedicalAndDietaryNotes As Boolean, ByRef ShowContactDetails As Boolean, ByRef ShowPaidIndicator As Boolean, ByRef CanEditDuration As Boolean) As Tortenix.DataObject.dtoLiveDiaryPupilAttendance

    ''' <summary>
    ''' Returns a Boolean for a diary venue, which a client can check before offering to add pupils.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function CanAddPupils(ByVal ConnectionKey As ConnectionContext, ByVal DiaryVenueID As Guid) As Boolean

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetPupilAttendanceHistory(ByVal ConnectionKey As ConnectionContext, ByVal PupilAttendanceID As Guid) As Tortenix.DataObject.dtoLivePupilTuitionHistory

    ''' <summary>
    ''' Looks up a tblPupilProvision from a PupilAttendanceID, the same key
    ''' GetPupilAttendanceHistory takes.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetPupilProvisionByPupilAttendance(ByVal ConnectionKey As ConnectionContext, ByVal PupilAttendanceID As Guid) As tblPupilProvision

End Interface
