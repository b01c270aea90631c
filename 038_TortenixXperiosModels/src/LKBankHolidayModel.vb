' Holds one bank holiday date keyed by BankHoliday, which ID returns so the row fits the
' ILKRowBaseModel contract alongside Archive.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKBankHolidayModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property BankHoliday As Guid
    <DataMember()>
    Public Property HolidayDate As Date
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return BankHoliday
        End Get
    End Property
End Class
