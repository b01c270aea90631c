Imports System.Runtime.Serialization

''' <summary>
''' Class that represents criteria values to run an Opportunity extract
''' </summary>
<DataContract>
Public Class dtoExtractOpportunityParameters


    ''' <summary>
    ''' filter for Created Date
    ''' </summary>
    <DataMember>
    Public Property CreatedDateFrom As DateTime?

    ''' <summary>
    ''' filter for Created Date
    ''' </summary>
    <DataMember>
    Public Property CreatedDateTo As DateTime?

    ''' <summary>
    ''' filter for Closed Date
    ''' </summary>
    <DataMember>
    Public Property ClosedDateFrom As DateTime?

    ''' <summary>
    ''' filter for Closed Date
    ''' </summary>
    <DataMember>
    Public Property ClosedDateTo As DateTime?

    ''' <summary>
    ''' Enumeration of the stage/status the opportunity has reached
    ''' </summary>
    <DataMember>
    Public Property Status As Byte


End Class
