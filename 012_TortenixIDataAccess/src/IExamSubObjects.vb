' Holds two WCF contracts, one for exams and one for exam boards. Exams are read singly by exam
' Guid or as a list by pupil Guid, and saved only as a list. Boards follow the fetch, save and
' lookup pattern, with a list save as well. Each write takes an UpdateContext beside the
' ConnectionContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IExam

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetExam(ConnectionKey As ConnectionContext, ExamID As Guid) As tblExam

    ''' <summary>
    ''' Keyed by a pupil Guid rather than an exam Guid, so it returns a list where GetExam returns
    ''' one tblExam.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetExams(ConnectionKey As ConnectionContext, PupilID As Guid) As List(Of tblExam)

    ''' <summary>
    ''' Although the name is singular, this takes a List(Of tblExam), so one request can carry
    ''' several exams and there is no single-record form.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateExam(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblExamList As List(Of tblExam))

End Interface

''' <summary>
''' A separate contract from IExam, so a client can bind to exam boards without taking the exam
''' operations too.
''' </summary>
<ServiceContract()>
Public Interface IExamBoard

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetExamBoard(ConnectionKey As ConnectionContext, ExamBoard As Guid) As tblExamBoard

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateExamBoard(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblExamBoard As tblExamBoard)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function ExamBoardLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoExamBoardLookup)

    ''' <summary>
    ''' The list form saves several boards in one request, alongside the single-record
    ''' UpdateExamBoard.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateExamBoardList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listExamBoard As List(Of tblExamBoard))

End Interface
