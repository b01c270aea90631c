Imports System.Runtime.Serialization


<DataContract> Public Class dtoExtractSchoolParameters


#Region "Properties"
	<DataMember> Public Property SpecificSchool As Guid? 'The foreign key to a specific school.
	<DataMember> Public Property Area As Guid? 'The foreign key to a specific area.
	<DataMember> Public Property Department As Guid? 'The foreign key to a specific department.
	<DataMember> Public Property ChargeCategory As Guid? 'The foreign key to a specific charge category.
	<DataMember> Public Property SchoolType As Guid? 'The foreign key to a specific school type.
	''' <summary>
	''' Unlike IncludeNotes and IncludeUserFields, this and OutstandingDebt are nullable and can
	''' stay unset, distinct from False.
	''' </summary>
	<DataMember> Public Property IncludeLessons As Boolean?
	<DataMember> Public Property FromDate As Date?
	<DataMember> Public Property ToDate As Date?
	<DataMember> Public Property LessonDetail As String
	<DataMember> Public Property ProvisionType As Guid? 'The foreign key to a specific lesson type.
	''' <summary>
	''' The DataContract serializer skips constructors and initializers, so a deserialized instance
	''' can hold Nothing here when the message omits this member.
	''' </summary>
	<DataMember> Public Property ActivityList As List(Of Guid) = New List(Of Guid)
	<DataMember> Public Property OutstandingDebt As Boolean?
	<DataMember> Public Property IncludeNotes As Boolean = False
	<DataMember> Public Property IncludeUserFields As Boolean = False
#End Region

End Class
