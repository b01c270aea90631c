' Data holder, derived from ListBaseModel, for a hire key with an optional progressed-from key,
' two optional dates and an active-term count. Apart from the fresh key, every field starts as
' Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Hire_GetActiveTermsModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember()> Property HireID As Guid
    <DataMember()> Property ProgressedFrom As Guid?
    <DataMember()> Property EarliestDate As Date?
    <DataMember()> Property StartDate As Date?
    <DataMember()> Property ActiveTerms As Integer?
#End Region

    Public Sub New()
        Me.HireID = Guid.NewGuid
        Me.ProgressedFrom = Nothing
        Me.EarliestDate = Nothing
        Me.StartDate = Nothing
        Me.ActiveTerms = Nothing
    End Sub
End Class
