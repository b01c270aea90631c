' Gives a read-only view of one recipient entry of a contact activity: the contact and address,
' copy flags, link, substitution values and viewing date, with the model as the only settable
' member.
Imports Tortenix.Xperios.Models

Public Interface ILKContactActivityItemViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKContactActivityItemModel As LKContactActivityItemModel


	ReadOnly Property ContactActivity As Guid
	ReadOnly Property ContactID As Guid
	ReadOnly Property ToAddress As String
	ReadOnly Property SubstitutionValues As String
	ReadOnly Property Annotation As String
	''' <summary>
	''' LinkType is a bare Integer while LinkID is Guid?, so an item can carry a link type with no
	''' target id.
	''' </summary>
	ReadOnly Property LinkType As Integer
	ReadOnly Property LinkID As Guid?
	ReadOnly Property CCopy As Boolean
	ReadOnly Property BCCopy As Boolean
	''' <summary>
	''' Nothing when no viewing date is held; read HasValue first.
	''' </summary>
	ReadOnly Property ViewedDate As Date?
	ReadOnly Property ContactName As String
	ReadOnly Property DateStamp As Date
	ReadOnly Property EmailTemplateType As Integer

End Interface
