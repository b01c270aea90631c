' Holds one academic year lookup row: its key, description, number, default first session date and
' session count, schedule and progression open flags, and four optional invoicing open dates. The
' interface's ID is read straight from the AcademicYear key, so the two cannot disagree.
Imports System.Runtime.Serialization

Public Class LKAcademicYearModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property AcademicYear As Guid
	<DataMember>
	Public Property AcademicYearDsc As String
	<DataMember>
	Public Property AcademicYearNo As Integer
	<DataMember>
	Public Property DefaultFirstSession As Date
	<DataMember>
	Public Property DefaultSessions As Byte

	<DataMember>
	Public Property OpenSchedule As Boolean
	<DataMember>
	Public Property OpenProgression As Boolean

	<DataMember>
	Public Property OpenOrganisationInvoicing As Date?
	<DataMember>
	Public Property OpenIndividualInvoicing As Date?
	<DataMember>
	Public Property OpenOrganisationApplicationInvoicing As Date?
	<DataMember>
	Public Property OpenIndividualApplicationInvoicing As Date?

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return AcademicYear
		End Get
	End Property

End Class
