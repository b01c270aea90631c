' Holds one row about an item provided and due back, as serializable properties on top of
' ListBaseModel: reference, description, make and model text, three nullable dates and an integer
' status, with no logic of its own.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#Region "TuitionApplicant_SelectAssociatedHiresModel"

Public Class TuitionApplicant_SelectAssociatedHiresModel
    Inherits ListBaseModel

    <DataMember()> Public Property RefID As String = ""
    <DataMember()> Public Property ResourceDsc As String = ""
    <DataMember()> Public Property ResourceTypeDsc As String = Nothing
    <DataMember()> Public Property ResourceGroupDsc As String = Nothing
    <DataMember()> Public Property DateProvided As Date? = Nothing
    <DataMember()> Public Property DateReturnDue As Date? = Nothing
    <DataMember()> Public Property DateReturned As Date? = Nothing
    ''' <summary>
    ''' Unlike the nullable dates, the status is never Nothing and reads 0 until set.
    ''' </summary>
    <DataMember()> Public Property ResourceStatus As Integer = 0
    <DataMember()> Public Property Model As String = ""
    <DataMember()> Public Property Make As String = ""

End Class
#End Region
