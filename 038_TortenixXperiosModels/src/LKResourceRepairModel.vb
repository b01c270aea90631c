' Model for one repair of a resource, where ResourceID points at the repaired item and the record
' holds its dates, cost and notes; ID returns ResourceRepairID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKResourceRepairModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceRepairID As Guid
    <DataMember()>
    Public Property ResourceID As Guid
    <DataMember()>
    Public Property RepairerID As Guid?
    ''' <summary>
    ''' SentToRepair is a plain Date that always holds a value, but ReturnedFromRepair is Date?, so
    ''' a record can exist with no return date.
    ''' </summary>
    <DataMember()>
    Public Property SentToRepair As Date
    <DataMember()>
    Public Property ReturnedFromRepair As Date?
    <DataMember()>
    Public Property CostOfRepair As Decimal
    <DataMember()>
    Public Property Notes As String

    Public Overloads Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceRepairID
        End Get
    End Property
End Class
