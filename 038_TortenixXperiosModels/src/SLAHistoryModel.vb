' Holds one line of SLA history as a serializable data contract. It links an SLA key to an
' optional activity plan, hire, purchase, academic year and term, and carries a description, cost,
' session counts and dates. No table script is defined here.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SLAHistoryModel
  Inherits ListBaseModel

  <DataMember>
  Public Property SLAHistory As Guid = System.Guid.NewGuid
  <DataMember>
  Public Property SLA As Guid = System.Guid.Empty
  <DataMember>
  Public Property ActivityPlan As Guid? = Nothing
  <DataMember>
  Public Property HireID As Guid? = Nothing
  <DataMember>
  Public Property PurchaseID As Guid? = Nothing
  <DataMember>
  Public Property AcademicYear As Guid? = Nothing
  <DataMember>
  Public Property AcademicYearTerm As Guid? = Nothing
  <DataMember>
  Public Property SLALineDsc As String = ""
  <DataMember>
  Public Property StartDateTime As Date? = Nothing
  <DataMember>
  Public Property Cost As Decimal = 0
  <DataMember>
  Public Property NoOfSessions As Integer = 0
  <DataMember>
  Public Property TeacherNames As String = ""
  <DataMember>
  Public Property Duration As Integer = 0
  <DataMember>
  Public Property SessionNo As Integer = 0
  <DataMember>
  Public Property Quantity As Integer = 0
  <DataMember>
  Public Property FinishDate As Date? = Nothing

End Class
