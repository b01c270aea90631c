' Carries a ContactActivity Guid with an error number and message, defaulting to 0 and an empty
' string, on Core.ListBaseModel.
Imports System.Runtime.Serialization

Public Class Debtor_GenerateCreditsFromMissingLessonsModel
    Inherits Core.ListBaseModel

    <DataMember()>
    Public Property ContactActivity As Guid = Guid.NewGuid

    <DataMember()>
    Public Property ErrorNumber As Integer = 0

    <DataMember()>
    Public Property ErrorMessage As String = ""

End Class
