' Holds one resource record's identifiers, status, dates, type, location, barcode and notes;
' IsEqualTo compares all twelve properties with another instance and returns True only when every
' one agrees.
Option Explicit On
Option Strict On
Option Infer Off


Public Class dtoResourceSyncResource

  Public Property ResourceId As Guid

  Public Property SerialNo As String

  Public Property RefID As String

  Public Property DisposedOfReason As String

  Public Property DisposedOfDate As Date?

  Public Property ResourceStatus As String

  Public Property DateLastTested As Date?

  Public Property DateLastStockTake As Date?

  Public Property ResourceType As Guid

  Public Property ResourceLocation As Guid

  Public Property Barcode As String

  Public Property Notes As String


  Public Function IsEqualTo(obj As dtoResourceSyncResource) As Boolean
    Dim dtoToTest As dtoResourceSyncResource
    dtoToTest = obj

    ' Each date pair counts as equal when both are Nothing or both hold the same value; if only
    ' one is Nothing the lifted = yields Nothing, which If treats as False. Strings use VB =, so
    ' Nothing matches an empty string.
    If Barcode = dtoToTest.Barcode AndAlso
      (DateLastStockTake Is Nothing AndAlso dtoToTest.DateLastStockTake Is Nothing OrElse DateLastStockTake = dtoToTest.DateLastStockTake) AndAlso
      (DateLastTested Is Nothing AndAlso dtoToTest.DateLastTested Is Nothing OrElse DateLastTested = dtoToTest.DateLastTested) AndAlso
      (DisposedOfDate Is Nothing AndAlso dtoToTest.DisposedOfDate Is Nothing OrElse DisposedOfDate = dtoToTest.DisposedOfDate) AndAlso
      DisposedOfReason = dtoToTest.DisposedOfReason AndAlso
      RefID = dtoToTest.RefID AndAlso
      ResourceId = dtoToTest.ResourceId AndAlso
      ResourceLocation = dtoToTest.ResourceLocation AndAlso
      ResourceStatus = dtoToTest.ResourceStatus AndAlso
      ResourceType = dtoToTest.ResourceType AndAlso
      SerialNo = dtoToTest.SerialNo AndAlso
      Notes = dtoToTest.Notes Then
      Return True
    Else
      Return False
    End If

  End Function
End Class
