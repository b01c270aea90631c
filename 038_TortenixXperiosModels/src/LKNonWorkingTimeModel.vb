' Holds one non-working-time row: a Guid key, an optional contact, service type and leave type, an
' academic year, a FromDate to ToDate span, a description and an approval flag. Through
' ILKRowBaseModel its ID is the NonWorkingTime Guid and Archive is a separately stored flag.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKNonWorkingTimeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Variables "

    <DataMember> Public Property NonWorkingTime As Guid
    <DataMember> Public Property ContactID As Guid?
    <DataMember> Public Property ServiceType As Guid?
    <DataMember> Public Property AcademicYear As Guid
    <DataMember> Public Property FromDate As Date
    <DataMember> Public Property ToDate As Date
    <DataMember> Public Property LeaveType As Guid?
    <DataMember> Public Property Description As String
    <DataMember> Public Property Approved As Boolean

#End Region

#Region " Interface Implementations "

    ''' <summary>
    ''' ID has no setter, so NonWorkingTime is the only way to change it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return NonWorkingTime
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region " Private Variables "

#End Region

#Region " Constructor "

#End Region

End Class
