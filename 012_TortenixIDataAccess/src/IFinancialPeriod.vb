' Declares the WCF contract to read one tblFinancialPeriod by Guid and save one under an
' UpdateContext. There is no lookup or list save, and wire names equal method names.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IFinancialPeriod

#Region "Financial Period CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetFinancialPeriod(ConnectionKey As ConnectionContext, FinancialPeriod As Guid) As tblFinancialPeriod

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFinancialPeriod(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblFinancialPeriod As Models.tblFinancialPeriod)

#End Region

End Interface
