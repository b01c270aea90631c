' Defines a named period with a start date, an end date and a Focus text. ID returns the
' VisionPeriod key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionPeriodModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionPeriod As Guid

    <DataMember>
    Public Property VisionPeriodDsc As String

    ''' <summary>
    ''' Both dates are non-nullable DateTime values, so a period always carries both bounds.
    ''' </summary>
    <DataMember>
    Public Property FromDate As DateTime

    <DataMember>
    Public Property ToDate As DateTime

    <DataMember>
    Public Property Focus As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionPeriod
        End Get
    End Property
End Class
