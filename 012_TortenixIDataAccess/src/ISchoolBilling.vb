' Declares a two-operation WCF contract that reads one tblSchoolBilling by Guid and writes one
' back with an UpdateContext. It has no list or lookup operations.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
<ServiceContract()> _
Public Interface ISchoolBilling

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolBilling(ByVal ConnectionKey As ConnectionContext, ByVal SchoolBilling As System.Guid) As tblSchoolBilling

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateSchoolBilling(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSchoolBilling As tblSchoolBilling)

End Interface
