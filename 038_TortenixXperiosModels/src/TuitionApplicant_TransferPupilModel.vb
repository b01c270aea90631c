' Reports a count of diary records added, plus an optional error number and message. Both error
' fields stay Nothing until set.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_TransferPupilModel
    Inherits ListBaseModel


#Region "Properties"

    <DataMember()>
    Public Property NoOfDiaryRecordsAdded As Integer = 0


    <DataMember()>
    Public Property ErrorNumber As Integer? = Nothing

    <DataMember()>
    Public Property ErrorMessage As String = Nothing

#End Region

End Class
