' Holds one activity section row as plain properties. Through ILKRowBaseModel it exposes
' ActivitySection as ID and Archive as the interface flag.
Imports System
Imports Tortenix.Core

Public Class LKActivitySectionModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"

	Public Property ActivitySection As Guid
	Public Property ActivitySectionDsc As String
	Public Property ActivitySectionNarrative As String
	''' <summary>
	''' Only a Boolean is stored; no image data is held by this class.
	''' </summary>
	Public Property ImageExists As Boolean
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#Region "ILKRowModel"
	''' <summary>
	''' Returns ActivitySection directly, so changing that key changes ID.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ActivitySection
		End Get
	End Property
#End Region

#End Region

End Class
