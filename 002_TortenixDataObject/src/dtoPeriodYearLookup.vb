' Holds one period-year lookup row: a nullable ID, a Short year, a from/to date range and a
' provision type key, with no display captions.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoPeriodYearLookup
    Inherits DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    Public Property PeriodYear As Short

    <DataMember>
    Public Property FromDate As Date

    <DataMember>
    Public Property ToDate As Date

    <DataMember>
    Public Property ProvisionType As Guid

End Class
