' Maps one row of the organisation import workbook onto contact records through the import stages
' it overrides: ValidateAsync, CrossRefAsync, CommitDependencyRecordsAsync and CommitAsync. The
' string properties hold the row's cells, and their Import attributes declare which are mandatory,
' conditionally mandatory, or checked as phone numbers or emails. The Guid properties are filled
' in by the later stages. CrossRefAsync turns job role and business type descriptions into IDs. It
' looks first in the parent's shared LinkModels dictionary, then in the database, and otherwise
' mints a new GUID and queues a new row. CommitDependencyRecordsAsync saves those queued rows.
' CommitAsync then writes an organisation contact, one or two individuals and the associations
' linking them, using the job role IDs gathered during cross-ref.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The Class OrganisationWB Describes a row extracted from the Organisation Work Book, it queries the database where neccessary to 
''' to get values for Ids etc, also handles cross references and validation to the returned Models through the ImportModelBase
''' </summary>
Public Class OrganisationWB
    Inherits ImportModelBase

    Private _Individual As String
    ''' <summary>
    ''' Required, with allowed values Y and N. CommitAsync takes the organisation path only for the
    ''' exact value "N" and treats every other value as an individual.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="Y|N")>
    Public Property Individual As String
        Get
            Return _Individual
        End Get
        Set(value As String)
            _Individual = value
        End Set
    End Property

    Private _ContactName As String ' mandatory if not an individual
    ''' <summary>
    ''' Required only when Individual is N. ValidateAsync uses a blank value to skip its
    ''' duplicate-name lookup. On the individual path, a blank value makes CommitAsync derive the
    ''' organisation name from FirstName and LastName.
    ''' </summary>
    <Import(MandatoryConditionColumn:="Individual", MandatoryConditionValues:="N")>
    Public Property ContactName As String
        Get
            Return _ContactName
        End Get
        Set(value As String)
            _ContactName = value
        End Set
    End Property

    Private _Title As String 'mandatory for individual
    <Import(MandatoryConditionColumn:="Individual", MandatoryConditionValues:="Y")>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
        End Set
    End Property

    Private _FirstName As String 'mandatory for individual
    ''' <summary>
    ''' FirstName and LastName are required when Individual is Y. On that path they name the
    ''' individual contact and also build the derived organisation name and owner job title in
    ''' CommitAsync.
    ''' </summary>
    <Import(MandatoryConditionColumn:="Individual", MandatoryConditionValues:="Y")>
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    Private _LastName As String 'mandatory for individual
    <Import(MandatoryConditionColumn:="Individual", MandatoryConditionValues:="Y")>
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

    Private _OrganisationEmail As String
    ''' <summary>
    ''' Always required. CommitAsync writes it as the organisation's email on both paths, and on the
    ''' individual path also as the individual's email.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property OrganisationEmail As String
        Get
            Return _OrganisationEmail
        End Get
        Set(value As String)
            _OrganisationEmail = value
        End Set
    End Property

    Private _WebsiteURL As String
    ''' <summary>
    ''' Copied onto the organisation record's WebSiteURL on both commit paths.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property WebsiteURL As String
        Get
            Return _WebsiteURL
        End Get
        Set(value As String)
            _WebsiteURL = value
        End Set
    End Property

    Private _AddressLine1 As String
    ''' <summary>
    ''' The address fields are optional and go only onto the organisation record, on both commit
    ''' paths.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property AddressLine1 As String
        Get
            Return _AddressLine1
        End Get
        Set(value As String)
            _AddressLine1 = value
        End Set
    End Property

    Private _AddressLine2 As String
    <Import(Mandatory:=False)>
    Public Property AddressLine2 As String
        Get
            Return _AddressLine2
        End Get
        Set(value As String)
            _AddressLine2 = value
        End Set
    End Property

    Private _Town As String
    <Import(Mandatory:=False)>
    Public Property Town As String
        Get
            Return _Town
        End Get
        Set(value As String)
            _Town = value
        End Set
    End Property

    Private _County As String
    <Import(Mandatory:=False)>
    Public Property County As String
        Get
            Return _County
        End Get
        Set(value As String)
            _County = value
        End Set
    End Property

    Private _Postcode As String
    <Import(Mandatory:=False)>
    Public Property Postcode As String
        Get
            Return _Postcode
        End Get
        Set(value As String)
            _Postcode = value
        End Set
    End Property

    Private _Landline1 As String
    ''' <summary>
    ''' Checked as a telephone number when present, and written as the organisation's LandLine1 on
    ''' both commit paths.
    ''' </summary>
    <Import(Mandatory:=False, TelNo:=True)>
    Public Property Landline1 As String
        Get
            Return _Landline1
        End Get
        Set(value As String)
            _Landline1 = value
        End Set
    End Property

    Private _Mobile1 As String
    ''' <summary>
    ''' Read only on the individual path, where it goes onto both the organisation record and the
    ''' individual.
    ''' </summary>
    <Import(Mandatory:=False, TelNo:=True)>
    Public Property Mobile1 As String
        Get
            Return _Mobile1
        End Get
        Set(value As String)
            _Mobile1 = value
        End Set
    End Property

    Private _PrimaryTitle As String
    <Import(Mandatory:=False)>
    Public Property PrimaryTitle As String
        Get
            Return _PrimaryTitle
        End Get
        Set(value As String)
            _PrimaryTitle = value
        End Set
    End Property

    Private _PrimaryFirstName As String
    ''' <summary>
    ''' A non-blank primary first name is what makes CommitAsync create the primary individual on
    ''' the organisation path. PrimaryLastName alone does not trigger it.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property PrimaryFirstName As String
        Get
            Return _PrimaryFirstName
        End Get
        Set(value As String)
            _PrimaryFirstName = value
        End Set
    End Property

    Private _PrimaryLastName As String
    <Import(Mandatory:=False)>
    Public Property PrimaryLastName As String
        Get
            Return _PrimaryLastName
        End Get
        Set(value As String)
            _PrimaryLastName = value
        End Set
    End Property

    Private _Email As String
    ''' <summary>
    ''' Checked as an email address when present. It becomes the primary individual's email; the
    ''' organisation's email comes from OrganisationEmail instead.
    ''' </summary>
    <Import(Mandatory:=False, Email:=True)>
    Public Property Email As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property

    Private _PrimaryMobile1 As String
    ''' <summary>
    ''' Checked as a phone number and written as the primary individual's Mobile1.
    ''' </summary>
    <Import(Mandatory:=False, TelNo:=True)>
    Public Property PrimaryMobile1 As String
        Get
            Return _PrimaryMobile1
        End Get
        Set(value As String)
            _PrimaryMobile1 = value
        End Set
    End Property

    Private _JobTitle As String
    ''' <summary>
    ''' Copied onto the primary contact's association with the organisation, not onto the contact
    ''' record itself.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property JobTitle As String
        Get
            Return _JobTitle
        End Get
        Set(value As String)
            _JobTitle = value
        End Set
    End Property

    Private _JobRole As String
    ''' <summary>
    ''' Holds a description, not an ID. CrossRefAsync resolves it and stores the resulting GUID at
    ''' index 0 of JobRolesIDList, which CommitAsync reads when this value is non-blank.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property JobRole As String
        Get
            Return _JobRole
        End Get
        Set(value As String)
            _JobRole = value
        End Set
    End Property

    Private _Notes As String
    <Import(Mandatory:=False)>
    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            _Notes = value
        End Set
    End Property

    Private _SecondTitle As String
    Public Property SecondTitle As String
        Get
            Return _SecondTitle
        End Get
        Set(value As String)
            _SecondTitle = value
        End Set
    End Property

    Private _SecondFirstName As String
    ''' <summary>
    ''' As with the primary contact, only a non-blank second first name makes CommitAsync create the
    ''' second individual and its association.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property SecondFirstName As String
        Get
            Return _SecondFirstName
        End Get
        Set(value As String)
            _SecondFirstName = value
        End Set
    End Property

    Private _SecondLastName As String
    <Import(Mandatory:=False)>
    Public Property SecondLastName As String
        Get
            Return _SecondLastName
        End Get
        Set(value As String)
            _SecondLastName = value
        End Set
    End Property

    Private _SecondEmail As String
    ''' <summary>
    ''' Checked as an email address and written onto the second individual's contact record.
    ''' </summary>
    <Import(Mandatory:=False, Email:=True)>
    Public Property SecondEmail As String
        Get
            Return _SecondEmail
        End Get
        Set(value As String)
            _SecondEmail = value
        End Set
    End Property

    Private _SecondMobile1 As String
    <Import(Mandatory:=False, TelNo:=True)>
    Public Property SecondMobile1 As String
        Get
            Return _SecondMobile1
        End Get
        Set(value As String)
            _SecondMobile1 = value
        End Set
    End Property


    Private _SecondJobTitle As String
    ''' <summary>
    ''' Copied onto the second contact's association rather than onto the contact.
    ''' </summary>
    <Import(Mandatory:=False)>
    Public Property SecondJobTitle As String
        Get
            Return _SecondJobTitle
        End Get
        Set(value As String)
            _SecondJobTitle = value
        End Set
    End Property

    Private _SecondJobRole As String
    ''' <summary>
    ''' Carries no Import attribute, yet CrossRefAsync resolves it as the second entry of
    ''' JobRolesList, so its GUID lands at index 1 of JobRolesIDList.
    ''' </summary>
    Public Property SecondJobRole As String
        Get
            Return _SecondJobRole
        End Get
        Set(value As String)
            _SecondJobRole = value
        End Set
    End Property

    Private _SecondNotes As String
    <Import(Mandatory:=False)>
    Public Property SecondNotes As String
        Get
            Return _SecondNotes
        End Get
        Set(value As String)
            _SecondNotes = value
        End Set
    End Property

    Private _Tags As String
    ''' <summary>
    ''' Tags the organisation contact on both paths. On the individual path it also tags the
    ''' individual's association.
    ''' </summary>
    Public Property Tags As String
        Get
            Return _Tags
        End Get
        Set(value As String)
            _Tags = value
        End Set
    End Property

    Private _IndividualTags As String
    ''' <summary>
    ''' Used only on the individual path, as tags on the individual's own contact record.
    ''' </summary>
    Public Property IndividualTags As String
        Get
            Return _IndividualTags
        End Get
        Set(value As String)
            _IndividualTags = value
        End Set
    End Property

    Private _OrganisationTags As String
    ''' <summary>
    ''' On the organisation path, these tags go onto the primary contact's association with the
    ''' organisation.
    ''' </summary>
    Public Property OrganisationTags As String
        Get
            Return _OrganisationTags
        End Get
        Set(value As String)
            _OrganisationTags = value
        End Set
    End Property

    Private _PersonalTags As String
    ''' <summary>
    ''' On the organisation path, these tags go onto the primary individual's own contact record.
    ''' </summary>
    Public Property PersonalTags As String
        Get
            Return _PersonalTags
        End Get
        Set(value As String)
            _PersonalTags = value
        End Set
    End Property

    Private _SecondOrganisationTags As String
    ''' <summary>
    ''' Tags for the second contact's association with the organisation.
    ''' </summary>
    Public Property SecondOrganisationTags As String
        Get
            Return _SecondOrganisationTags
        End Get
        Set(value As String)
            _SecondOrganisationTags = value
        End Set
    End Property

    Private _SecondPersonalTags As String
    ''' <summary>
    ''' Tags for the second individual's own contact record.
    ''' </summary>
    Public Property SecondPersonalTags As String
        Get
            Return _SecondPersonalTags
        End Get
        Set(value As String)
            _SecondPersonalTags = value
        End Set
    End Property

    Private _BusinessType As String
    ''' <summary>
    ''' Mandatory description that CrossRefAsync turns into BusinessTypeID by exact text match:
    ''' first among rows already queued by the import, then in the database. Only the organisation
    ''' path of CommitAsync writes the ID onto the contact.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property BusinessType As String
        Get
            Return _BusinessType
        End Get
        Set(value As String)
            _BusinessType = value
        End Set
    End Property

    Private _ContactID As Guid
    ''' <summary>
    ''' Set by CommitAsync to a new GUID for the primary individual on the organisation path, or for
    ''' the sole individual on the individual path.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ContactID As Guid
        Get
            Return _ContactID
        End Get
        Set(value As Guid)
            _ContactID = value
        End Set
    End Property

    Private _OrganisationContactID As Guid
    ''' <summary>
    ''' Set to a fresh GUID at the start of either commit path. Every association written afterwards
    ''' uses it as its parent ContactID.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property OrganisationContactID As Guid
        Get
            Return _OrganisationContactID
        End Get
        Set(value As Guid)
            _OrganisationContactID = value
        End Set
    End Property

    Private _SecondContactID As Guid
    ''' <summary>
    ''' Assigned only when CommitAsync creates a second individual.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property SecondContactID As Guid
        Get
            Return _SecondContactID
        End Get
        Set(value As Guid)
            _SecondContactID = value
        End Set
    End Property

    Private _ContactAssociation As Guid
    ''' <summary>
    ''' GUID of the association between ContactID and OrganisationContactID, generated just before
    ''' that association is saved.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ContactAssociation As Guid
        Get
            Return _ContactAssociation
        End Get
        Set(value As Guid)
            _ContactAssociation = value
        End Set
    End Property

    Private _SecondContactAssociation As Guid

    ''' <summary>
    ''' GUID of the association between SecondContactID and the organisation, generated only when
    ''' the second individual is created.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property SecondContactAssociation As Guid
        Get
            Return _SecondContactAssociation
        End Get
        Set(value As Guid)
            _SecondContactAssociation = value
        End Set
    End Property


    Private _JobRoleID As Guid
    <Import(InternalColumn:=True)>
    Public Property JobRoleID As Guid
        Get
            Return _JobRoleID
        End Get
        Set(value As Guid)
            _JobRoleID = value
        End Set
    End Property

    Private _SecondJobRoleID As Guid
    <Import(InternalColumn:=True)>
    Public Property SecondJobRoleID As Guid
        Get
            Return _SecondJobRoleID
        End Get
        Set(value As Guid)
            _SecondJobRoleID = value
        End Set
    End Property

    Private _BusinessTypeID As Guid
    ''' <summary>
    ''' Starts as Guid.Empty. CrossRefAsync sets it from a queued row, from the first database
    ''' match, or to a new GUID. Its test against Nothing is how it tells that the database returned
    ''' no match.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property BusinessTypeID As Guid
        Get
            Return _BusinessTypeID
        End Get
        Set(value As Guid)
            _BusinessTypeID = value
        End Set
    End Property

    ''' <summary>
    ''' Job role descriptions in the order CrossRefAsync appends them: JobRole first, SecondJobRole
    ''' second, blank values included.
    ''' </summary>
    Private JobRolesList As New List(Of String) 'placeholder for descriptions
    ''' <summary>
    ''' One GUID per entry of JobRolesList, in the same order, so index 0 belongs to JobRole and
    ''' index 1 to SecondJobRole. CommitAsync reads them by those positions.
    ''' </summary>
    Private JobRolesIDList As New List(Of Guid) 'placeholder for anyew GUIDs


    ' Any validation done here  - to check  either against other values in this or other import models and the db
    ' these are run against the Required fields marked in the Impport Array
    ' return value confirms validity and gets used to update import pass or fail 


    ''' <summary>
    ''' Validates the model using asynchronous calls
    ''' </summary>
    ''' <param name="ErrorAction"></param>
    ''' <returns></returns>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        ' A blank ContactName skips the duplicate-name lookup, and the row passes validation
        ' without a database call.
        If Me.ContactName = "" Then Return True 'its an individual so cross ref done later


        ' Single quotes in the name are doubled so the value stays inside the quoted filter
        ' literal: a name A'B produces the filter ContactName='A''B'.
        Dim ContactReply As ServerLKModelListReplyContext(Of LKContactModel) = Await (New DataProxy.ContactProxy).ContactLookupAsync($"ContactName='{Replace(Me.ContactName, "'", "''")}'")
        If Not ContactReply.Success Then
            ' A failed lookup is reported with code 1 and makes validation fail.
            ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & ContactReply.ErrorContext.Message)
            Return False
        Else
            ' A contact with the same name is only reported, with code 0. Validation still returns
            ' True, and CommitAsync will still create a new organisation contact for this row.
            If ContactReply.ModelList.Count > 0 Then
                ErrorAction(0, XperiosLanguage.GetLanguageString("ExistingContactFor_Label", "There Is already a contact record for") & " " & Me.ContactName)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cross refs the model for relationships, in this case business type and job role(s) using Asynch calls
    ''' </summary>
    ''' <param name="Parent"></param>
    ''' <param name="ErrorAction"></param>
    ''' <returns></returns>
    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' Both names are appended before anything else, blanks included, so their positions in
        ' JobRolesList match the positions of the GUIDs the loop below adds to JobRolesIDList.
        JobRolesList.Add(Me.JobRole) 'add the names to our GUID list placeholder.
        JobRolesList.Add(Me.SecondJobRole)

        ' The base class cross-ref runs first. If it fails, no job role or business type work is
        ' done and the row fails.
        If Not Await MyBase.CrossRefAsync(Parent, ErrorAction) Then Return False

        Try
            Dim JobRoleList As List(Of IImportLinkedList) = Nothing
            ' LinkModels belongs to the parent view model and is shared by every row of the
            ' import. A job role or business type queued by one row is therefore found by later
            ' rows instead of being created again.
            If Parent.LinkModels.ContainsKey("JobRole") Then
                JobRoleList = Parent.LinkModels.Item("JobRole")
            Else
                JobRoleList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("JobRole", JobRoleList)
            End If

            Dim BusinessTypeList As List(Of IImportLinkedList) = Nothing
            ' The same shared-list lookup or creation, for business types.
            If Parent.LinkModels.ContainsKey("BusinessType") Then
                BusinessTypeList = Parent.LinkModels.Item("BusinessType")
            Else
                BusinessTypeList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("BusinessType", BusinessTypeList)
            End If

            ' Each description is resolved in turn against the shared queued list, then the
            ' database, then a new GUID. For example, take two rows naming a role absent from the
            ' database. The first row queues an ImportJobRole with new GUID G; the second finds it
            ' in the list and reuses G, so only one role record is saved.
            For Each TempJobRole As String In JobRolesList
                ' Matching is an exact string comparison of the description. Every entry under
                ' JobRole is cast to ImportJobRole, so an entry of another type throws and is
                ' reported by the Catch below.
                Dim JobRoleLinkData As ImportJobRole = JobRoleList.Where(Function(x) CType(x, ImportJobRole).JobRoleDsc = TempJobRole).FirstOrDefault 'cast the workbook down to get the job role
                If JobRoleLinkData Is Nothing Then 'if we didnt find the job role in the list, see if its in the database
                    ' Reached only when no earlier row has queued this description. Quotes are
                    ' doubled as in ValidateAsync.
                    Dim JobRoleReply As ServerLKModelListReplyContext(Of LKJobRoleModel) = Await (New DataProxy.JobRoleProxy).JobRoleLookupAsync($"JobRoleDsc='{Replace(TempJobRole, "'", "''")}'")
                    If Not JobRoleReply.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & JobRoleReply.ErrorContext.Message)
                        Return False
                    Else
                        If JobRoleReply.ModelList.Count > 0 Then 'see if there is a value in the database, if so use it
                            ' A database match uses the first returned ID and is not queued, since
                            ' that record already exists.
                            JobRolesIDList.Add(JobRoleReply.ModelList.Item(0).ID)
                        Else 'add a new row for commiting at the end of the validation phase.
                            ' Found nowhere: the new GUID goes straight into this row's ID list,
                            ' and the queued row is saved later by CommitDependencyRecordsAsync.
                            Dim NewJobRoleGuid As Guid = Guid.NewGuid
                            JobRolesIDList.Add(NewJobRoleGuid)
                            Dim NewJobRoleRow As New ImportJobRole With {
                                    .JobRoleID = NewJobRoleGuid,
                                    .JobRoleDsc = TempJobRole}
                            JobRoleList.Add(NewJobRoleRow)
                        End If
                    End If
                Else
                    JobRolesIDList.Add(JobRoleLinkData.JobRoleID)
                End If
            Next


            ' Business type resolution follows the same order as job roles, but for a single
            ' description, with the result kept in BusinessTypeID.
            Dim BusinessTypeLinkData As ImportBusinessType = BusinessTypeList.Where(Function(x) CType(x, ImportBusinessType).BusinessTypeDsc = Me.BusinessType).FirstOrDefault 'cast the workbook down to get the BusinessType

            If BusinessTypeLinkData Is Nothing Then 'if it doesnt exist is workbook look in database  - only matchin on description
                Dim BusinessTypeReply As ServerLKModelListReplyContext(Of LKBusinessTypeModel) = Await (New DataProxy.BusinessTypeProxy).BusinessTypeLookupAsync($"BusinessTypeDsc='{Replace(Me.BusinessType, "'", "''")}'")
                If Not BusinessTypeReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CRFailedBusiness_Label", "Cross ref failed at business type") & " " & BusinessTypeReply.ErrorContext.Message)
                    Return False
                Else
                    If BusinessTypeReply.ModelList.Count > 0 Then
                        ' The first database match supplies the ID, read from its BusinessType
                        ' property.
                        Me.BusinessTypeID = BusinessTypeReply.ModelList.Item(0).BusinessType
                    End If
                End If

                ' Comparing a Guid with Nothing tests for Guid.Empty, meaning the lookup returned
                ' no rows. A new GUID is then minted and a row queued under BusinessType for
                ' CommitDependencyRecordsAsync.
                If Me.BusinessTypeID = Nothing Then
                    Me.BusinessTypeID = Guid.NewGuid
                    Dim NewBusinessTypeRow As New ImportBusinessType With {
                            .BusinessTypeID = Me.BusinessTypeID,
                            .BusinessTypeDsc = Me.BusinessType}
                    BusinessTypeList.Add(NewBusinessTypeRow)
                End If
            Else
                Me.BusinessTypeID = BusinessTypeLinkData.BusinessTypeID 'If the row gets cross refed then get the correct business type GUID and use it for saving below
            End If
        Catch ex As Exception
            ' Any exception from the lookups or casts is reported as a cross-ref failure and the
            ' row fails.
            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Commits the model used to validate any other cross refs, in this case JobRole and Business Type) using Asynch calls
    ''' </summary>
    ''' <param name="Parent">The Parent ViewModel</param>
    ''' <param name="ProgressAction">Progress Action, used for updating the UI</param> 
    ''' <param name="ErrorAction">Error Action, used for updating the UI</param> 
    ''' <returns></returns>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)

        Try
            ' Saves the queued job roles, then the queued business types, under the GUIDs
            ' CrossRefAsync assigned. The IDs rows hold in JobRolesIDList and BusinessTypeID
            ' therefore match saved records.
            Dim JobRoleList As List(Of IImportLinkedList) = Nothing
            ' If no row ever created the JobRole list, there is nothing to save and this section
            ' is skipped.
            If Parent.LinkModels.ContainsKey("JobRole") Then
                JobRoleList = Parent.LinkModels.Item("JobRole")
                ' One proxy serves the whole loop and is disposed when the Using block ends.
                Using JobRoleProxy As New DataProxy.JobRoleProxy
                    ' The progress callback first receives the row count and a section label, then
                    ' one call per row processed.
                    ProgressAction(JobRoleList.Count, 0, "JobRole")

                    For Each TempJobRoleLinkModel As ImportJobRole In JobRoleList
                        ProgressAction(0, -1, "")
                        Dim NewJobRoleModel As New JobRoleModel With {
                            .JobRole = TempJobRoleLinkModel.JobRoleID,
                            .JobRoleDsc = TempJobRoleLinkModel.JobRoleDsc,
                            .Archive = False
                        }
                        ' Rows with a blank description are skipped. Such rows can occur because
                        ' CrossRefAsync resolves blank JobRole or SecondJobRole values like any
                        ' other description.
                        If TempJobRoleLinkModel.JobRoleDsc = "" Then Continue For

                        ' The first failed save stops the method with False. Rows saved before it
                        ' stay saved, and business types are not attempted.
                        Dim ContactUpdateReply As ServerReplyContext = Await JobRoleProxy.UpdateJobRoleModelAsync(NewJobRoleModel)
                        If Not (ContactUpdateReply.Success) Then

                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                            Return False
                        End If

                    Next
                End Using
            End If

        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedJobRole_Label", "Commit failed at Job Role") & " " & ex.Message)
            Return False
        End Try

        Try
            Dim BusinessTypeList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("BusinessType") Then
                BusinessTypeList = Parent.LinkModels.Item("BusinessType")
                Using BusinessTypeProxy As New DataProxy.BusinessTypeProxy
                    ' Same pattern as job roles, but with no blank-description check, so every
                    ' queued business type row is sent for saving.
                    ProgressAction(BusinessTypeList.Count, 0, "Business Type")
                    For Each BusinessTypeLinkModel As ImportBusinessType In BusinessTypeList
                        ProgressAction(0, -1, "")
                        Dim NewBusinessTypeModel As New BusinessTypeModel With {
                            .BusinessType = BusinessTypeLinkModel.BusinessTypeID,
                            .BusinessTypeDsc = BusinessTypeLinkModel.BusinessTypeDsc
                        }

                        ' A failed save reports the server message and returns False, stopping at
                        ' that row.
                        Dim ContactUpdateReply As ServerReplyContext = Await BusinessTypeProxy.UpdateBusinessTypeModelAsync(NewBusinessTypeModel)
                        If Not (ContactUpdateReply.Success) Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedBusiness_Label", "Commit failed at Business type") & " " & ContactUpdateReply.ErrorContext.Message)
                            Return False
                        End If

                    Next
                End Using
            End If

        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedBusiness_Label", "Commit failed at Business type") & " " & ex.Message)
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Commits the model, usually a single table, in this case Contact and Contact Association) using Asynch calls
    ''' </summary>
    ''' <param name="Parent">The Parent ViewModel</param>
    ''' <param name="ErrorAction">Error Action, used for updating the UI</param> 
    ''' <returns></returns>
    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        Dim NewContactModel As ContactModel
        Dim ContactUpdateReply As ServerReplyContext

        Try
            ' Each path saves the organisation contact first, then the individuals, then the
            ' associations, because each association refers to both contact IDs. Every call
            ' generates fresh GUIDs. A failure part-way returns False, and the records already
            ' saved remain.
            If Me.Individual = "N" Then 'organisation so add a new organisation
                Me.OrganisationContactID = Guid.NewGuid
                ' The organisation record takes its name from ContactName and its business type
                ' from the ID CrossRefAsync resolved.
                NewContactModel = New ContactModel With {
                            .ContactID = Me.OrganisationContactID,
                            .ContactName = Me.ContactName,
                            .Individual = False,
                            .BusinessType = Me.BusinessTypeID,
                            .Email = Me.OrganisationEmail,
                            .WebSiteURL = Me.WebsiteURL,
                            .AddressLine1 = Me.AddressLine1,
                            .AddressLine2 = Me.AddressLine2,
                            .Town = Me.Town,
                            .County = Me.County,
                            .PostCode = Me.Postcode,
                            .LandLine1 = Me.Landline1,
                            .Tags = Me.Tags
                    }

                ContactUpdateReply = Await (New DataProxy.ContactProxy).UpdateContactModelAsync(NewContactModel)

                If Not ContactUpdateReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                    Return False
                End If


                ' The primary individual and its association are created only when
                ' PrimaryFirstName is non-blank.
                If Me.PrimaryFirstName <> "" Then 'add the primary contact as an individual
                    Me.ContactID = Guid.NewGuid
                    Dim NewPrimaryContactModel As New ContactModel With {
                                .ContactID = Me.ContactID,
                                .Individual = True,
                                .FirstName = Me.PrimaryFirstName,
                                .LastName = Me.PrimaryLastName,
                                .Email = Me.Email,
                                .Mobile1 = Me.PrimaryMobile1,
                                .Tags = Me.PersonalTags
                    }

                    ContactUpdateReply = Await (New DataProxy.ContactProxy).UpdateContactModelAsync(NewPrimaryContactModel)

                    If Not ContactUpdateReply.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                        Return False
                    End If

                    ' The association is built only after both contacts have been saved, so its
                    ' ContactID and ChildContactID refer to saved records.
                    Me.ContactAssociation = Guid.NewGuid 'create an association for the individual to the organisation 

                    ' ContactID is the organisation and ChildContactID the individual. This
                    ' association is flagged as the primary contact, without portal access.
                    Dim NewPrimaryContactAssociationModel As New ContactAssociationModel With {
                                .ContactAssociation = Me.ContactAssociation,
                                .ContactID = Me.OrganisationContactID,
                                .ChildContactID = Me.ContactID,
                                .JobTitle = Me.JobTitle,
                                .IsPrimaryContact = True,
                                .PortalAccess = False,
                                .Tags = Me.OrganisationTags
                    }

                    ' Index 0 holds the GUID resolved from JobRole, because CrossRefAsync appends
                    ' JobRole first. A blank role leaves the association without a job role.
                    If Me.JobRole <> "" Then 'Only add a Job Role if it was passed 
                        NewPrimaryContactAssociationModel.JobRole = Me.JobRolesIDList.Item(0)
                    End If


                    ContactUpdateReply = Await (New DataProxy.ContactAssociationProxy).UpdateContactAssociationModelAsync(NewPrimaryContactAssociationModel)

                    If Not ContactUpdateReply.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                        Return False
                    End If

                End If
                ' This check is independent of the primary contact, so a second individual is
                ' added even when PrimaryFirstName is blank.
                If Me.SecondFirstName <> "" Then 'add a secondary contact but only if there is a first name

                    Me.SecondContactID = Guid.NewGuid
                    Dim SecondContactModel As New ContactModel With {
                            .ContactID = Me.SecondContactID,
                            .Individual = True,
                            .FirstName = Me.SecondFirstName,
                            .LastName = Me.SecondLastName,
                            .Email = Me.SecondEmail,
                            .Mobile1 = Me.SecondMobile1,
                            .Tags = Me.SecondPersonalTags
                    }

                    ContactUpdateReply = Await (New DataProxy.ContactProxy).UpdateContactModelAsync(SecondContactModel)

                    If Not ContactUpdateReply.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                        Return False
                    End If

                    Me.SecondContactAssociation = Guid.NewGuid 'create an association for the individual to the organisation 

                    ' Same shape as the primary association, except IsPrimaryContact is False and
                    ' the second contact's title and tags are used.
                    Dim SecondContactModelAssociationModel As New ContactAssociationModel With {
                                .ContactAssociation = Me.SecondContactAssociation,
                                .ChildContactID = Me.SecondContactID,
                                .ContactID = Me.OrganisationContactID,
                                .JobTitle = Me.SecondJobTitle,
                                .IsPrimaryContact = False,
                                .PortalAccess = False,
                                .Tags = Me.SecondOrganisationTags
                    }


                    If Me.SecondJobRole <> "" Then 'Only add a Job Role if it was passed 
                        ' Reading index 1 requires CrossRefAsync to have run for this row, so that
                        ' both entries exist in JobRolesIDList.
                        SecondContactModelAssociationModel.JobRole = Me.JobRolesIDList.Item(1) 'the second job role is always the second entry
                    End If


                    ContactUpdateReply = Await (New DataProxy.ContactAssociationProxy).UpdateContactAssociationModelAsync(SecondContactModelAssociationModel)

                    If Not ContactUpdateReply.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                        Return False
                    End If
                End If

            Else
                'this an individual so add the contact record and association record
                'first add an organisation record

                Me.OrganisationContactID = Guid.NewGuid
                ' The individual path still creates an organisation record, without a business
                ' type, to carry the row's email, address, phone and tags.
                NewContactModel = New ContactModel With {
                            .ContactID = Me.OrganisationContactID,
                            .Individual = False,
                            .Email = Me.OrganisationEmail,
                            .WebSiteURL = Me.WebsiteURL,
                            .AddressLine1 = Me.AddressLine1,
                            .AddressLine2 = Me.AddressLine2,
                            .Town = Me.Town,
                            .County = Me.County,
                            .PostCode = Me.Postcode,
                            .LandLine1 = Me.Landline1,
                            .Mobile1 = Me.Mobile1,
                            .Tags = Me.Tags
                    }
                ' A blank ContactName makes the name derived: first name F and last name L give "F
                ' L's Music Service".
                If Me.ContactName <> "" Then
                    NewContactModel.ContactName = Me.ContactName
                Else
                    NewContactModel.ContactName = Me.FirstName & " " & Me.LastName & "'s Music Service"
                End If

                ContactUpdateReply = Await (New DataProxy.ContactProxy).UpdateContactModelAsync(NewContactModel)

                If Not ContactUpdateReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                    Return False
                End If

                'now add the individual


                Me.ContactID = Guid.NewGuid
                ' The individual reuses OrganisationEmail and Mobile1, so it carries the same
                ' email and mobile as the organisation record.
                Dim NewIndividualModel As New ContactModel With {
                            .ContactID = Me.ContactID,
                            .Individual = True,
                            .FirstName = Me.FirstName,
                            .LastName = Me.LastName,
                            .Email = Me.OrganisationEmail,
                            .Mobile1 = Me.Mobile1,
                            .Tags = Me.IndividualTags
                    }

                ContactUpdateReply = Await (New DataProxy.ContactProxy).UpdateContactModelAsync(NewIndividualModel)

                If Not ContactUpdateReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                    Return False
                End If

                Me.ContactAssociation = Guid.NewGuid 'create an association for the individual to the organisation 
                ' The job title is derived from the same names, e.g. "Owner of F L's Music
                ' Service". The association is marked primary and takes the row's Tags.
                Dim NewAssociationModel As New ContactAssociationModel With {
                        .ContactAssociation = Me.ContactAssociation,
                        .ContactID = Me.OrganisationContactID,
                        .ChildContactID = Me.ContactID,
                        .JobTitle = "Owner of " & Me.FirstName & " " & Me.LastName & "'s Music Service",
                        .IsPrimaryContact = True,
                        .PortalAccess = False,
                        .Tags = Me.Tags
                }
                ContactUpdateReply = Await (New DataProxy.ContactAssociationProxy).UpdateContactAssociationModelAsync(NewAssociationModel)

                If Not ContactUpdateReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ContactUpdateReply.ErrorContext.Message)
                    Return False
                End If

            End If
        Catch ex As Exception
            ' Any exception during the saves is reported as a commit failure. Records saved before
            ' it remain in place.
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " " & ex.Message)
            Return False
        End Try


        Return True
    End Function

End Class
