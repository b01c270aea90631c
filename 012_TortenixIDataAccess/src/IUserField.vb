' Declares the user-tab and user-field contract, where tabs are read and saved as lists per
' FunctionKey string.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IUserField

#Region "tblUserTab"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserTabList(ConnectionKey As ConnectionContext,
                     FunctionKey As String) As List(Of tblUserTab)

    ''' <summary>
    ''' Saves the whole tab list in one call under one UpdateContext.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateUserTabs(ConnectionKey As ConnectionContext,
                  UpdateContext As UpdateContext,
                  tblUserTab As List(Of tblUserTab))

#End Region

    ''' <summary>
    ''' Returns a String; besides FunctionKey, it takes three caller-chosen alias and column-name
    ''' strings.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserFieldScript(ConnectionKey As ConnectionContext,
                                RecordCardIDColumnTableAlias As String,
                                FunctionKey As String,
                                IDColumnName As String,
                                CRMContactAlias As String) As String

End Interface
