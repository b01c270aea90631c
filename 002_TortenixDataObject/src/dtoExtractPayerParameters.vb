Imports System.Runtime.Serialization

''' <summary>
''' Class that represents criteria values to run a payer extract
''' </summary>
<DataContract>
Public Class dtoExtractPayerParameters


    ''' <summary>
    ''' Debtor type.
    ''' </summary>
    <DataMember>
    Public Property DebtorType As String = ""


    ''' <summary>
    ''' Pay by direct debit.
    ''' </summary>
    <DataMember>
    Public Property PayByDD As Boolean?


    ''' <summary>
    ''' Debtor select.
    ''' </summary>
    <DataMember>
    Public Property DebtorSelect As String = ""


    ''' <summary>
    ''' Debtor transince.
    ''' </summary>
    <DataMember>
    Public Property DebtorTransince As DateTime?


    ''' <summary>
    ''' include notes
    ''' </summary>
    <DataMember>
    Public Property IncludeNotes As Boolean = False

    ''' <summary>
    ''' include user fields
    ''' </summary>
    <DataMember>
    Public Property IncludeUserFields As Boolean = False



End Class
