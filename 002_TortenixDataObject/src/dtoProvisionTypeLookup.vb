' Holds one provision type row: a nullable ID, a description, period type, default frequency,
' default sessions and duration, and an Archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoProvisionTypeLookup
    Inherits DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    <DisplayName("Provision Type Description")>
    Public Property ProvisionTypeDsc As String

    <DataMember>
    <DisplayName("Period Type")>
    Public Property PeriodType As String
    
    ''' <summary>
    ''' DefaultSessions is Integer here, while it is Byte on the provision period row. Copying a
    ''' value from this row to that one above 255 would overflow.
    ''' </summary>
    <DataMember>
    Public Property DefaultSessions As Integer

    <DataMember>
    <DisplayName("Default Frequency")>
    Public Property DefaultFrequency As String

    <DataMember>
    Public Property DefaultDuration As Integer

    <DataMember>
    Public Property Archive As Boolean

End Class
