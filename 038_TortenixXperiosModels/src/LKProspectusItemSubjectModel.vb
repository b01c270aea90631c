' Holds one prospectus item subject row with its own key plus two Guid references. It exposes that
' key through ILKRowBaseModel.ID, next to a serializable Archive flag.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKProspectusItemSubjectModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Constructors"

	Public Sub New()

	End Sub

#End Region


#Region "Properties"

	''' <summary>
	''' ProspectusItemSubjectModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property ProspectusItemSubject As Guid

	<DataMember()> _
	Public Property ProspectusItem As Guid

	<DataMember()> _
	Public Property Subject As Guid

	''' <summary>
	''' ILKRowBaseModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' ID is read-only and unstored, so it follows ProspectusItemSubject; the ProspectusItem and
	''' Subject references never feed into it.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ProspectusItemSubject
		End Get
	End Property

#End Region

End Class
