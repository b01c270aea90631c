' Carries one hire row in two shapes: syncHireModel, whose members are marked DataMember for
' serialization, and LKHireModel, a lookup row that repeats the same columns and adds the joined
' display fields FirstName, LastName, BlockAllCommunication and ResourceGroupDsc. Nothing here
' copies data between the shapes, so callers fill each one on its own. LKHireModel satisfies
' ILKRowBaseModel by returning HireID as its ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for the Hire Table
''' </summary>
Public Class syncHireModel
    Inherits BaseModel

    <DataMember()>
    Public Property HireID As Guid

    <DataMember()>
    Public Property ApplicationDate As Date

    ''' <summary>
    ''' AcceptedDate and CancelledDate can be Nothing when no date exists, while ApplicationDate is
    ''' a plain Date and so always holds some value.
    ''' </summary>
    <DataMember()>
    Public Property AcceptedDate As Nullable(Of Date)

    <DataMember()>
    Public Property CancelledDate As Nullable(Of Date)

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property HireType As String

    <DataMember()>
    Public Property HireNotes As String

    <DataMember()>
    Public Property AdditionalInformationForm As Nullable(Of Guid)

    <DataMember()>
    Public Property AdditionalInformationXML As String

    <DataMember()>
    Public Property ResourceGroup As Guid

    <DataMember()>
    Public Property Quantity As Integer

    <DataMember()>
    Public Property Booker As Nullable(Of Guid)

    <DataMember()>
    Public Property HirerID As Guid

    <DataMember()>
    Public Property PupilID As Nullable(Of Guid)

    <DataMember()>
    Public Property ApplyVAT As Boolean

    <DataMember()>
    Public Property ActivityRate As Nullable(Of Guid)

    <DataMember()>
    Public Property Status As String

    <DataMember()>
    Public Property Tags As String

End Class
''' <summary>
''' Lookup Table Model
''' </summary>
Public Class LKHireModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property HireID As Guid
    Public Property ApplicationDate As Date
    Public Property AcceptedDate As Nullable(Of Date)
    Public Property CancelledDate As Nullable(Of Date)
    Public Property ServiceType As Guid
    Public Property HireType As String
    Public Property HireNotes As String
    Public Property AdditionalInformationForm As Nullable(Of Guid)
    Public Property AdditionalInformationXML As String
    Public Property ResourceGroup As Guid
    Public Property Quantity As Integer
    Public Property Booker As Nullable(Of Guid)
    Public Property HirerID As Guid
    Public Property PupilID As Nullable(Of Guid)
    Public Property ApplyVAT As Boolean
    Public Property ActivityRate As Nullable(Of Guid)
    Public Property Status As String
    Public Property Tags As String

    ''Property Added for Joined Foreign Columns 
    Public Property FirstName As String
    Public Property LastName As String
    Public Property BlockAllCommunication As Boolean
    Public Property ResourceGroupDsc As String
    ''' <summary>
    ''' Archive exists only on the lookup shape, not on syncHireModel, and this one property serves
    ''' as the interface's Archive member.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#Region "ILKRowBaseModel Implementation... NOT IMPLEMENTING PROPERTY FOR FOREIGN COLUMNAL VALUES"
    ''' <summary>
    ''' ID has no storage of its own and reads HireID on every get, so assigning HireID changes ID
    ''' at once; there is no setter.
    ''' </summary>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.HireID
        End Get
    End Property
#End Region


End Class
