' Debtor lookup row that carries contact, address and status fields across a data contract and
' builds display text from them. Only the stored fields are data members, so the read-only text
' properties are recomputed from them wherever the object is read. Name, the address builders and
' the combined properties all draw on the same fields, and the combined ones reuse Name and the
' address properties.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoDebtorLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Name")> Public Property ContactName As String
    <DataMember> <DisplayName("Last Name")> Public Property ContactLastName As String
    <DataMember> <DisplayName("First Name")> Public Property ContactFirstName As String
    <DataMember> <DisplayName("Title")> Public Property ContactTitle As String
    <DataMember> <DisplayName("Address Line 1")> Public Property AddressLine1 As String
    <DataMember> <DisplayName("Address Line 2")> Public Property AddressLine2 As String
    ''' <summary>
    ''' Chooses how Name is built: True assembles title, first and last name, while False returns
    ''' ContactName unchanged.
    ''' </summary>
    <DataMember> Public Property Individual As Boolean
    <DataMember> <DisplayName("Town")> Public Property Town As String
    <DataMember> <DisplayName("County")> Public Property County As String
    <DataMember> <DisplayName("Post Code")> Public Property PostCode As String
    <DataMember> <DisplayName("Telephone Number")> Public Property TelNo As String
    <DataMember> <DisplayName("Email Address")> Public Property Email As String
    <DataMember> <DisplayName("Debtor Status")> Public Property DebtorStatus As String
    <DataMember> <DisplayName("Account No")> Public Property AccountNo As String
    <DataMember> Public Property Archive As Boolean

    Public ReadOnly Property Name() As String
        Get
            If Individual Then
                Dim NameBuilder As New StringBuilder
                ' VB string equality treats Nothing as equal to "", so missing and blank parts are
                ' both skipped here and in the address properties. Example: title "Mr", first name
                ' empty and last name "Smith" gives "Mr Smith".
                If Not ContactTitle = "" Then
                    NameBuilder.Append(ContactTitle)
                    NameBuilder.Append(" ")
                End If
                If Not ContactFirstName = "" Then
                    NameBuilder.Append(ContactFirstName)
                    NameBuilder.Append(" ")
                End If
                ' The last name is appended without a check and closes the name, so each space
                ' added above sits before it.
                NameBuilder.Append(ContactLastName)
                Return NameBuilder.ToString
            Else
                Return ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' AppendLine puts each non-empty part on its own line, so the result ends with a line break
    ''' when any part is present and is empty when none are.
    ''' </summary>
    Public ReadOnly Property Address As String
        Get
            Dim AddressBuilder As New StringBuilder
            If Not AddressLine1 = "" Then AddressBuilder.AppendLine(AddressLine1)
            If Not AddressLine2 = "" Then AddressBuilder.AppendLine(AddressLine2)
            If Not Town = "" Then AddressBuilder.AppendLine(Town)
            If Not County = "" Then AddressBuilder.AppendLine(County)
            If Not PostCode = "" Then AddressBuilder.AppendLine(PostCode)
            Return AddressBuilder.ToString
        End Get
    End Property

    ''' <summary>
    ''' Name takes the first line and the multi-line Address follows unchanged, including its
    ''' trailing line break.
    ''' </summary>
    Public ReadOnly Property NameAndAddress As String
        Get
            Dim NameAndAddressBuilder As New StringBuilder
            NameAndAddressBuilder.AppendLine(Name)
            NameAndAddressBuilder.Append(Address)
            Return NameAndAddressBuilder.ToString
        End Get
    End Property

    ''' <summary>
    ''' Joins the non-empty address parts with ", ", with the separator placed before every part
    ''' after AddressLine1.
    ''' </summary>
    Public ReadOnly Property AddressSingleLine As String
        Get
            Dim AddressBuilder As New StringBuilder
            If Not AddressLine1 = "" Then AddressBuilder.Append(AddressLine1)
            If Not AddressLine2 = "" Then
                AddressBuilder.Append(", ")
                AddressBuilder.Append(AddressLine2)
            End If
            If Not Town = "" Then
                AddressBuilder.Append(", ")
                AddressBuilder.Append(Town)
            End If
            If Not County = "" Then
                AddressBuilder.Append(", ")
                AddressBuilder.Append(County)
            End If
            If Not PostCode = "" Then
                AddressBuilder.Append(", ")
                AddressBuilder.Append(PostCode)
            End If
            ' Without AddressLine1, the first part still carries a leading ", ", which is cut off
            ' here. Example: AddressLine2 "Flat 2" and Town "Leeds" build ", Flat 2, Leeds", which
            ' becomes "Flat 2, Leeds".
            If AddressLine1 = "" AndAlso AddressBuilder.Length > 0 Then AddressBuilder.Remove(0, 2)
            Return AddressBuilder.ToString
        End Get
    End Property

    Public ReadOnly Property NameAndAddressSingleLine() As String
        Get
            ' With no address parts, the name is returned alone so that no dangling ", " follows
            ' it.
            If AddressSingleLine = "" Then
                Return Name
            End If
            Return String.Format("{0}, {1}", Name, AddressSingleLine)
        End Get
    End Property

End Class
