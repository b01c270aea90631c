''' <summary>
''' Holds a teacher's ID and name parts for a resource sync. IsEqualTo returns True only when all
''' five properties match. VB's = treats a Nothing string as equal to an empty one, and a Nothing
''' argument throws.
''' </summary>
Public Class dtoResourceSyncTeacher
   Public Property TeacherId As Guid
   Public Property Title As String
   Public Property FirstName As String
   Public Property MiddleName As String
   Public Property LastName As String

   Public Function IsEqualTo(obj As dtoResourceSyncTeacher) As Boolean
      With obj
         If Me.TeacherId = .TeacherId AndAlso
               Me.Title = .Title AndAlso
               Me.FirstName = .FirstName AndAlso
               Me.MiddleName = .MiddleName AndAlso
               Me.LastName = .LastName Then Return True

         Return False
      End With
   End Function


End Class
