' Holds a serializable contact activity identifier together with an error number and message, each
' starting as Nothing.
Imports Tortenix.Core
Imports System.Runtime.Serialization

#Region " Transfer Objects "

Public Class DLAdjustment_GenerateCreditsFromMissingLessonsModel
    Inherits ListBaseModel

#Region " Variables "

    <DataMember()>
    Public Property ContactActivity As Guid? = Nothing

    ''' <summary>
    ''' Nullable, so Nothing distinguishes an unset error number from a zero value.
    ''' </summary>
    <DataMember()>
    Public Property ErrorNumber As Integer? = Nothing

    <DataMember()>
    Public Property ErrorMessage As String = Nothing

#End Region
End Class

#End Region

#Region " Non-Transfer Objects "

#End Region
