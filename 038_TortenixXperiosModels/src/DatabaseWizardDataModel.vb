' Groups one configuration, portal-parameter and contact model with lists of service types,
' teachers, schools and school types, each marked DataMember for data-contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DatabaseWizardDataModel
	Inherits BaseModel

	<DataMember()>
	Public Property ConfigurationModel As ConfigurationModel
	<DataMember()>
	Public Property ParameterPortalModel As ParameterPortalModel
	<DataMember()>
	Public Property ContactModel As ContactModel

	<DataMember()>
	Public Property ServiceTypeList As List(Of ServiceTypeModel)

	<DataMember()>
	Public Property TeacherList As List(Of TeacherModel)
	''' <summary>
	''' Teacher contacts sit in their own list; nothing here ties each entry to a TeacherList item.
	''' </summary>
	<DataMember()>
	Public Property TeacherContactList As List(Of ContactModel)

	<DataMember()>
	Public Property SchoolList As List(Of SchoolModel)
	<DataMember()>
	Public Property SchoolTypeList As List(Of SchoolTypeModel)

	<DataMember()>
	Public Property SchoolContactList As List(Of ContactModel)
End Class
