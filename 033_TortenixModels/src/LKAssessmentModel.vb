' Holds one assessment row with a code and three integer values. ILKRowBaseModel reads Assessment
' as ID and uses Archive as its flag.
Imports System
Imports Tortenix.Core

Public Class LKAssessmentModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"

	Public Property Assessment As Guid
	Public Property AssessmentCode As String
	Public Property Position As Integer
	Public Property AssessmentValue As Integer
	Public Property NQEQUIV As Integer
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#Region "ILKRowModel"
	''' <summary>
	''' Read-only alias, so ID and Assessment can never differ.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Assessment
		End Get
	End Property
#End Region

#End Region

End Class
