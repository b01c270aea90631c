' Holds one pupil's personal, parent-contact, school and status details as a plain value type with
' public fields and no validation. Because it is a Structure, assigning it makes an independent
' copy.
Namespace Education
Public Structure ExternalPupil
    Public FirstName As String
    Public MiddleName As String
    Public LastName As String
    Public ParentFirstName As String
    Public ParentMiddleName As String
    Public ParentLastName As String
    Public AddressLine1 As String
    Public AddressLine2 As String
    Public Town As String
    Public County As String
    Public PostCode As String
    Public ParentHomeTelNo As String
    Public ParentBusinessTelNo As String
    ''' <summary>
    ''' DateTime fields default to DateTime.MinValue when never set.
    ''' </summary>
    Public DOB As DateTime
    Public UPN As String
    Public SEN As String
    Public Country As String
    Public EthnicGroupCode As String
    ''' <summary>
    ''' Held as a Guid alongside the string EthnicGroupCode, and equals Guid.Empty until assigned.
    ''' </summary>
    Public EthnicGroup As Guid
    Public ParentEmailAddress As String
    Public ParentMobileTelNo As String
    Public ParentTitle As String
    Public Gender As String
    Public currentSchoolDfesNo As String
    Public CurrentSchoolStartDate As DateTime
    Public FreeSchoolMeals As Boolean
    Public LookedAfterChild As Boolean
End Structure
End Namespace
