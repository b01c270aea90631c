' Carries an error number and message, which default to zero and an empty string.
Imports System.Runtime.Serialization

Public Class Debtor_RenewLapsedPupilConsentsModel : Inherits Tortenix.Xperios.Core.ListBaseModel

 <DataMember>
 Public Property ErrorNumber As Integer = 0
 <DataMember>
 Public Property ErrorMessage As String = ""

End Class
