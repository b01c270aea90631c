' Serves tblDiaryTeacherActivity records and a teacher register over WCF, and each call takes a
' ConnectionContext first.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDiaryTeacherActivity

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDiaryTeacherActivity(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal DiaryTeacherActivity As Guid) As Models.tblDiaryTeacherActivity

    ''' <summary>
    ''' Takes a UserID Guid where the other save operations take an UpdateContext.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDiaryTeacherActivity(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UserID As Guid, DiaryTeacherActivity As Models.tblDiaryTeacherActivity)


    ''' <summary>
    ''' FromDate and ToDate bound the register, and the result is a single dtoRegisterForTeacher.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetRegisterForTeacher(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal TeacherID As Guid, ByVal FromDate As Date, ByVal ToDate As Date) As DataObject.dtoRegisterForTeacher


End Interface
