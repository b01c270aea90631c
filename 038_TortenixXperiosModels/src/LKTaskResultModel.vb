' Holds one task result row whose Boolean properties are separate flags on the result and whose
' nullable RegisterKey may be left empty; ID returns TaskResult so the row can be handled through
' ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTaskResultModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TaskResult] As System.Guid

    <DataMember()>
    Public Property [TaskResultDsc] As String

    <DataMember()>
    Public Property [TaskResultFullDsc] As String

    <DataMember()>
    Public Property [MarkAsDelivered] As Boolean

    <DataMember()>
    Public Property [PayTeacher] As Boolean

    <DataMember()>
    Public Property [ChargeCustomer] As Boolean

    <DataMember()>
    Public Property [MakeupRequired] As Boolean

    <DataMember()>
    Public Property [ColourHex] As String

    <DataMember()>
    Public Property [AvailableOnline] As Boolean

    <DataMember()>
    Public Property [RegisterKey] As System.Nullable(Of Guid)


    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    ''' <summary>
    ''' ID has no setter and reads TaskResult on each call, so changing TaskResult changes the ID
    ''' reported.
    ''' </summary>
    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TaskResult]
        End Get
    End Property
End Class
