' Holds one provision period row: a number within a year, a date range, default session counts, a
' provision type key and an OpenReporting flag. All of them are data members.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoProvisionPeriodLookup
    Inherits DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' PeriodNo and DefaultSessions are Byte, so their range is 0 to 255. DefaultMaxSessions is
    ''' Short and can reach 32767.
    ''' </summary>
    <DataMember>
    Public Property PeriodNo As Byte

    <DataMember>
    Public Property PeriodYear As Short

    <DataMember>
    <DisplayName("Provision Period Description")>
    Public Property ProvisionPeriodDsc As String

    <DataMember>
    Public Property FromDate As Date

    <DataMember>
    Public Property ToDate As Date

    <DataMember>
    Public Property DefaultSessions As Byte

    <DataMember>
    Public Property DefaultMaxSessions As Short

    <DataMember>
    Public Property ProvisionType As Guid

    <DataMember>
    Public Property OpenReporting As Boolean

End Class
