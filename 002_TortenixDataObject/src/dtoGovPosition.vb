' Serializable record naming a governor, a position and the non-nullable start and end dates.
Imports System.Runtime.Serialization

<DataContract()>
Partial Public Class dtoGovPosition
   <DataMember()> Public Property GovPositionDsc As String
   <DataMember()> Public Property GovernorName As String
   <DataMember()> Public Property StartDate As Date
   <DataMember()> Public Property EndDate As Date

End Class
