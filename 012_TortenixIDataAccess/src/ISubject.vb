' Declares the WCF contract for subjects: a Guid read, an unfiltered lookup in the
' DataObjectLookupBase wrapper, and single or list writes that take an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
<ServiceContract()> _
Public Interface ISubject

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSubject(ByVal ConnectionKey As ConnectionContext, ByVal Subject As Guid) As tblSubject

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function SubjectLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoSubjectLookup)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateSubject(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSubject As tblSubject)

    ''' <summary>
    ''' Batch form of UpdateSubject; the whole list travels in one request-reply message.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Sub UpdateSubjectList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listSubject As List(Of tblSubject))

End Interface
