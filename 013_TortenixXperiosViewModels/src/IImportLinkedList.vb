' Flat record types describe imported rows. Each implements IImportLinkedList and carries a Guid
' key, which is usually paired with a description or name. Some records point to others only
' through Guid properties. A resource type names its resource group, and a group names its
' resource category and activity rate. A pupil may name a parent and a relationship type.
' ImportParent is the only class with logic: FindMatch compares a candidate's title, names and
' contact values against the instance's own fields and returns whether they describe the same
' person.
Imports Tortenix.Xperios.Models

Public Class ImportResourceCategory
    Implements IImportLinkedList

    Public Property ResourceCategory As Guid
    Public Property ResourceCategoryDsc As String

End Class
''' <summary>
''' ResourceCategory and ActivityRate use the same Guid keys as ImportResourceCategory and
''' ImportActivityRate. VATCode and LedgerCode have no matching record type here.
''' </summary>
Public Class ImportResourceGroup
    Implements IImportLinkedList

    Public Property ResourceGroup As Guid
    Public Property ResourceGroupDsc As String
    Public Property ResourceCategory As Guid
    Public Property VATCode As Guid
    Public Property LedgerCode As Guid
    Public Property ActivityRate As Guid

End Class
Public Class ImportResourceType
    Implements IImportLinkedList

    Public Property ResourceType As Guid
    Public Property ResourceTypeDsc As String
    Public Property ResourceGroup As Guid

End Class
Public Class ImportActivityRate
    Implements IImportLinkedList

    Public Property ActivityRate As Guid
    Public Property ActivityRateDsc As String

End Class
Public Class ImportRemission
    Implements IImportLinkedList

    Public Property Remission As Guid
    Public Property RemissionDsc As String

End Class
Public Class ImportActivity
    Implements IImportLinkedList

    Public Property Activity As Guid
    Public Property ActivityDsc As String

End Class
Public Class ImportCentre
    Implements IImportLinkedList

    Public Property CentreID As Guid
    Public Property CentreName As String
End Class
''' <summary>
''' Venue, service type, activity and teacher are held only as Guids. The six term week counts and
''' Duration are plain integers with no range checked here.
''' </summary>
Public Class ImportActivityPlan
    Implements IImportLinkedList

    Public Property ActivityPlan As Guid
    Public Property ActivityPlanDsc As String
    Public Property VenueID As Guid
    Public Property VenueName As String
    Public Property ServiceType As Guid
    Public Property Activity As Guid
    Public Property DayNo As Integer
    Public Property ChargeBasis As String
    Public Property Term1Weeks As Integer
    Public Property Term2Weeks As Integer
    Public Property Term3Weeks As Integer
    Public Property Term4Weeks As Integer
    Public Property Term5Weeks As Integer
    Public Property Term6Weeks As Integer
    Public Property TeacherID As Guid
    Public Property StartTime As DateTime
    Public Property Duration As Integer

    Public Property ContactCategory As Integer

End Class
Public Class ImportPupil
    Implements IImportLinkedList

    Public Property PupilID As Guid
    Public Property PupilNo As Integer
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Gender As String
    Public Property FSM As String
    Public Property SEND As String
    Public Property Adult As Boolean
    Public Property Mature As Boolean
    Public Property DOB As Date?
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    Public Property SchoolDFENumber As String
    Public Property PupilSchoolID As Guid
    ''' <summary>
    ''' Both are nullable, unlike PupilSchoolID, so a pupil row can be imported with no parent or
    ''' relationship link.
    ''' </summary>
    Public Property ParentID As Guid?
    Public Property RelationshipType As Guid?
    Public Property UPID As String
    Public Property PupilIsDebtor As Boolean

End Class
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

    Public Function FindMatch(MatchTitle As String, MatchFirstName As String, MatchLastName As String, MatchAddressLine1 As String, MatchPrivateEmail As String, MatchLandLine As String, MatchMobile As String) As Boolean

        'Exclude: no title/first name so defaults to parent.
        If (Me.Title <> "" AndAlso MatchTitle <> "" AndAlso Me.Title = MatchTitle) Or (Me.Title = "" Or MatchTitle = "") Or (Me.Title <> MatchTitle AndAlso Me.FirstName = MatchFirstName) And Me.FirstName.Length > 1 Then 'Only use first name if the title is different or not set. (So this excludes Dad and Mum, and matches by first name only if three are not both titles, and the same first name.)

            'Include: same title & first name
            If ((Me.FirstName <> "" AndAlso (Me.FirstName = MatchFirstName Or ((Me.FirstName.Length = 1 Or MatchFirstName.Length = 1) AndAlso MatchFirstName <> "" AndAlso Me.FirstName.Substring(0, 1) = MatchFirstName.Substring(0, 1)))) Or (Me.FirstName.Length < MatchFirstName.Length AndAlso Me.FirstName = MatchFirstName.Substring(0, Me.FirstName.Length)) Or (Me.FirstName.Length > MatchFirstName.Length AndAlso MatchFirstName = Me.FirstName.Substring(0, MatchFirstName.Length)) Or (Me.FirstName = "" And Me.Title <> "")) AndAlso Me.LastName = MatchLastName AndAlso ((Me.AddressLine1 <> "" And MatchAddressLine1 = Me.AddressLine1) Or (Me.PrivateEmail <> "" And MatchPrivateEmail = Me.PrivateEmail) Or (Me.LandLine <> "" And MatchLandLine = Me.LandLine) Or (Me.Mobile <> "" And MatchMobile = Me.Mobile)) Then
                ' Take this record as Mrs Sue Smith with mobile M, and a candidate with an empty
                ' title, first name S, last name Smith and mobile M. The empty candidate title
                ' opens the gate, the single-letter first name matches on its initial, and the
                ' last names and mobiles agree, so the result is True. "Rob" against "Robert" also
                ' passes, as a prefix. An empty first name here passes as a prefix of any
                ' candidate first name.
                Return True
            Else
                ' The result is False when the first names are incompatible, the last names
                ' differ, or no non-empty contact value matches. For example, "Rob Smith" and
                ' "Robert Smith" with no shared address, email, landline or mobile return False.
                Return False
            End If
        Else
            ' The gate fails when both titles are set and different, and either the first names
            ' differ or this first name is one character long. For example, "Mr J Smith" against
            ' "Mrs J Smith" is rejected before any contact value is compared.
            Return False
        End If


    End Function


End Class
Public Class ImportDebtor
    Implements IImportLinkedList

    Public Property Debtor As Guid

    Public Property AccountNo As String

End Class
Public Class ImportBooker
    Implements IImportLinkedList

    Public Property Booker As Guid

End Class
''' <summary>
''' ImportPupil.RelationshipType has the same name and Guid type as this key.
''' </summary>
Public Class ImportRelationshipType
    Implements IImportLinkedList

    Public Property RelationshipType As Guid
    Public Property RelationshipTypeDsc As String

End Class
Public Class ImportGroup
    Implements IImportLinkedList

    Public Property GroupID As Guid
    Public Property GroupDsc As String

End Class
Public Class ImportProspectus
    Implements IImportLinkedList

    Public Property ProspectusID As Guid
    Public Property ProspectusDsc As String

End Class
Public Class ImportSchoolType
    Implements IImportLinkedList

    Public Property SchoolTypeID As Guid
    Public Property SchoolTypeDsc As String
End Class
