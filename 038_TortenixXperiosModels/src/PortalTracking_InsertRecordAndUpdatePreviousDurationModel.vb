' Holds an error number and error message as a ListBaseModel item, starting at zero and empty
' text.
Imports System.Runtime.Serialization

Public Class PortalTracking_InsertRecordAndUpdatePreviousDurationModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  <DataMember()>
  Public Property ErrorNumber As Integer = 0
  <DataMember()>
  Public Property ErrorMessage As String = ""
End Class
