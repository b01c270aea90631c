' Holds one debtor consent row for a study member: the debtor key, a sort number, the question
' text, and whether and when consent was given.
Imports System.Runtime.Serialization

Public Class BIQuery_StudyPupilListDetail_DebtorConsent_Model
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel

    <DataMember()>
    Public Property StudyMember As Guid = Guid.NewGuid

    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty

    <DataMember()>
    Public Property OrderBy As Integer = 0

    <DataMember()>
    Public Property ConsentQuestionDsc As String = ""

    <DataMember()>
    Public Property ConsentDate As DateTime? = Nothing

    <DataMember()>
    Public Property ConsentGiven As Boolean = False

End Class
