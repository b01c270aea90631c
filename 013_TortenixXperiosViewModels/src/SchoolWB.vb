' Holds one imported school row and takes it from checking, through lookup resolution, to saving.
' The attributed properties carry the school's contact details and up to two people, and the Guid
' properties hold IDs worked out during the import. ValidateAsync rejects a row whose DFE number
' already belongs to a school and only warns on a duplicate contact name. CrossRefAsync turns the
' school type, local authority and both job roles into IDs, using the parent's shared LinkModels
' lists, a server lookup, or a new GUID. CommitDependencyRecordsAsync writes those shared lookup
' entries, and CommitAsync saves the school contact, the school, the people and their
' associations. CommitAsync reads JobRolesIDList and the resolved IDs, so CrossRefAsync must have
' run on the same instance before it.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class SchoolWB
    Inherits ImportModelBase

    ''' <summary>
    ''' Name of the school's own organisation contact. ValidateAsync doubles any single quote in it
    ''' so it can sit inside a quoted lookup filter, and CommitAsync halves the quotes again before
    ''' saving.
    ''' </summary>
    Private _ContactName As String
    <Import(Mandatory:=True)>
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(value As String)
            _ContactName = value
        End Set
    End Property
    ''' <summary>
    ''' May carry a prefix before a slash. ValidateAsync looks up only the part after the first
    ''' slash, but CommitAsync saves the full value unchanged.
    ''' </summary>
    Private _DFENumber As String
    <Import(Mandatory:=True)>
    Public Property DFENumber() As String
        Get
            Return _DFENumber
        End Get
        Set(value As String)
            _DFENumber = value
        End Set
    End Property
    ''' <summary>
    ''' Matched by description in CrossRefAsync. Only the resolved SchoolTypeID, not this text, is
    ''' written to SchoolModel.
    ''' </summary>
    Private _SchoolType As String
    <Import(Mandatory:=True)>
    Public Property SchoolType() As String
        Get
            Return _SchoolType
        End Get
        Set(value As String)
            _SchoolType = value
        End Set
    End Property
    ''' <summary>
    ''' Optional. When blank, CrossRefAsync still resolves it against an empty description, but
    ''' CommitAsync leaves SchoolModel.LocalAuthority unset.
    ''' </summary>
    Private _LocalAuthority As String
    <Import(Mandatory:=False)>
    Public Property LocalAuthority() As String
        Get
            Return _LocalAuthority
        End Get
        Set(value As String)
            _LocalAuthority = value
        End Set
    End Property
    Private _BillingMethod As String
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|E")>
    Public Property BillingMethod() As String
        Get
            Return _BillingMethod
        End Get
        Set(value As String)
            _BillingMethod = value
        End Set
    End Property
    Private _WorkEmail As String
    <Import(Mandatory:=True)>
    Public Property WorkEmail() As String
        Get
            Return _WorkEmail
        End Get
        Set(value As String)
            _WorkEmail = value
        End Set
    End Property
    Private _WebsiteURL As String
    <Import(Mandatory:=False)>
    Public Property WebsiteURL() As String
        Get
            Return _WebsiteURL
        End Get
        Set(value As String)
            _WebsiteURL = value
        End Set
    End Property
    Private _AddressLine1 As String
    <Import(Mandatory:=True)>
    Public Property AddressLine1() As String
        Get
            Return _AddressLine1
        End Get
        Set(value As String)
            _AddressLine1 = value
        End Set
    End Property
    Private _AddressLine2 As String
    <Import(Mandatory:=False)>
    Public Property AddressLine2() As String
        Get
            Return _AddressLine2
        End Get
        Set(value As String)
            _AddressLine2 = value
        End Set
    End Property
    Private _Town As String
    <Import(Mandatory:=True)>
    Public Property Town() As String
        Get
            Return _Town
        End Get
        Set(value As String)
            _Town = value
        End Set
    End Property
    Private _County As String
    <Import(Mandatory:=False)>
    Public Property County() As String
        Get
            Return _County
        End Get
        Set(value As String)
            _County = value
        End Set
    End Property
    Private _Postcode As String
    <Import(Mandatory:=True)>
    Public Property Postcode() As String
        Get
            Return _Postcode
        End Get
        Set(value As String)
            _Postcode = value
        End Set
    End Property
    ''' <summary>
    ''' Saved as LandLine1 on the school's organisation contact, not on either person.
    ''' </summary>
    Private _Landline1 As String
    <Import(Mandatory:=True, TelNo:=True)>
    Public Property Landline1() As String
        Get
            Return _Landline1
        End Get
        Set(value As String)
            _Landline1 = value
        End Set
    End Property
    Private _Title As String
    <Import(Mandatory:=False)>
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
        End Set
    End Property
    ''' <summary>
    ''' Gates the first person. If this is Nothing or empty, CommitAsync creates no person or
    ''' association, even when LastName, Email or Mobile1 hold values.
    ''' </summary>
    Private _FirstName As String
    <Import(Mandatory:=False)>
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property
    Private _LastName As String
    <Import(Mandatory:=False)>
    Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property
    Private _Email As String
    <Import(Mandatory:=False, Email:=True)>
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property
    Private _Mobile1 As String
    <Import(Mandatory:=False, TelNo:=True)>
    Public Property Mobile1() As String
        Get
            Return _Mobile1
        End Get
        Set(value As String)
            _Mobile1 = value
        End Set
    End Property
    Private _JobTitle As String
    <Import(Mandatory:=False)>
    Public Property JobTitle() As String
        Get
            Return _JobTitle
        End Get
        Set(value As String)
            _JobTitle = value
        End Set
    End Property
    ''' <summary>
    ''' Becomes the first entry of JobRolesList, so its resolved ID sits at index 0 of
    ''' JobRolesIDList.
    ''' </summary>
    Private _JobRole As String
    <Import(Mandatory:=False)>
    Public Property JobRole() As String
        Get
            Return _JobRole
        End Get
        Set(value As String)
            _JobRole = value
        End Set
    End Property
    Private _Notes As String
    <Import(Mandatory:=False)>
    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            _Notes = value
        End Set
    End Property
    Private _SecondTitle As String
    Public Property SecondTitle() As String
        Get
            Return _SecondTitle
        End Get
        Set(value As String)
            _SecondTitle = value
        End Set
    End Property
    ''' <summary>
    ''' Gates the second person in the same way FirstName gates the first.
    ''' </summary>
    Private _SecondFirstName As String
    <Import(Mandatory:=False)>
    Public Property SecondFirstName() As String
        Get
            Return _SecondFirstName
        End Get
        Set(value As String)
            _SecondFirstName = value
        End Set
    End Property
    Private _SecondLastName As String
    <Import(Mandatory:=False)>
    Public Property SecondLastName() As String
        Get
            Return _SecondLastName
        End Get
        Set(value As String)
            _SecondLastName = value
        End Set
    End Property
    Private _SecondEmail As String
    <Import(Mandatory:=False, Email:=True)>
    Public Property SecondEmail() As String
        Get
            Return _SecondEmail
        End Get
        Set(value As String)
            _SecondEmail = value
        End Set
    End Property
    Private _SecondMobile1 As String
    <Import(Mandatory:=False, TelNo:=True)>
    Public Property SecondMobile1() As String
        Get
            Return _SecondMobile1
        End Get
        Set(value As String)
            _SecondMobile1 = value
        End Set
    End Property
    Private _SecondJobTitle As String
    <Import(Mandatory:=False)>
    Public Property SecondJobTitle() As String
        Get
            Return _SecondJobTitle
        End Get
        Set(value As String)
            _SecondJobTitle = value
        End Set
    End Property
    ''' <summary>
    ''' Becomes the second entry of JobRolesList, so its resolved ID sits at index 1 of
    ''' JobRolesIDList.
    ''' </summary>
    Private _SecondJobRole As String
    <Import(Mandatory:=False)>
    Public Property SecondJobRole() As String
        Get
            Return _SecondJobRole
        End Get
        Set(value As String)
            _SecondJobRole = value
        End Set
    End Property
    Private _SecondNotes As String
    <Import(Mandatory:=False)>
    Public Property SecondNotes() As String
        Get
            Return _SecondNotes
        End Get
        Set(value As String)
            _SecondNotes = value
        End Set
    End Property

    ''' <summary>
    ''' Set to a fresh GUID by CommitAsync when the first person is saved, and used as
    ''' ChildContactID of that person's association.
    ''' </summary>
    Private _ContactID As Guid
    <Import(InternalColumn:=True)>
    Public Property ContactID() As Guid
        Get
            Return _ContactID
        End Get
        Set(value As Guid)
            _ContactID = value
        End Set
    End Property
    ''' <summary>
    ''' Set to a fresh GUID on every CommitAsync. It serves both as the organisation contact's
    ''' ContactID and as SchoolModel.SchoolID, so the school and its contact share one key.
    ''' </summary>
    Private _SchoolContactID As Guid
    <Import(InternalColumn:=True)>
    Public Property SchoolContactID() As Guid
        Get
            Return _SchoolContactID
        End Get
        Set(value As Guid)
            _SchoolContactID = value
        End Set
    End Property
    Private _SecondContactID As Guid
    <Import(InternalColumn:=True)>
    Public Property SecondContactID() As Guid
        Get
            Return _SecondContactID
        End Get
        Set(value As Guid)
            _SecondContactID = value
        End Set
    End Property
    ''' <summary>
    ''' ID of the association that links the school contact to the first person, set in CommitAsync.
    ''' </summary>
    Private _ContactAssociation As Guid
    <Import(InternalColumn:=True)>
    Public Property ContactAssociation() As Guid
        Get
            Return _ContactAssociation
        End Get
        Set(value As Guid)
            _ContactAssociation = value
        End Set
    End Property
    Private _SecondContactAssociation As Guid
    <Import(InternalColumn:=True)>
    Public Property SecondContactAssociation() As Guid
        Get
            Return _SecondContactAssociation
        End Get
        Set(value As Guid)
            _SecondContactAssociation = value
        End Set
    End Property
    Private _SchoolID As Guid
    <Import(InternalColumn:=True)>
    Public Property SchoolID() As Guid
        Get
            Return _SchoolID
        End Get
        Set(value As Guid)
            _SchoolID = value
        End Set
    End Property
    ''' <summary>
    ''' Guid.Empty means "not yet resolved" to CrossRefAsync. It is either copied from a shared list
    ''' entry or server match, or filled with a new GUID.
    ''' </summary>
    Private _SchoolTypeID As Guid
    <Import(InternalColumn:=True)>
    Public Property SchoolTypeID() As Guid
        Get
            Return _SchoolTypeID
        End Get
        Set(value As Guid)
            _SchoolTypeID = value
        End Set
    End Property
    Private _JobRoleID As Guid
    <Import(InternalColumn:=True)>
    Public Property JobRoleID() As Guid
        Get
            Return _JobRoleID
        End Get
        Set(value As Guid)
            _JobRoleID = value
        End Set
    End Property
    Private _SecondJobRoleID As Guid
    <Import(InternalColumn:=True)>
    Public Property SecondJobRoleID() As Guid
        Get
            Return _SecondJobRoleID
        End Get
        Set(value As Guid)
            _SecondJobRoleID = value
        End Set
    End Property
    ''' <summary>
    ''' Resolved the same way as SchoolTypeID. A row with a blank LocalAuthority still receives an
    ''' ID here, but CommitAsync does not use it.
    ''' </summary>
    Private _LocalAuthorityID As Guid
    <Import(InternalColumn:=True)>
    Public Property LocalAuthorityID() As Guid
        Get
            Return _LocalAuthorityID
        End Get
        Set(value As Guid)
            _LocalAuthorityID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when a lookup fails or the DFE number is already taken. ErrorAction receives 1
    ''' for a server failure and 0 for a duplicate. A duplicate contact name is reported with 0 but
    ''' still returns True, so the row goes on. DFENumber must not be Nothing, since Contains is
    ''' called on it directly.
    ''' </summary>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        ' Only the segment after the first slash is searched. For example "123/4567" looks up
        ' "4567", and "a/b/c" looks up "b".
        Dim StudentWonde As String = Me.DFENumber
        If StudentWonde.Contains("/") Then
            StudentWonde = StudentWonde.Split("/")(1)
        End If

        'DFENumber
        Dim SchoolNoServerReply As ServerLKModelListReplyContext(Of LKSchoolModel) = Await New SchoolProxy().SchoolLookupByDFENumberAsync(StudentWonde)
        ' A failed lookup stops validation before the duplicate checks, and the server's message
        ' is appended to the localised label.
        If Not SchoolNoServerReply.Success Then
            ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & SchoolNoServerReply.ErrorContext.Message)
            Return False
        End If

        ' Any existing school with this number rejects the row.
        If SchoolNoServerReply.ModelList.Count > 0 Then
            ErrorAction(0, XperiosLanguage.GetLanguageString("DFENoAlreadyAllocatedError_Label", "DFENumber already allocated to existing School") & " " & Me.DFENumber)
            Return False
        End If

        'Contact Name
        If Me.ContactName IsNot Nothing AndAlso Me.ContactName.Contains("'"c) Then
            ' The doubled quotes are written back into the property, not into a copy. For example
            ' "O'Neil" becomes "O''Neil" both in the filter and in ContactName until CommitAsync
            ' restores it.
            Me.ContactName = Me.ContactName.Replace("'", "''")
        End If
        ' The name is embedded in a quoted filter expression, which is why its quotes had to be
        ' doubled first.
        Dim ContactNoServerReply As ServerLKModelListReplyContext(Of LKContactModel) = Await New ContactProxy().ContactLookupAsync($"ContactName='{Me.ContactName}'")
        If Not ContactNoServerReply.Success Then
            ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & ContactNoServerReply.ErrorContext.Message)
            Return False
        End If

        ' Unlike the DFE check there is no Return False here. A matching contact is only reported,
        ' and a new contact is still created at commit.
        If ContactNoServerReply.ModelList.Count > 0 Then
            ErrorAction(0, XperiosLanguage.GetLanguageString("ExistingContactFor_Label", "There Is already a contact record for") & " " & Me.ContactName)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Fills SchoolTypeID, LocalAuthorityID and JobRolesIDList for this row. Any description not
    ''' found in the shared lists or on the server is added to Parent.LinkModels under a new GUID,
    ''' so later rows crossreffed with the same Parent reuse that GUID instead of minting another.
    ''' Any exception, including an entry that is not of the expected Import type, is reported and
    ''' returns False.
    ''' </summary>
    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' Both roles are always added, even when Nothing or empty, which keeps index 0 for JobRole
        ' and index 1 for SecondJobRole.
        Me.JobRolesList.Add(Me.JobRole)
        Me.JobRolesList.Add(Me.SecondJobRole)

        ' The base class check runs after the role names are queued and before any lookup here;
        ' its failure ends the method.
        If Not Await MyBase.CrossRefAsync(Parent, ErrorAction) Then Return False

        Try
            Dim SchoolTypeList As List(Of IImportLinkedList) = Nothing
            ' Each list is created and registered on first use. All three keys are therefore
            ' present after any successful run, and CommitDependencyRecordsAsync commits whatever
            ' they then hold.
            If Parent.LinkModels.ContainsKey("SchoolType") Then
                SchoolTypeList = Parent.LinkModels("SchoolType")
            Else
                SchoolTypeList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("SchoolType", SchoolTypeList)
            End If
            Dim LocalAuthorityList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("LocalAuthority") Then
                LocalAuthorityList = Parent.LinkModels("LocalAuthority")
            Else
                LocalAuthorityList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("LocalAuthority", LocalAuthorityList)
            End If
            Dim JobRoleList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("JobRole") Then
                JobRoleList = Parent.LinkModels("JobRole")
            Else
                JobRoleList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("JobRole", JobRoleList)
            End If

            'School Type
            Dim SchoolType As ImportSchoolType = SchoolTypeList.Where(Function(x) DirectCast(x, ImportSchoolType).SchoolTypeDsc = Me.SchoolType).FirstOrDefault
            ' An entry in the shared list wins over the server, including entries minted by
            ' earlier rows of this import.
            If SchoolType IsNot Nothing Then
                Me.SchoolTypeID = SchoolType.SchoolTypeID
            Else
                ' A Nothing SchoolType gives the filter SchoolTypeDsc='' because the
                ' null-conditional yields Nothing, which interpolates as empty.
                Dim SchoolTypeServerReply As ServerLKModelListReplyContext(Of LKSchoolTypeModel) = Await New SchoolTypeProxy().SchoolTypeLookupAsync($"SchoolTypeDsc='{Me.SchoolType?.Replace("'", "''")}'")
                If Not SchoolTypeServerReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & SchoolTypeServerReply.ErrorContext.Message)
                    Return False
                End If

                ' Only the first server match is used. Server matches are not added to the shared
                ' list, so each row with that type repeats this lookup.
                If SchoolTypeServerReply.ModelList.Count > 0 Then
                    Me.SchoolTypeID = SchoolTypeServerReply.ModelList(0).ID

                    'Always check if we need to link to the current school type even if Guids match, for first scenario
                End If

                If Me.SchoolTypeID = Guid.Empty Then
                    ' No local or server match: a new ID is minted and stored in the shared list
                    ' so CommitDependencyRecordsAsync will create the type and later rows will
                    ' find it.
                    Me.SchoolTypeID = Guid.NewGuid()
                    Dim SchoolTypeLinkModel As New ImportSchoolType With {.SchoolTypeID = Me.SchoolTypeID,
                            .SchoolTypeDsc = Me.SchoolType}
                    SchoolTypeList.Add(SchoolTypeLinkModel)
                End If

            End If

            'Local Authority
            Dim LocalAuthority As ImportLocalAuthority = LocalAuthorityList.Where(Function(x) DirectCast(x, ImportLocalAuthority).LocalAuthorityDsc = Me.LocalAuthority).FirstOrDefault
            ' A blank LocalAuthority compares equal to an entry whose description is Nothing or
            ' empty, so all blank rows share one placeholder entry.
            If LocalAuthority IsNot Nothing Then
                Me.LocalAuthorityID = LocalAuthority.LocalAuthorityID
            Else
                ' A Nothing LocalAuthority produces the filter LocalAuthorityDsc=''.
                Dim LocalAuthorityServerReply As ServerLKModelListReplyContext(Of LKLocalAuthorityModel) = Await New LocalAuthorityProxy().LocalAuthorityLookupAsync($"LocalAuthorityDsc='{Me.LocalAuthority?.Replace("'", "''")}'")
                If Not LocalAuthorityServerReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & LocalAuthorityServerReply.ErrorContext.Message)
                    Return False
                End If

                If LocalAuthorityServerReply.ModelList.Count > 0 Then
                    Me.LocalAuthorityID = LocalAuthorityServerReply.ModelList(0).ID
                End If

                'Always check if we need to link to the current local authority even if Guids match, for first scenario
                If Me.LocalAuthorityID = Guid.Empty Then
                    ' The placeholder for a blank authority is also minted here, but
                    ' CommitDependencyRecordsAsync skips entries with an empty description.
                    Me.LocalAuthorityID = Guid.NewGuid()
                    Dim LocalAuthorityLinkModel As New ImportLocalAuthority With {.LocalAuthorityID = Me.LocalAuthorityID,
                            .LocalAuthorityDsc = Me.LocalAuthority}
                    LocalAuthorityList.Add(LocalAuthorityLinkModel)
                End If

            End If

            'JobRoles
            For Each ThisJobRole In Me.JobRolesList
                ' The lambda captures the loop variable, and the query is evaluated at once by
                ' FirstOrDefault, so each pass matches its own role name.
                Dim JobRole As ImportJobRole = JobRoleList.Where(Function(x) DirectCast(x, ImportJobRole).JobRoleDsc = ThisJobRole).FirstOrDefault
                If JobRole IsNot Nothing Then
                    ' Every path through this loop either adds exactly one ID or returns False. As
                    ' a result, JobRolesIDList(0) and (1) line up with JobRole and SecondJobRole,
                    ' which CommitAsync relies on.
                    Me.JobRolesIDList.Add(JobRole.JobRoleID)
                Else
                    Dim JobRoleServerReply As ServerLKModelListReplyContext(Of LKJobRoleModel) = Await New JobRoleProxy().JobRoleLookupAsync($"JobRoleDsc='{ThisJobRole?.Replace("'", "''")}'")
                    If Not JobRoleServerReply.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & JobRoleServerReply.ErrorContext.Message)
                        Return False
                    End If

                    If JobRoleServerReply.ModelList.Count > 0 Then
                        Me.JobRolesIDList.Add(JobRoleServerReply.ModelList(0).ID)
                    Else
                        ' Blank role names also get a new ID and list entry here. The entry is not
                        ' committed, and CommitAsync does not read the ID.
                        Dim ThisNewJobRoleID As Guid = Guid.NewGuid
                        Me.JobRolesIDList.Add(ThisNewJobRoleID)
                        Dim JobRoleLinkModel As New ImportJobRole With {.JobRoleID = ThisNewJobRoleID,
                        .JobRoleDsc = ThisJobRole}
                        JobRoleList.Add(JobRoleLinkModel)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors from any of the three sections end up here with the exception message, and
            ' the partly filled lists stay in Parent.LinkModels.
            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Role names in CrossRefAsync order: JobRole first, SecondJobRole second.
    ''' </summary>
    Private JobRolesList As New List(Of String)
    ''' <summary>
    ''' Resolved role IDs, index-aligned with JobRolesList. CommitAsync reads indexes 0 and 1
    ''' directly.
    ''' </summary>
    Private JobRolesIDList As New List(Of Guid)

    Private Contacts As List(Of Array)

    ''' <summary>
    ''' Writes the shared school type, local authority and job role entries gathered by
    ''' CrossRefAsync, in that order. Each section has its own Try so an exception names the
    ''' section. The first failure returns False and skips the remaining sections, and records
    ''' already sent are not undone here. A key absent from LinkModels skips its section silently.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)

        Try
            Dim SchoolTypeList As List(Of IImportLinkedList) = Nothing
            ' Reads whatever CrossRefAsync has accumulated in Parent.LinkModels, including entries
            ' added by every row crossreffed with this Parent.
            If Parent.LinkModels.ContainsKey("SchoolType") = True Then
                SchoolTypeList = Parent.LinkModels("SchoolType")
                Using Proxy As New SchoolTypeProxy
                    ' Each section first reports its entry count with its name and a second
                    ' argument of 0, then reports once per entry with 0, -1 and an empty string.
                    ProgressAction(SchoolTypeList.Count, 0, "SchoolType")
                    For Each ThisSchoolType In SchoolTypeList
                        Dim ThisImportSchoolTypeModel As ImportSchoolType = ThisSchoolType
                        ProgressAction(0, -1, "")
                        ' The GUID minted in CrossRefAsync becomes the record's key, so the
                        ' SchoolTypeID already stored on rows points at this record once it is
                        ' saved.
                        Dim SchoolTypeModel As New Models.SchoolTypeModel With {.SchoolType = ThisImportSchoolTypeModel.SchoolTypeID, .SchoolTypeDsc = ThisImportSchoolTypeModel.SchoolTypeDsc}
                        SchoolTypeModel.Archive = False
                        Dim ServerReply As ServerReplyContext = Await Proxy.UpdateSchoolTypeModelAsync(SchoolTypeModel)
                        If Not ServerReply.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ' Reached on an exception from the proxy or from the cast to ImportSchoolType. Unlike
            ' the later sections, school types are sent even with an empty description.
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedSchoolType_Label", "Commit failed at School Type") & " " & ex.Message)
            Return False
        End Try

        Try
            Dim LocalAuthorityList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("LocalAuthority") = True Then
                LocalAuthorityList = Parent.LinkModels("LocalAuthority")
                Using Proxy As New LocalAuthorityProxy
                    ProgressAction(LocalAuthorityList.Count, 0, "LocalAuthority")
                    For Each ThisLocalAuthority In LocalAuthorityList
                        Dim ThisImportLocalAuthorityModel As ImportLocalAuthority = ThisLocalAuthority
                        ProgressAction(0, -1, "")
                        Dim LocalAuthorityModel As New Models.LocalAuthorityModel With {.LocalAuthority = ThisImportLocalAuthorityModel.LocalAuthorityID, .LocalAuthorityDsc = ThisImportLocalAuthorityModel.LocalAuthorityDsc}
                        LocalAuthorityModel.Archive = False
                        ' Skips the placeholder minted for rows with no local authority. In VB a
                        ' Nothing description also equals "", so it is skipped too.
                        If ThisImportLocalAuthorityModel.LocalAuthorityDsc = "" Then
                            'Do nothing
                        Else
                            Dim ServerReply As ServerReplyContext = Await Proxy.UpdateLocalAuthorityModelAsync(LocalAuthorityModel)
                            If Not ServerReply.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                                Return False
                            End If
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedLocalAuthority_Label", "Commit failed at Local Authority") & " " & ex.Message)
            Return False
        End Try

        Try
            Dim JobRoleList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("JobRole") = True Then
                JobRoleList = Parent.LinkModels("JobRole")
                Using Proxy As New JobRoleProxy
                    ProgressAction(JobRoleList.Count, 0, "JobRole")
                    For Each ThisJobRole In JobRoleList
                        Dim ThisImportJobRoleModel As ImportJobRole = ThisJobRole
                        ProgressAction(0, -1, "")
                        Dim JobRoleModel As New Models.JobRoleModel With {.JobRole = ThisImportJobRoleModel.JobRoleID, .JobRoleDsc = ThisImportJobRoleModel.JobRoleDsc}
                        JobRoleModel.Archive = False
                        ' Empty role names from CrossRefAsync are skipped the same way, so no
                        ' blank job role record is created.
                        If ThisImportJobRoleModel.JobRoleDsc = "" Then
                            'Do nothing
                        Else
                            Dim ServerReply As ServerReplyContext = Await Proxy.UpdateJobRoleModelAsync(JobRoleModel)
                            If Not ServerReply.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                                Return False
                            End If
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedJobRole_Label", "Commit failed at Job Role") & " " & ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Saves the row as up to five records in order: the organisation contact, the school, then for
    ''' each named person a contact and an association. Each save is separate, and a failure returns
    ''' False, leaving earlier records in place. New GUIDs are generated on each call.
    ''' </summary>
    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' Reverses ValidateAsync's quote doubling. For example "O''Neil" is saved as "O'Neil".
        If Me.ContactName IsNot Nothing AndAlso InStr(Me.ContactName, "''") <> 0 Then
            Me.ContactName = Me.ContactName.Replace("''", "'")
        End If

        ' The same GUID keys the organisation contact and the school, and it is the parent side of
        ' both associations.
        Me.SchoolContactID = Guid.NewGuid
        Dim SchoolContactModel As New Models.ContactModel With {.ContactID = Me.SchoolContactID, .ContactName = Me.ContactName, .Individual = False,
                .WorkEmail = Me.WorkEmail, .WebSiteURL = Me.WebsiteURL,
                .AddressLine1 = Me.AddressLine1, .AddressLine2 = Me.AddressLine2,
                .Town = Me.Town, .County = Me.County, .PostCode = Me.Postcode,
            .LandLine1 = Me.Landline1, .ContactCategory = VCContactCategoryEnum.School}
        SchoolContactModel.Archive = False
        Dim ServerReply As ServerReplyContext = Await New ContactProxy().UpdateContactModelAsync(SchoolContactModel)
        If Not ServerReply.Success Then
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
            Return False
        End If

        ' SchoolType takes the ID resolved in CrossRefAsync, which CommitDependencyRecordsAsync
        ' will have created if it was new.
        Dim SchoolModel As New Models.SchoolModel With {.SchoolID = Me.SchoolContactID, .DFENumber = Me.DFENumber,
                .BillingMethod = Me.BillingMethod,
                .SchoolType = Me.SchoolTypeID}
        ' ContactModel is cleared because the contact was saved separately above under the same
        ' ID.
        SchoolModel.Archive = False : SchoolModel.ContactModel = Nothing
        ' A blank or Nothing LocalAuthority leaves the property at its default instead of pointing
        ' at the uncommitted placeholder ID.
        If Me.LocalAuthority <> "" Then
            SchoolModel.LocalAuthority = Me.LocalAuthorityID
        End If
        ServerReply = Await New SchoolProxy().UpdateSchoolModelAsync(SchoolModel)
        If Not ServerReply.Success Then
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
            Return False
        End If

        ' Nothing also compares equal to "" here, so the person is created only when a first name
        ' is present.
        If Me.FirstName <> "" Then
            Me.ContactID = Guid.NewGuid
            Dim ContactModel As New Models.ContactModel With {.ContactID = Me.ContactID, .Individual = True,
                    .FirstName = Me.FirstName,
                    .LastName = Me.LastName, .Email = Me.Email,
                    .Mobile1 = Me.Mobile1, .ContactCategory = VCContactCategoryEnum.Parent}
            ContactModel.Archive = False
            ServerReply = Await New ContactProxy().UpdateContactModelAsync(ContactModel)
            If Not ServerReply.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                Return False
            End If
            Me.ContactAssociation = Guid.NewGuid
            ' ContactID is the school's contact and ChildContactID is the new person. This first
            ' person is flagged as the primary contact.
            Dim ContactAssociationModel As New Models.ContactAssociationModel With {.ContactAssociation = Me.ContactAssociation,
                    .ContactID = Me.SchoolContactID, .ChildContactID = Me.ContactID, .JobTitle = Me.JobTitle, .IsPrimaryContact = True, .PortalAccess = False}
            ' Reads index 0 filled by CrossRefAsync. Without a prior CrossRefAsync on this
            ' instance the list is empty and this throws.
            If Me.JobRole <> "" Then
                ContactAssociationModel.JobRole = Me.JobRolesIDList(0)
            End If
            ServerReply = Await New ContactAssociationProxy().UpdateContactAssociationModelAsync(ContactAssociationModel)
            If Not ServerReply.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                Return False
            End If


        End If

        ' The second person is handled independently of the first, so it can be saved even when
        ' FirstName is blank.
        If Me.SecondFirstName <> "" Then
            Me.SecondContactID = Guid.NewGuid
            Dim SecondContactModel As New Models.ContactModel With {.ContactID = Me.SecondContactID, .Individual = True,
                    .FirstName = Me.SecondFirstName,
                    .LastName = Me.SecondLastName, .Email = Me.SecondEmail,
                    .Mobile1 = Me.SecondMobile1, .ContactCategory = VCContactCategoryEnum.Parent}
            SecondContactModel.Archive = False
            ServerReply = Await New ContactProxy().UpdateContactModelAsync(SecondContactModel)
            If Not ServerReply.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                Return False
            End If
            Me.SecondContactAssociation = Guid.NewGuid
            ' Same link as the first person, but with IsPrimaryContact False.
            Dim SecondContactAssociationModel As New Models.ContactAssociationModel With {.ContactAssociation = Me.SecondContactAssociation, .ChildContactID = Me.SecondContactID,
                    .ContactID = Me.SchoolContactID, .JobTitle = Me.SecondJobTitle, .IsPrimaryContact = False, .PortalAccess = False}
            ' Reads index 1, which exists only because CrossRefAsync always queues both role
            ' names.
            If Me.SecondJobRole <> "" Then
                SecondContactAssociationModel.JobRole = Me.JobRolesIDList(1)
            End If
            ServerReply = Await New ContactAssociationProxy().UpdateContactAssociationModelAsync(SecondContactAssociationModel)
            If Not ServerReply.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ServerReply.ErrorContext.Message)
                Return False
            End If
        End If


        ' True only after every save that applied to this row has succeeded.
        Return True
    End Function

End Class
