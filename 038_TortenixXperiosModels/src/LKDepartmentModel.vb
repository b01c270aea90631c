' Holds one department lookup row, a key and its description, with the key and archive flag
' exposed through ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDepartmentModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	<DataMember>
	Public Property Department As GUID
	<DataMember>
	Public Property DepartmentDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Read-only and mirrors Department, so set Department to change it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
	    Get
		    Return Me.Department
	    End Get
    End Property
#End Region

End Class
