' Carries one imported parent's name, relationship, address and contact details, and decides
' whether incoming details describe the same person. FindMatch compares names loosely, then
' demands at least one shared contact detail.
Option Strict On

Public Class ImportParent
    Implements IImportLinkedList

    Public Property ParentID As Guid
    Public Property Relationship As String
    Public Property Title As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property PrivateEmail As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property PostCode As String
    Public Property LandLine As String
    Public Property Mobile As String

    ''' <summary>
    ''' Returns True only when the names agree and at least one non-empty stored contact field
    ''' equals the incoming value, so a blank stored field never confirms a match.
    ''' </summary>
    Public Function FindMatch(MatchTitle As String, MatchFirstName As String, MatchLastName As String, MatchAddressLine1 As String, MatchPrivateEmail As String, MatchLandLine As String, MatchMobile As String) As Boolean
        ' Titles pass if they are equal, if either is blank, or if they differ but a first name
        ' longer than one letter is identical. First names pass if equal, if they share an initial
        ' when either is one letter, if one is a prefix of the other ("Jo" against "John"), or if
        ' the stored first name is blank and a title is set. Surnames must be equal.
        If ((Title <> "" AndAlso MatchTitle <> "" AndAlso Title = MatchTitle) _
        Or (Title = "" Or MatchTitle = "") _
        Or ((Title <> MatchTitle AndAlso FirstName = MatchFirstName) And FirstName.Length > 1)) _
        AndAlso (((FirstName <> "" AndAlso (FirstName = MatchFirstName Or ((FirstName.Length = 1 Or MatchFirstName.Length = 1) AndAlso MatchFirstName <> "" AndAlso FirstName.Substring(0, 1) = MatchFirstName.Substring(0, 1)))) Or (FirstName.Length < MatchFirstName.Length AndAlso FirstName = MatchFirstName.Substring(0, FirstName.Length)) Or (FirstName.Length > MatchFirstName.Length AndAlso MatchFirstName = FirstName.Substring(0, MatchFirstName.Length)) Or (FirstName = "" And Title <> "")) AndAlso (LastName = MatchLastName)) _
        Then
            ' Example: the names agree and only the mobiles differ, while address, email and
            ' landline are blank, so this returns False.
            Return (AddressLine1 <> "" And MatchAddressLine1 = AddressLine1) Or (PrivateEmail <> "" And MatchPrivateEmail = PrivateEmail) Or (LandLine <> "" And MatchLandLine = LandLine) Or (Mobile <> "" And MatchMobile = Mobile)
        Else
            Return False
        End If
    End Function
End Class
