' Declares the WCF contract to read one tblFinancialYear by Guid and save one under an
' UpdateContext. It has no lookup or list save, and wire names follow method names.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IFinancialYear

#Region "Financial Year CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetFinancialYear(ConnectionKey As ConnectionContext, FinancialYear As Guid) As tblFinancialYear

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFinancialYear(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblFinancialYear As Models.tblFinancialYear)

#End Region

End Interface
