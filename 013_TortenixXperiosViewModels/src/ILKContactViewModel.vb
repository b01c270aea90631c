''' <summary>
''' Full lookup row for a contact: names, email and web, phones, address, category, notes, location,
''' flags, tags, archive flags for each role, account and customer numbers, area keys and school
''' name. All are read-only beside the settable model.
''' </summary>
Public Interface ILKContactViewModel
    Inherits ILKBaseViewModel

    Property LKContactModel() As Models.LKContactModel
    ReadOnly Property ContactName As String
    ReadOnly Property Individual As Boolean

    ReadOnly Property Title As String
    ReadOnly Property FirstName As String
    ReadOnly Property MiddleName As String
    ReadOnly Property LastName As String
    ReadOnly Property KnownAs As String

    ReadOnly Property Email As String
    ReadOnly Property WorkEmail As String
    ReadOnly Property WebSiteURL As String

    ReadOnly Property LandLine1 As String
    ReadOnly Property LandLine2 As String
    ReadOnly Property Mobile1 As String
    ReadOnly Property Mobile2 As String

    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property CountryCode As String

    ''' <summary>
    ''' CreatedDate always holds a value, while ActiveToDate and AnonymisedDate may each be Nothing.
    ''' </summary>
    ReadOnly Property CreatedDate As Date
    ReadOnly Property ActiveToDate As Date?
    ReadOnly Property ContactCategory As Integer
    ReadOnly Property Notes As String
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property BusinessType As Guid?
    ''' <summary>
    ''' Longitude and Latitude are Single, which keeps only about seven significant digits.
    ''' </summary>
    ReadOnly Property Longitude As Single
    ReadOnly Property Latitude As Single
    ReadOnly Property BlockAllCommunication As Boolean
    ReadOnly Property Tags As String

    ReadOnly Property AnonymisedDate As Date?

    ''' <summary>
    ''' Nine independent archive flags, one for each role, so a contact can be archived in some
    ''' roles and not in others.
    ''' </summary>
    ReadOnly Property UserArchive As Boolean
    ReadOnly Property DebtorArchive As Boolean
    ReadOnly Property SchoolArchive As Boolean
    ReadOnly Property CentreArchive As Boolean
    ReadOnly Property TeacherArchive As Boolean
    ReadOnly Property BookerArchive As Boolean
    ReadOnly Property PupilArchive As Boolean
    ReadOnly Property RepairerArchive As Boolean
    ReadOnly Property CustomerArchive As Boolean

    ReadOnly Property AccountNo As String

    ReadOnly Property CustomerNo As Integer

    ''' <summary>
    ''' Separate nullable area keys for the school, centre and teacher roles, each of which may be
    ''' Nothing.
    ''' </summary>
    ReadOnly Property SchoolArea As Guid?
    ReadOnly Property CentreArea As Guid?
    ReadOnly Property TeacherArea As Guid?

    ReadOnly Property SchoolName() As String
End Interface
