''' <summary>
''' Holds one school's ID, name and address for a resource sync. IsEqualTo returns True only when
''' all seven properties match. Strings are compared with VB's = operator, under which Nothing
''' equals an empty string. Passing Nothing as obj throws NullReferenceException.
''' </summary>
Public Class dtoResourceSyncSchool
   Public Property SchoolId As Guid
   Public Property Name As String
   Public Property AddressLine1 As String
   Public Property AddressLine2 As String
   Public Property Town As String
   Public Property County As String


   Public Property Postcode As String

   Public Function IsEqualTo(obj As dtoResourceSyncSchool) As Boolean
      With obj
         If Me.SchoolId = .SchoolId AndAlso 
               Me.Name = .Name AndAlso 
               Me.AddressLine1 = .AddressLine1 AndAlso 
               Me.AddressLine2 = .AddressLine2 AndAlso 
               Me.Town = .Town AndAlso 
               Me.County = .County AndAlso 
               Me.Postcode = .Postcode Then Return True

         Return False
      End With
   End Function
End Class
