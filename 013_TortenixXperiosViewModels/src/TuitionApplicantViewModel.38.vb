' Exposes columns of two related records as read-only view-model properties: a contact reached
' through TeacherID_TeacherLK, and an earlier applicant reached through
' ProgressedFrom_TuitionApplicantLK. Each column has a value property plus _Label and _Visible
' companions, and the date and status columns also have a _Formatted companion. These companions
' all read the value property, so its design-mode and null handling carries through to them. Every
' value getter checks Bootstrapper.IsDesignMode before touching a lookup. Labels, visibility and
' formatting each ask a user-code hook first and fall back to built-in defaults only when the hook
' does not supply a result.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel
    
    ''' <summary>
    ''' Reads AddressLine1 from the teacher lookup. The attribute ties the property to that table
    ''' and column with a 50-character limit. When TeacherID_TeacherLK is Nothing, the ?. operator
    ''' yields Nothing instead of throwing, so the property stays Nothing until a teacher record is
    ''' available.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> Public ReadOnly Property TeacherID_AddressLine1 As String
    Get
        ' Design mode returns before the lookup is read, so a designer sees placeholder text even
        ' when no record has been loaded.
        If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
        Return TeacherID_TeacherLK?.AddressLine1
    End Get
    End Property
    
    ''' <summary>
    ''' The hook is asked with the prefixed property name. When UserGetLabelDsc returns True, the
    ''' label is whatever strOverrideLabel holds after the call, which replaces the empty initial
    ''' value.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_AddressLine1", strOverrideLabel) Then Return strOverrideLabel
        ' The language key is the bare column name, not the prefixed property name. An override
        ' can therefore target this one field while the fallback text is looked up by the shared
        ' column key.
        Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
    End Get
    End Property
    
    
    ''' <summary>
    ''' Visibility is decided in two layers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' decides outright, and only Notspecified falls through to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        ' In Summary mode an empty field is hidden. VB's = operator on strings
                        ' treats Nothing as equal to "", so a missing teacher record (Nothing from
                        ' the ?. lookup) hides the field just as a blank value does. Every other
                        ' mode shows it.
                        If TeacherID_AddressLine1 = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        ' This is reached only when the hook returns a value that matches none of the three cases,
        ' so an unrecognised result hides the field.
        Return False
    End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as AddressLine1: the value comes from the teacher lookup, is
    ''' Nothing when the lookup is Nothing, and is capped at 50 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> Public ReadOnly Property TeacherID_AddressLine2 As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
        Return TeacherID_TeacherLK?.AddressLine2
    End Get
    End Property
    
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_AddressLine2", strOverrideLabel) Then Return strOverrideLabel
        ' The shared key means every field backed by the AddressLine2 column falls back to the
        ' same language text unless a hook overrides it.
        Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
    End Get
    End Property
    
    
    ''' <summary>
    ''' The same two-layer rule applies: hook first, then the Summary-mode emptiness test on the
    ''' value property.
    ''' </summary>
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If TeacherID_AddressLine2 = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' The town value is read straight from the teacher lookup with the same null behaviour and
    ''' 50-character cap as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> Public ReadOnly Property TeacherID_Town As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(Town Value)"
        Return TeacherID_TeacherLK?.Town
    End Get
    End Property
    
    Public ReadOnly Property TeacherID_Town_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_Town", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("Town", "Town")
    End Get
    End Property
    
    
    ''' <summary>
    ''' In Summary mode a blank or missing town hides the field through the string comparison below.
    ''' Otherwise an unspecified hook result shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_Town")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If TeacherID_Town = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' The county value is read from the teacher lookup. It is Nothing whenever TeacherID_TeacherLK
    ''' is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property TeacherID_County As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(County Value)"
        Return TeacherID_TeacherLK?.County
    End Get
    End Property
    
    Public ReadOnly Property TeacherID_County_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_County", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("County", "County")
    End Get
    End Property
    
    
    ''' <summary>
    ''' This applies the same visibility rule as the other teacher address columns, keyed by
    ''' TeacherID_County for the hook.
    ''' </summary>
    Public ReadOnly Property TeacherID_County_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_County")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If TeacherID_County = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' Unlike the address columns, the attribute here caps the column at 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property TeacherID_PostCode As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
        Return TeacherID_TeacherLK?.PostCode
    End Get
    End Property
    
    Public ReadOnly Property TeacherID_PostCode_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_PostCode", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
    End Get
    End Property
    
    
    ''' <summary>
    ''' In Summary mode an empty post code, or no teacher record at all, hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_PostCode")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If TeacherID_PostCode = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' This is a nullable Guid read through without coalescing. A missing lookup and an empty
    ''' column both surface as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return TeacherID_TeacherLK?.ZendevioContactID
    End Get
    End Property
    
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_ZendevioContactID", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
    End Get
    End Property
    
    
    ''' <summary>
    ''' Nullable values are tested with Is Nothing instead of the string comparison used for text
    ''' columns. In Summary mode an absent ID hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If TeacherID_ZendevioContactID Is Nothing Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' A Boolean cannot hold Nothing, so If(..., False) turns a missing teacher record into False.
    ''' An absent record therefore reads the same as a contact whose flag is False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return False
        Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
    End Get
    End Property
    
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("TeacherID_BlockAllCommunication", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
    End Get
    End Property
    
    
    ''' <summary>
    ''' The view-mode switch has only Case Else. When the hook gives Notspecified, this field is
    ''' shown in every mode, including Summary, and there is no emptiness test on the coalesced
    ''' Boolean.
    ''' </summary>
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    
    ''' <summary>
    ''' Columns from here on come from ProgressedFrom_TuitionApplicantLK rather than the teacher
    ''' lookup. This nullable pupil ID is Nothing when that lookup is Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")> Public ReadOnly Property ProgressedFrom_PupilID As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return ProgressedFrom_TuitionApplicantLK?.PupilID
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_PupilID_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_PupilID", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
    End Get
    End Property
    
    
    ''' <summary>
    ''' The field is hidden in Summary mode when no pupil ID is present, whether the column is empty
    ''' or there is no progressed-from record.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilID_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_PupilID")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If ProgressedFrom_PupilID Is Nothing Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' This nullable Guid is read straight through and follows the same Nothing rules as PupilID.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")> Public ReadOnly Property ProgressedFrom_Booker As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return ProgressedFrom_TuitionApplicantLK?.Booker
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_Booker_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_Booker", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("Booker", "Booker")
    End Get
    End Property
    
    
    ''' <summary>
    ''' Summary mode hides the field when the booker value is Nothing. Every other mode shows it
    ''' unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Booker_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_Booker")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If ProgressedFrom_Booker Is Nothing Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so a missing lookup is coalesced to Guid.Empty instead
    ''' of Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")> Public ReadOnly Property ProgressedFrom_ServiceType As Guid
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return If(ProgressedFrom_TuitionApplicantLK?.ServiceType, Guid.Empty)
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_ServiceType_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_ServiceType", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
    End Get
    End Property
    
    
    ''' <summary>
    ''' There is no Summary test here. Notspecified shows the field in every mode, even when the
    ''' value fell back to Guid.Empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceType")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' Like ServiceType, this is a non-nullable Guid. A missing progressed-from record is coalesced
    ''' to Guid.Empty.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")> Public ReadOnly Property ProgressedFrom_VenueContactID As Guid
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return If(ProgressedFrom_TuitionApplicantLK?.VenueContactID, Guid.Empty)
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_VenueContactID_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_VenueContactID", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
    End Get
    End Property
    
    
    ''' <summary>
    ''' As with ServiceType, only Case Else remains, so the field is never hidden by view mode
    ''' alone.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VenueContactID_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_VenueContactID")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' This nullable Guid is read through unchanged. It is Nothing when either the lookup or the
    ''' column is empty.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")> Public ReadOnly Property ProgressedFrom_Debtor As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return ProgressedFrom_TuitionApplicantLK?.Debtor
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_Debtor_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_Debtor", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
    End Get
    End Property
    
    
    ''' <summary>
    ''' In Summary mode the field is hidden when the debtor value is Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_Debtor")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If ProgressedFrom_Debtor Is Nothing Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' This nullable Guid follows the same Nothing rules as Debtor and Booker.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")> Public ReadOnly Property ProgressedFrom_ActivityPlan As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return ProgressedFrom_TuitionApplicantLK?.ActivityPlan
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_ActivityPlan_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_ActivityPlan", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
    End Get
    End Property
    
    
    ''' <summary>
    ''' In Summary mode the field is hidden when no activity plan value is present.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlan_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlan")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If ProgressedFrom_ActivityPlan Is Nothing Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' A missing lookup yields Date.MinValue. Both the visibility test and the formatter below
    ''' receive that value when there is no progressed-from record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")> Public ReadOnly Property ProgressedFrom_ApplicationDateTime As Date
    Get
        If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
        Return If(ProgressedFrom_TuitionApplicantLK?.ApplicationDateTime, Date.MinValue)
    End Get
    End Property
    
    ''' <summary>
    ''' When UserGetFormattedValue returns True, the string it leaves in strCustomFormattedValue is
    ''' used as is. Otherwise the built-in date format below applies.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Formatted As String
    Get
        Dim strCustomFormattedValue As String = ""
        If UserGetFormattedValue("ProgressedFrom_ApplicationDateTime", strCustomFormattedValue) Then Return strCustomFormattedValue
        ' The format writes a two-digit day, the abbreviated month name and a two-digit year, and
        ' drops the time part. Month names come from the current thread's UI culture, so the text
        ' can differ between users. A fallback Date.MinValue still produces a date string here,
        ' because only the _Visible property treats it as empty.
        Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ApplicationDateTime)
    End Get
    End Property
    
    
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_ApplicationDateTime", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
    End Get
    End Property
    
    
    ''' <summary>
    ''' The hook is consulted first. Only on Notspecified does the Summary-mode test on the raw date
    ''' apply.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_ApplicationDateTime")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        ' Date.MinValue is the only value treated as empty here. Summary mode
                        ' hides the field when the date was coalesced because the lookup was
                        ' missing.
                        If ProgressedFrom_ApplicationDateTime = Date.MinValue Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' The application reference is capped at 20 characters by the attribute. It is Nothing when
    ''' the progressed-from lookup is Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)> Public ReadOnly Property ProgressedFrom_ApplicationRef As String
    Get
        If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
        Return ProgressedFrom_TuitionApplicantLK?.ApplicationRef
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_ApplicationRef_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_ApplicationRef", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
    End Get
    End Property
    
    
    ''' <summary>
    ''' In Summary mode a blank or missing reference hides the field, because Nothing compares equal
    ''' to "" in VB.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationRef_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_ApplicationRef")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        If ProgressedFrom_ApplicationRef = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    ''' <summary>
    ''' This is a single-character status code, capped at one character by the attribute. Design
    ''' mode returns "A", which the formatted property maps to Active.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)> Public ReadOnly Property ProgressedFrom_Status As String
    Get
        If Bootstrapper.IsDesignMode Then Return "A"
        Return ProgressedFrom_TuitionApplicantLK?.Status
    End Get
    End Property
    
    ''' <summary>
    ''' After the hook, this maps each known one-letter code to its display text. A code that
    ''' matches no case, or Nothing from a missing lookup, falls to Case Else and renders as an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Formatted As String
    Get
        Dim strCustomFormattedValue As String = ""
        If UserGetFormattedValue("ProgressedFrom_Status", strCustomFormattedValue) Then Return strCustomFormattedValue
        ' For example, a stored "Q" returns "Waiting Schedule" and "Z" returns "Progressing".
        ' Adding a new status code needs a case here, or it displays blank.
        Select Case ProgressedFrom_Status
            Case "A"
                Return "Active"
            Case "C"
                Return "Cancelled Application"
            Case "D"
                Return "Offer Declined"
            Case "E"
                Return "Evaluating"
            Case "L"
                Return "Considering"
            Case "M"
                Return "Modification Requested"
            Case "O"
                Return "Offered"
            Case "Q"
                Return "Waiting Schedule"
            Case "R"
                Return "Requested Cancellation"
            Case "T"
                Return "Teacher Accepted"
            Case "V"
                Return "Validation Required"
            Case "W"
                Return "Waiting List"
            Case "Z"
                Return "Progressing"
            Case Else
                Return ""
        End Select
    End Get
    End Property
    
    Public ReadOnly Property ProgressedFrom_Status_Label As String
    Get
        Dim strOverrideLabel As String = ""
        If UserGetLabelDsc("ProgressedFrom_Status", strOverrideLabel) Then Return strOverrideLabel
        Return XperiosLanguage.GetLanguageString("Status", "Status")
    End Get
    End Property
    
    
    ''' <summary>
    ''' The hook is asked under ProgressedFrom_Status first, and only Notspecified reaches the
    ''' view-mode rule.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_Status")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select ViewMode 
                    Case PageMode.Summary 
                        ' This tests the raw code, not the formatted text. An unrecognised
                        ' non-empty code therefore stays visible in Summary mode even though its
                        ' formatted text is empty.
                        If ProgressedFrom_Status = "" Then Return False Else Return True
                    Case Else
                        Return True
                End Select        
        End Select
        Return False
    End Get
    End Property
    
    ''' <summary>
    ''' The hook key is ProgressedFrom_Status_Active. Unlike the field-level properties, this
    ''' ignores ViewMode, so Notspecified means shown in every mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Active_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Active")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified: Return True
        End Select
        ' As elsewhere, only a hook result outside the three listed cases reaches this False.
        Return False
    End Get
    End Property
    
    
    ''' <summary>
    ''' This follows the same rule as the Active property, keyed by ProgressedFrom_Status_Cancelled.
    ''' Hide and Show decide outright, and Notspecified shows it regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide: Return False
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show: Return True
            Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified: Return True
        End Select
        ' A hook value matching none of the three cases hides the field.
        Return False
    End Get
    End Property
    
End Class
