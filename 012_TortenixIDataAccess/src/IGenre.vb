' Declares the WCF contract for genre records. It reads one tblGenre by Guid, saves one record or
' a list under an UpdateContext, and returns a dtoGenreLookup set for pick lists. Wire names equal
' method names because no Name is given.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IGenre

#Region "Genre CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGenre(ConnectionKey As ConnectionContext, Genre As Guid) As tblGenre

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGenre(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGenre As Models.tblGenre)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GenreLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoGenreLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGenreList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGenre As List(Of tblGenre))

#End Region

End Interface
