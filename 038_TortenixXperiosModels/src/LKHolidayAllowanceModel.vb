' Holds a yearly holiday allowance for one contact, with AllowanceYear and AllowanceDays as plain
' Integers. ID reads through to the HolidayAllowance Guid to satisfy ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKHolidayAllowanceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property HolidayAllowance As Guid

    <DataMember()>
    Public Property ContactID As Guid

    <DataMember()>
    Public Property AllowanceYear As Integer

    <DataMember()>
    Public Property AllowanceDays As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return HolidayAllowance
        End Get
    End Property

End Class
