' Holds one pupil row for lookup lists as a serializable data contract, and builds display text
' from its name and address fields. Name, Address and AddressSingleLine each assemble their text
' from the raw fields, skipping any empty part. NameAndAddress and NameAndAddressSingleLine reuse
' those results, so a change to one builder flows into the combined forms.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoPupilLookup
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
	<DataMember(), DisplayName("Last Name")> Public Property LastName As String
	<DataMember(), DisplayName("First Name")> Public Property FirstName As String
	<DataMember()> Public Property DOB As Date?
	<DataMember(), DisplayName("Address Line 1")> Public Property AddressLine1 As String
	<DataMember(), DisplayName("Address Line 2")> Public Property AddressLine2 As String
	<DataMember(), DisplayName("Town")> Public Property Town As String
	<DataMember(), DisplayName("County")> Public Property County As String
	<DataMember(), DisplayName("Post Code")> Public Property PostCode As String
	<DataMember(), DisplayName("Parent Telephone Number")> Public Property ParentHomeTelNo As String
	<DataMember(), DisplayName("Pupil Name")> Public Property PupilName As String
	<DataMember(), DisplayName("Current School")> Public Property CurrentSchool As String

	Public ReadOnly Property Name As String
		Get
			Dim result As New System.Text.StringBuilder()

			' VB string comparison treats Nothing as "", so a missing first name is skipped along
			' with its space: "Ann" and "Lee" give "Ann Lee", while no first name gives just
			' "Lee".
			If FirstName <> "" Then
				result.Append(FirstName)
				result.Append(" ")
			End If

			result.Append(LastName)

			Return result.ToString()        
		End Get
	End Property

	Public ReadOnly Property Address As String
			Get
				Dim result As New System.Text.StringBuilder()

				' Each non-empty part gets its own line, so the text ends with a newline when any
				' part is set, and is "" when none are.
				If AddressLine1 <> "" Then result.AppendLine(AddressLine1)
				If AddressLine2 <> "" Then result.AppendLine(AddressLine2)
				If Town <> "" Then result.AppendLine(Town)
				If County <> "" Then result.AppendLine(County)
				If PostCode <> "" Then result.AppendLine(PostCode)

				Return result.ToString()        
			End Get
	End Property

	Public ReadOnly Property AddressSingleLine As String
		Get
			Dim result As New System.Text.StringBuilder()

			If AddressLine1 <> "" Then
				result.Append(AddressLine1)
			End If

			If AddressLine2 <> "" Then
				' The separator is added only once something precedes it, so Town "Leeds" and
				' PostCode "LS1" alone give "Leeds, LS1" with no leading comma.
				If result.Length > 0 Then result.Append(", ")
				result.Append(AddressLine2)
			End If

			If Town <> "" Then
				If result.Length > 0 Then result.Append(", ")
				result.Append(Town)
			End If

			If County <> "" Then
				If result.Length > 0 Then result.Append(", ")
				result.Append(County)
			End If

			If PostCode <> "" Then
				If result.Length > 0 Then result.Append(", ")
				result.Append(PostCode)
			End If

			Return result.ToString()
		End Get
	End Property

	Public ReadOnly Property NameAndAddress As String
		Get
			Dim result As New System.Text.StringBuilder()

			' Name always takes a line of its own, even when Address is empty.
			result.AppendLine(Name)
			result.Append(Address)

			Return result.ToString()        
		End Get
	End Property

	Public ReadOnly Property NameAndAddressSingleLine As String
		Get
			' With no address, only the name is returned, avoiding a trailing ", ".
			If AddressSingleLine = "" Then
				Return Name
			Else
				Return String.Format("{0}, {1}", Name, AddressSingleLine)
			End If
		End Get
	End Property

End Class
