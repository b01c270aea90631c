Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One attendance register mark. Present, Chargeable, ParentCanSelect and AbsentReasonProvided are
''' independent Booleans. This class enforces no rule between them, so any rule tying
''' AbsentReasonProvided to Present must be applied by the caller. RegisterKeyChar and ColourHex are
''' plain Strings with no length or format check, so they may hold more than one character or a
''' value that is not a colour.
''' </summary>
Public Class LKRegisterKeyModel : Inherits BaseModel
	Implements ILKRowBaseModel

    ''' <summary>
	'''Instance of Register Key.
	''' </summary>
	<DataMember> Public Property RegisterKey As Guid
	''' <summary>
	'''Description of the RegisterKey
	''' </summary>
	<DataMember> Public Property RegisterKeyDsc As String
	''' <summary>
	'''Simple character of the RegisterKey
	''' </summary>
	<DataMember> Public Property RegisterKeyChar As String
	''' <summary>
	'''Present = Yes when marking
	''' </summary>
	<DataMember> Public Property Present As Boolean
	''' <summary>
	'''Indicates if should be charged.
	''' </summary>
	<DataMember> Public Property Chargeable As Boolean
	''' <summary>
	'''The represented Colour
	''' </summary>
	<DataMember> Public Property ColourHex As String
	''' <summary>
	'''Yes when Parents can select the Register Key for their own Child
	''' </summary>
	<DataMember> Public Property ParentCanSelect As Boolean
	''' <summary>
	'''Absence reason must be entered when applying an authorised/unauthorised note to an Event.  Authorised and unauthorised notes are a type of Register Key where Present and AbsentReasonProvided are True and Archive is Yes.  The Invert column is to invert the field preceeding. If (Present=No) then (AbsentReasonProvided = Yes) Display (or hide) [the value stored in this field] when an Event is being marked.  Particularly important given Parent Portal. Absence reason must be entered when applying an authorised/unauthorised note to an Event.  Authorised and unauthorised notes are a type of Register Key where Present and AbsentReasonProvided are True and Archive is Yes.  The Invert column is to invert the field preceeding. If (Present=No) then (AbsentReasonProvided = Yes)
	''' </summary>
	<DataMember> Public Property AbsentReasonProvided As Boolean
	''' <summary>
	'''Current archive state
	''' </summary>
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
	''' <summary>
	'''Instance of Register Key.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			' ID always returns RegisterKey and cannot be set directly.
			Return RegisterKey
		End Get
	End Property
End Class
