Imports System.Runtime.Serialization

''' <summary>
''' Class that represents criteria values to run a group extract
''' </summary>
<DataContract>
Public Class dtoExtractGroupParameters


    ''' <summary>
    ''' unique id to lookup a specific group
    ''' </summary>
    <DataMember>
    Public Property SpecificGroup As Guid?

    ''' <summary>
    ''' unique id to filter on Area
    ''' </summary>
    <DataMember>
    Public Property Area As Guid?


    ''' <summary>
    ''' unique id to filter on Centre Department
    ''' </summary>
    <DataMember>
    Public Property Department As Guid?


    ''' <summary>
    ''' unique id to filter on Charge/Cost Category
    ''' </summary>
    <DataMember>
    Public Property ChargeCategory As Guid?


    ''' <summary>
    ''' unique id to filter on Billing Type on Centre Billing
    ''' </summary>
    <DataMember>
    Public Property BillingType As Guid?


    ''' <summary>
    ''' unique id to filter Genre on Group
    ''' </summary>
    <DataMember>
    Public Property Genre As Guid?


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
