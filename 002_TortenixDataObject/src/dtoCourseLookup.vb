' Describes one course lookup row with its description, an archive flag and an auto-diarise
' default, each serialized as a DataMember.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoCourseLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Course Description")>
    Property [CourseDsc] As String

    <DataMember()>
    Property [Archive] As Boolean

    ''' <summary>
    ''' Plain Boolean, so it is False unless set.
    ''' </summary>
    <DataMember()>
    Property [AutoDiariseDefault] As Boolean

#End Region

End Class
