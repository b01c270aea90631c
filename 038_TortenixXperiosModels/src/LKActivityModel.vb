' Holds one activity lookup row: its key, description, owning activity group, optional resource
' group and report discipline, and whether subjects are required. ID returns the Activity key.
Imports System.Runtime.Serialization

Public Class LKActivityModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property Activity As Guid
	<DataMember>
	Public Property ActivityDsc As String
	<DataMember>
	Public Property ActivityGroup As Guid
	<DataMember>
	Public Property ResourceGroup As Guid?
	<DataMember>
	Public Property RequiresSubjects As Boolean
	<DataMember>
	Public Property ReportDiscipline As Guid?

	''' <summary>
	''' These have the same names and types as fields of LKActivityGroupModel, for the group and its
	''' teacher activity type.
	''' </summary>
	<DataMember>
	Public Property ActivityGroupDsc As String
	<DataMember>
	Public Property TeacherActivityTypeDsc As String
	<DataMember>
	Public Property TeacherActivityCategory As Integer

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return Activity
		End Get
	End Property

End Class
