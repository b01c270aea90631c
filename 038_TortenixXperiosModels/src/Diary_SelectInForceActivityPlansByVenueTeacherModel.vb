Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One in-force activity plan for a venue and teacher. ActivityPlan defaults to Guid.Empty and
''' SessionNo to 0, while RowNumber, a Long, stays Nothing unless set.
''' </summary>
Public Class Diary_SelectInForceActivityPlansByVenueTeacherModel
  Inherits ListBaseModel

#Region " Public Properties "

  ''' <summary> The number of the row requested </summary>
  <DataMember()>
  Public Property RowNumber As Long?

  ''' <summary> Link to the activity plan </summary>
  <DataMember()>
  Public Property ActivityPlan As Guid = Guid.Empty

  ''' <summary> Activity Plan Desc </summary>
  <DataMember()>
  Public Property ActivityPlanDsc As String = ""

  ''' <summary> Session for this diary entry </summary>
  <DataMember()>
  Public Property SessionNo As Integer = 0

  ''' <summary> Start Date and Time of Activity </summary>
  <DataMember()>
  Public Property StartDateTime As Date?

  ''' <summary> Subject of Activity:  </summary>
  <DataMember()>
  Public Property Subject As String = ""

#End Region

End Class
