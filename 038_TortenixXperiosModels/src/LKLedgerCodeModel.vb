Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Represents a Financial Ledger Code for the LKLedgerCode Table
''' </summary>
''' <remarks>
''' LedgerCode
''' LedgerCodeDsc
''' LedgerCodeRef
''' LedgerCodeType
''' ArchiveAll IDs For this table are Guids
''' </remarks>
Public Class LKLedgerCodeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    ''' <summary>
    ''' LedgerCodeRef below is a String, so a reference such as "007" keeps its leading zeros;
    ''' LedgerCodeType accepts any Integer, as nothing here limits its values.
    ''' </summary>
    <DataMember> Public Property LedgerCode As Guid

    ''' <remarks> 
    ''' A Descriptive Name for the ledger code    
    ''' </remarks>
    <DataMember> Public Property LedgerCodeDsc As String

    ''' <remarks> 
    '''  Identification Number for the Ledger Code for inclusion in reports and payment details
    ''' </remarks>
    <DataMember> Public Property LedgerCodeRef As String

    ''' <remarks> 
    '''Determines if we deal with Debit or a Credit
    ''' </remarks>
    <DataMember> Public Property LedgerCodeType As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID always returns LedgerCode and has no setter of its own.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LedgerCode
        End Get
    End Property
End Class
