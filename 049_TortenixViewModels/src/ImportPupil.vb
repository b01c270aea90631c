' Carries one imported pupil row with personal, dietary and medical details, plus Guid fields for
' school, parent and relationship type.
Imports System.ComponentModel.DataAnnotations
Public Class ImportPupil
	Implements IImportLinkedList

	Public Property PupilID As Guid
	Public Property PupilNo As Integer
	Public Property FirstName As String
	Public Property LastName As String
	Public Property Gender As String
	Public Property FSM As String
	Public Property SEN As String
	Public Property Adult As Boolean
	''' <summary>
	''' Nullable, so a missing birth date stays Nothing instead of a default Date.
	''' </summary>
	Public Property DOB As Date?
	Public Property DietaryNeeds As String
	Public Property MedicalNotes As String
	Public Property SchoolDFENumber As String
	Public Property PupilSchoolID As Guid
	Public Property ParentID As Guid
	Public Property RelationshipType As Guid

End Class
