Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Describes the Client-side model for Tortenix_SIMS Resource Repair information
''' </summary>
Public Class ResourceRepairModel
    Inherits ListBaseModel

#Region " Interface (DataMember) Properties "

    ''' <c>DataMember</c> <see cref="ResourceRepairID"/>
    <DataMember()>
    Public Property ResourceRepairID As Guid = Guid.NewGuid

    ''' <c>DataMember</c> <see cref="ResourceID"/>
    <DataMember()>
    Public Property ResourceID As Guid = Guid.Empty

    ''' <c>DataMember</c> <see cref="RepairerID"/>
    <DataMember()>
    Public Property RepairerID As Guid? = Nothing

    ''' <c>DataMember</c> <see cref="SentToRepair"/>
    <DataMember()>
    Public Property SentToRepair As DateTime = Date.Now

    ''' <c>DataMember</c> <see cref="ReturnedFromRepair"/>
    <DataMember()>
    Public Property ReturnedFromRepair As Date? = Nothing

    ''' <c>DataMember</c> <see cref="CostOfRepair"/>
    <DataMember()>
    Public Property CostOfRepair As Decimal = 0

    ''' <c>DataMember</c> <see cref="Notes"/>
    <DataMember()>
    Public Property Notes As String = ""

#End Region

End Class
