Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One period of a pupil's schooling. StartDate is not nullable, so every record has a start.
''' SchoolID and EndDate may be Nothing, meaning no school is linked and no end is recorded.
''' </summary>
Public Class LKPupilSchoolModel : Inherits BaseModel
	Implements ILKRowBaseModel

    ''' <summary>
	'''Instance of PupilSchool.
	''' </summary>
	<DataMember> Public Property PupilSchool As Guid
	''' <summary>
	'''Instance of School.
	''' </summary>
	<DataMember> Public Property SchoolID As Guid?
	''' <summary>
	'''Instance of Pupil.
	''' </summary>
	<DataMember> Public Property PupilID As Guid
	''' <summary>
	'''Description of the nature of the education.
	''' </summary>
	<DataMember> Public Property EducationEstablishment As String
	''' <summary>
	'''Start date of education.
	''' </summary>
	<DataMember> Public Property StartDate As DateTime
	''' <summary>
	'''End date of education.
	''' </summary>
	<DataMember> Public Property EndDate As DateTime?
	''' <summary>
	'''Current archive state
	''' </summary>
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
	''' <summary>
	'''Instance of PupilSchool
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			' ID has no storage of its own. It always returns PupilSchool, so to change the list
			' key, set PupilSchool.
			Return PupilSchool
		End Get
	End Property
End Class
