' Exposes read-only display values for two records related to a tuition applicant: the booker's
' contact details, read through Booker_BookerLK, and the service type, resolved through
' ServiceType_ServiceTypeLK from a lookup list. Each field follows the same triple: a value
' getter, a _Label getter and a _Visible getter. The value getter returns a fixed literal in
' design mode and otherwise reads the related object with null propagation. The _Label getter asks
' the UserGetLabelDsc hook first and falls back to EnsembleViewModel.GetTextString, while the
' _Visible getter asks UserCodeCheckVisibility first and falls back to a rule on ViewMode and
' whether the value is empty. ServiceType_ServiceTypeLK is the only writable member: its getter
' caches the resolved lookup until ServiceType changes, and its setter copies the chosen ID into
' ServiceType and flags a modification.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Relationships "

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Hide and Show from the UserCodeCheckVisibility hook win outright, and any result outside the
    ''' three handled values hides the field. On NotHandled the field shows in every mode except
    ''' View, where it appears only when Booker_ContactCategory is non-zero. For example, in View
    ''' mode a category of 0 hides it, while a category of 3, or any non-View mode, shows it.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_ContactCategory <> 0
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when Booker_BookerLK is Nothing, because the ?. operator short-circuits, so
    ''' callers and the _Visible rule below must cope with a null title.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property Booker_Title As String
        Get
            ' In design mode the getter returns this fixed literal and never touches
            ' Booker_BookerLK.
            If Bootstrapper.isDesignMode Then : Return "(Title Value)" : End If
            Return Booker_BookerLK?.Title
        End Get
    End Property
    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc is given the prefixed property name, while the fallback
            ' GetTextString call is keyed by the bare column name with the English caption as
            ' default text. The hook can therefore override this one label, but the default text
            ' is whatever that shared key resolves to.
            If Not UserGetLabelDsc("Booker_Title", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Title", "Title")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' VB string comparison treats Nothing as equal to "", so a missing booker and a null title
    ''' both count as empty. In View mode the field is hidden in those cases and shown once the
    ''' title holds something like "Dr"; in any other mode it is always shown.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_Title <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(FirstName Value)" : End If
            Return Booker_BookerLK?.FirstName
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "FirstName" without the Booker_ prefix, so it is the same key any other
    ''' property passing "FirstName" would use. Only UserGetLabelDsc sees the distinct name
    ''' Booker_FirstName.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_FirstName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_FirstName <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(LastName Value)" : End If
            Return Booker_BookerLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_LastName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_LastName <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each address part is projected separately, and each _Visible rule checks only its own part.
    ''' In View mode, a booker with AddressLine1 set and AddressLine2 empty shows the first line and
    ''' hides the second.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(AddressLine1 Value)" : End If
            Return Booker_BookerLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_AddressLine1", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_AddressLine1 <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(AddressLine2 Value)" : End If
            Return Booker_BookerLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_AddressLine2", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_AddressLine2 <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)> _
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(Town Value)" : End If
            Return Booker_BookerLK?.Town
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_Town", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Town", "Town")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_Town <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)> _
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(County Value)" : End If
            Return Booker_BookerLK?.County
        End Get
    End Property
    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_County", strLabel) Then strLabel = EnsembleViewModel.GetTextString("County", "County")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_County <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter neither trims nor validates the post code; it returns whatever the booker record
    ''' holds, or Nothing without a booker.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(PostCode Value)" : End If
            Return Booker_BookerLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_PostCode", strLabel) Then strLabel = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_PostCode <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The email is returned as stored and is not checked against Booker_BlockAllCommunication,
    ''' which is exposed separately further down.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(Email Value)" : End If
            Return Booker_BookerLK?.Email
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_Email", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Email", "Email")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_Email <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 and LandLine1 below follow the same pattern; each _Visible rule hides its number in
    ''' View mode only when that number is Nothing or "".
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(Mobile1 Value)" : End If
            Return Booker_BookerLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_Mobile1", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_Mobile1 <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(LandLine1 Value)" : End If
            Return Booker_BookerLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_LandLine1", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_LandLine1 <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a nullable Guid, so a missing booker yields Nothing. That is why the matching
    ''' _Visible rule tests IsNot Nothing instead of comparing with "".
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then : Return New Guid("00000000-0000-0000-0000-000000000000") : End If
            Return Booker_BookerLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_ZendevioContactID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    ' In View mode the ID is shown only when a booker exists and carries a value;
                    ' a Guid? that is Nothing hides it.
                    Return ViewMode <> ViewModeEnum.View OrElse Booker_ZendevioContactID IsNot Nothing
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property is a non-nullable Boolean, and If(..., False) turns a missing booker into
    ''' False, so an applicant with no booker reads as not blocked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False, so design mode shows the
            ' unchecked state.
            If Bootstrapper.isDesignMode Then : Return Nothing : End If
            Return If(Booker_BookerLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", strLabel) Then strLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            ' A Boolean has no empty test, so NotHandled shows this flag in every mode, including
            ' View with a False value.
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute maps this to tblBooker rather than tblContact as in the fields above, yet it
    ''' is still read through Booker_BookerLK. A missing booker reads as not archived.
    ''' </summary>
    <VSEditor("tblBooker", "Archive")> _
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then : Return Nothing : End If
            Return If(Booker_BookerLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Booker_Archive", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            ' The flag is always visible unless the hook returns Hide or a value outside the three
            ' handled ones.
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter resolves the service type lookup for this record's ServiceType ID. First, when
    ''' the parent collection belongs to a record card whose runtime type is exactly
    ''' ServiceTypeViewModel (a subclass fails the Is test), that card's own LKServiceTypeViewModel
    ''' is returned and the cache is left untouched. Otherwise it returns Nothing when the list it
    ''' would search is missing: the parent collection's ServiceTypeLK if there is a parent
    ''' collection, else this instance's own ServiceTypeLK.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(ServiceTypeViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            ' The cached entry is reused while its ID still equals ServiceType; once ServiceType
            ' changes, the next read rescans the list and caches the first entry with a matching
            ' ID. For example, with ServiceType 7 and a cache holding ID 5, the loop walks the
            ' list until it reaches the entry with ID 7, stores it and stops.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                ' When the record has a parent collection, only the collection's list is searched,
                ' and the instance's own ServiceTypeLK is ignored.
                If ParentCollection IsNot Nothing Then
                    For Each x In ParentCollection.ServiceTypeLK
                        If x.ID = ServiceType Then m_ServiceType_ServiceTypeLK = x : Exit For
                    Next
                Else
                    For Each x In ServiceTypeLK
                        If x.ID = ServiceType Then m_ServiceType_ServiceTypeLK = x : Exit For
                    Next
                End If
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' The value is stored before the ID comparison, so assigning Nothing clears the cache
            ' but leaves ServiceType unchanged. The next get then searches for that same ID again.
            m_ServiceType_ServiceTypeLK = value
            ' ServiceType and the modified flag change only when the new entry's ID differs.
            ' Re-selecting the current type, such as ID 7 when ServiceType is already 7, marks
            ' nothing as modified.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso Me.ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                Me.ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached record flags its ParentCollection as modified; a detached record
                ' flags itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' This goes through the ServiceType_ServiceTypeLK getter, so a read may trigger the lookup
    ''' scan, and it returns Nothing when no entry resolves.
    ''' </summary>
    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(DisplayName)" : End If
            Return ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Like every ServiceType_ projection below, this re-runs the resolution in
    ''' ServiceType_ServiceTypeLK on each read. The cache keeps repeat reads to an ID comparison
    ''' while ServiceType is unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)> _
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(ServiceTypeDsc Value)" : End If
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    ' A null description from an unresolved lookup compares equal to "" here, so
                    ' in View mode an unresolved service type hides this field.
                    Return ViewMode <> ViewModeEnum.View OrElse ServiceType_ServiceTypeDsc <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category is a Byte, and If(..., CByte(0)) turns a missing lookup into 0. In design mode
    ''' CentreDirectTuition is returned, so the formatted text there reads "Centre Direct Tuition".
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")> _
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.isDesignMode Then : Return ServiceTypeCategoryEnum.CentreDirectTuition : End If
            Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim strReturn As String = ""
            ' The UserGetFormattedValue hook gets first say, and only when it returns False is the
            ' category mapped to a fixed caption. Some captions differ from the enum names:
            ' Membership shows as "Group Membership" and Exam as "Exams Sessions". Any value
            ' matching none of the listed members gives an empty string.
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", strReturn) Then
                Select Case ServiceType_ServiceTypeCategory
                    Case ServiceTypeCategoryEnum.CentreDirectTuition : strReturn = "Centre Direct Tuition"
                    Case ServiceTypeCategoryEnum.IndirectTuition : strReturn = "Indirect Tuition"
                    Case ServiceTypeCategoryEnum.Event : strReturn = "Event"
                    Case ServiceTypeCategoryEnum.SchoolDirectTuition : strReturn = "School Direct Tuition"
                    Case ServiceTypeCategoryEnum.Membership : strReturn = "Group Membership"
                    Case ServiceTypeCategoryEnum.Audition : strReturn = "Audition"
                    Case ServiceTypeCategoryEnum.Hire : strReturn = "Hire"
                    Case ServiceTypeCategoryEnum.Exam : strReturn = "Exams Sessions"
                    Case ServiceTypeCategoryEnum.Pupil1to1Tuition : strReturn = "Pupil 1 to 1 Tuition"
                    Case ServiceTypeCategoryEnum.Study : strReturn = "Study"
                    Case Else : strReturn = ""
                End Select
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' NotHandled always shows the category, even in View mode with a value of 0,
                ' because this rule has no empty test.
                Case CheckVisibilityEnum.NotHandled : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This nullable Guid is Nothing when the service type does not resolve, and the _Visible rule
    ''' below uses that to hide it in View mode.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")> _
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.isDesignMode Then : Return New Guid("00000000-0000-0000-0000-000000000000") : End If
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Department", "Department")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse ServiceType_Department IsNot Nothing
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The URL is returned exactly as stored; it is neither parsed nor checked as a URI here.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)> _
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(TermsAndConditionsURL Value)" : End If
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", strLabel) Then strLabel = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.NotHandled
                    Return ViewMode <> ViewModeEnum.View OrElse ServiceType_TermsAndConditionsURL <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the longest text field in the file, carrying MaxLength 10000 in its attribute. It
    ''' resolves through ServiceType_ServiceTypeLK and yields Nothing when no service type entry
    ''' matches.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)> _
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(TermsAndConditions Value)" : End If
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim strLabel As String = ""
            ' The label follows the same order as the others: the UserGetLabelDsc hook is tried
            ' with the prefixed name, then GetTextString with the "TermsAndConditions" key.
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", strLabel) Then strLabel = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
            Return strLabel
        End Get
    End Property

#End Region


End Class
