' Holds a tenant's object key and display name, defaulting to Guid.Empty and an empty string.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ValidationUtils

Public Class ZendevioTenantModel
	Inherits BaseModel

	<DataMember>
	Public Property ObjectId As Guid = Guid.Empty

	<DataMember>
	Public Property DisplayName As String = ""


End Class
