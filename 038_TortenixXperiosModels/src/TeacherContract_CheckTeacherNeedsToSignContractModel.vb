' A serializable record with a single integer, Required, which defaults to 0.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContract_CheckTeacherNeedsToSignContractModel
    Inherits ListBaseModel
#Region "Properties"
    <DataMember()> _
    Public Property Required As Integer = 0

#End Region

End Class
