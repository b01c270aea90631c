' Holds one prospectus row with its key, description text, an Assignable flag and three Guid
' references, two of which may be Nothing. Through ILKRowBaseModel the row's key is exposed as ID,
' and its Archive flag is a settable property.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKProspectusModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Constructors"

	Public Sub New()

	End Sub


#End Region

#Region "Properties"

	''' <summary>
	''' ProspectusModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property Prospectus As Guid

	<DataMember()> _
	Public Property ProspectusDsc As String

	<DataMember()> _
	Public Property Assignable As Boolean

	<DataMember()> _
	Public Property BusinessType As Guid

	''' <summary>
	''' SchoolType and SchoolCategory are nullable, unlike BusinessType, so they may be left unset.
	''' </summary>
	<DataMember()> _
	Public Property SchoolType As Guid?

	<DataMember()> _
	Public Property SchoolCategory As Guid?

	''' <summary>
	''' ILKRowBaseModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' ID simply returns Prospectus each time it is read, so it carries no separate value and is
	''' not marked for serialization.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Prospectus
		End Get
	End Property


#End Region

End Class
