' Exposes read-only view-model properties that project fields of the pupil record in
' PupilID_PupilLK onto a group member. Each field comes as a value property with _Label and
' usually _Visible companions, and date and gender fields also have a _Formatted one. Value
' getters return placeholder data in design mode, and Nothing or False when no pupil record is
' loaded. The companions first ask the user hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and fall back to GetTextString text, built-in formatting and view-mode
' rules. No companion stores anything; each calls its value getter afresh, so results follow the
' current PupilID_PupilLK and ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Fields"


#End Region

#Region "Constructors"


#End Region

#Region "Properties"

#Region "Selected Carer"
#Region "Pupil_BeenInCare Property"
    ''' <summary>
    ''' Decides whether the BeenInCare field is shown, using the three-way rule that every _Visible
    ''' property in this class repeats. An explicit True or False from UserCodeCheckVisibility
    ''' always wins. NotSet defers to the view mode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            ' NameOf passes the property name as a string, so the hook is keyed by property name
            ' and follows a rename.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_BeenInCare))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    ' In View mode a field with nothing to show is hidden. VB string equality
                    ' treats Nothing as equal to "", so both a missing value and an empty string
                    ' give False, while any non-empty text gives True.
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_BeenInCare <> "")
                    Else
                        ' In every mode other than View, NotSet shows the field even when it is
                        ' empty.
                        Return True
                    End If
                ' Any enum value other than the three listed hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_TimeInCare Property"
    ''' <summary>
    ''' The attribute carries the table name, column name and a maximum length. This getter does not
    ''' read it; it only reads PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode returns a fixed placeholder string and never touches PupilID_PupilLK, so
            ' nothing needs to be loaded at design time.
            If Bootstrapper.isDesignMode Then
                Return "(TimeInCare Value)"
            Else
                ' With no pupil record the value is Nothing, which the View-mode rule in
                ' PupilID_TimeInCare_Visible treats as empty and hides.
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.TimeInCare
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption for TimeInCare. The pattern is shared by every _Label property here:
    ''' sText starts as "" and is overwritten either by the hook or by the text lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim sText As String = ""
            ' UserGetLabelDsc gets first say. When it returns True, whatever it left in sText is
            ' returned unchanged. Only when it returns False is GetTextString asked, with the
            ' field key and an English default as arguments.
            If Not UserGetLabelDsc(NameOf(PupilID_TimeInCare), sText) Then
                sText = GetTextString("TimeInCare", "Time In Care")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of TimeInCare. For example, in View mode with NotSet, a value of "" or a missing
    ''' record hides it, and any non-empty text shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_TimeInCare))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_TimeInCare <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_YoungCarer Property"
    ''' <summary>
    ''' Boolean pupil flag. Unlike the string and Guid? fields, it has no empty state.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Design mode and a missing record both give False. Callers therefore cannot tell "no
            ' record loaded" from a record whose flag is False.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return False
                Else
                    Return PupilID_PupilLK.YoungCarer
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for YoungCarer, resolved through the user hook first and the text lookup second.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_YoungCarer), sText) Then
                sText = GetTextString("YoungCarer", "Young Carer")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of YoungCarer. Only the user hook can hide it, because a Boolean has no empty
    ''' value for the View-mode rule to test.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_YoungCarer))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                ' NotSet returns True whether or not ViewMode is View, so the field stays on
                ' screen even when the flag is False.
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Contact1ID Property"
    ''' <summary>
    ''' Nullable Guid read from the pupil record. Visibility tests HasValue on it instead of
    ''' comparing strings.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Design mode returns a non-Nothing Guid, so PupilID_Contact1ID_Visible sees HasValue
            ' as True at design time.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing record yields Nothing, which hides the field in View mode.
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.Contact1ID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1ID, resolved through the user hook first and GetTextString second.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1ID), sText) Then
                sText = GetTextString("Contact1ID", "Contact 1ID")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Contact1ID. Under NotSet in View mode, Nothing hides it and any Guid, whatever
    ''' its value, shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1ID))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        ' HasValue is the Guid? counterpart of the string tests used elsewhere. It
                        ' reads the value getter again, so it follows the current PupilID_PupilLK.
                        Return PupilID_Contact1ID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Contact2ID Property"
    ''' <summary>
    ''' Same shape as PupilID_Contact1ID, but reading Contact2ID from the pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            ' A non-Nothing design-time Guid keeps this field visible in design mode under the
            ' HasValue rule.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.Contact2ID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2ID, with the hook taking priority over the text lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2ID), sText) Then
                sText = GetTextString("Contact2ID", "Contact 2ID")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Contact2ID: the hook decides first, and under NotSet in View mode only a
    ''' present Guid shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2ID))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return PupilID_Contact2ID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Contact1RelationshipType Property"
    ''' <summary>
    ''' Relationship type held as a nullable Guid. It is shown only as a raw value here; no
    ''' formatted text is produced for it.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            ' Design mode returns a non-Nothing Guid, so HasValue is True for the visibility
            ' check.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.Contact1RelationshipType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1RelationshipType, resolved through the user hook first.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1RelationshipType), sText) Then
                sText = GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Contact1RelationshipType follows the HasValue rule under NotSet in View mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1RelationshipType))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return PupilID_Contact1RelationshipType.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Contact2RelationshipType Property"
    ''' <summary>
    ''' Second contact's relationship type, read the same way as the first and falling back to
    ''' Nothing without a record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.Contact2RelationshipType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2RelationshipType, with the hook taking priority.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2RelationshipType), sText) Then
                sText = GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Contact2RelationshipType: outside View mode it shows even when the Guid is
    ''' missing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2RelationshipType))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return PupilID_Contact2RelationshipType.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_EducationEstablishment Property"
    ''' <summary>
    ''' VB named arguments are case-insensitive, so maxlength:= here sets the same attribute
    ''' parameter as MaxLength:= on PupilID_TimeInCare.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", maxlength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' Design mode returns placeholder text naming the field, so a designer can see which
            ' property is bound.
            If Bootstrapper.isDesignMode Then
                Return "(EducationEstablishment Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.EducationEstablishment
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for EducationEstablishment, with the hook first and GetTextString second.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_EducationEstablishment), sText) Then
                sText = GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of EducationEstablishment: in View mode with NotSet, "" or Nothing hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_EducationEstablishment))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_EducationEstablishment <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_ContactShareInfoQuestionDate Property"
    ''' <summary>
    ''' Nullable date from the pupil record, paired below with a _Formatted property for display.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed sample date, so the HasValue check and the formatted
                ' text both have something to work with.
                Return CDate("01-Jan-2000")
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.ContactShareInfoQuestionDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the question date. UserGetFormattedValue is tried first. If it declines and
    ''' the date is present, the built-in format is applied; if the date is Nothing, the result
    ''' stays "".
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim sText As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ContactShareInfoQuestionDate), sText) Then
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' A Nullable that has a value is boxed as its DateTime, so the dd-MMM-yy
                    ' specifier applies. It gives a two-digit day, the UI culture's abbreviated
                    ' month name and a two-digit year joined by hyphens; day 3 prints as "03", and
                    ' the century is dropped.
                    sText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Caption for ContactShareInfoQuestionDate, through the hook and then the text lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ContactShareInfoQuestionDate), sText) Then
                sText = GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the question date tests the raw nullable value, not the formatted text, so a
    ''' user formatter returning "" does not hide the field.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ContactShareInfoQuestionDate))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return PupilID_ContactShareInfoQuestionDate.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Contact1ShareInfoAllowed Property"
    ''' <summary>
    ''' Boolean share-info flag for contact 1. A missing record or design mode gives False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return False
                Else
                    Return PupilID_PupilLK.Contact1ShareInfoAllowed
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1ShareInfoAllowed, with the user hook first.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1ShareInfoAllowed), sText) Then
                sText = GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Contact1ShareInfoAllowed: only UserCodeCheckVisibility can hide it. NotSet
    ''' gives True in both view modes, because a Boolean has no empty value.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1ShareInfoAllowed))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Contact2ShareInfoAllowed Property"
    ''' <summary>
    ''' Boolean share-info flag for contact 2, read the same way as contact 1's.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return False
                Else
                    Return PupilID_PupilLK.Contact2ShareInfoAllowed
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2ShareInfoAllowed, with the hook taking priority.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2ShareInfoAllowed), sText) Then
                sText = GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Contact2ShareInfoAllowed: as for contact 1, NotSet shows it in every mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2ShareInfoAllowed))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_NationalityCode Property"
    ''' <summary>
    ''' The attribute's length of 3 is metadata only. This getter returns the record's text without
    ''' checking its length.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", maxlength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(NationalityCode Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.NationalityCode
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for NationalityCode, through the user hook first.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_NationalityCode), sText) Then
                sText = GetTextString("NationalityCode", "Nationality Code")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of NationalityCode: under NotSet in View mode, an empty or missing code hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_NationalityCode))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_NationalityCode <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_EthnicGroup Property"
    ''' <summary>
    ''' Nullable Guid for the ethnic group, shown only as a raw value with no formatted text.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' Design mode returns a non-Nothing Guid, so the field counts as present for HasValue.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.EthnicGroup
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for EthnicGroup, with the hook first and GetTextString second.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_EthnicGroup), sText) Then
                sText = GetTextString("EthnicGroup", "Ethnic Group")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of EthnicGroup follows the HasValue rule under NotSet in View mode.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_EthnicGroup))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return PupilID_EthnicGroup.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_DOB Property"
    ''' <summary>
    ''' Nullable date of birth. It feeds both PupilID_DOB_Formatted and the HasValue visibility
    ''' test.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.DOB
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date of birth, built the same way as the question date. The user
    ''' formatter wins, otherwise the dd-MMM-yy text is used, and a missing date gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim sText As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_DOB), sText) Then
                If PupilID_DOB.HasValue Then
                    ' The text follows the current UI culture, so the month abbreviation changes
                    ' with the user's language while the day-month-year order stays fixed.
                    sText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Caption for DOB, with "DOB" as both the key and the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_DOB), sText) Then
                sText = GetTextString("DOB", "DOB")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DOB: under NotSet in View mode, a missing date hides the field, whatever the
    ''' formatter would return.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_DOB))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return PupilID_DOB.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Gender Property"
    ''' <summary>
    ''' Gender code string, expected to be at most one character. The _Formatted property turns the
    ''' code into words.
    ''' </summary>
    <VSEditor("tblPupil", "Gender", maxlength:=1)>
    Public ReadOnly Property PupilID_Gender As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns "F", one of the mapped codes, so PupilID_Gender_Formatted
                ' shows real text at design time.
                Return "F"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.Gender
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the gender code. The user formatter is tried first, and the built-in
    ''' mapping runs only when it returns False.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Formatted As String
        Get
            Dim sText As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_Gender), sText) Then
                ' Nothing is handled before Select Case, so a missing record gives "".
                If PupilID_Gender Is Nothing Then
                    sText = ""
                Else
                    ' The code is matched against four literals. For example, "M" gives "Male" and
                    ' "T" gives "Trans Gender". Any other code, including "", yields "".
                    Select Case PupilID_Gender
                        Case "F"
                            sText = "Female"
                        Case "M"
                            sText = "Male"
                        Case "R"
                            sText = "Rather no say"
                        Case "T"
                            sText = "Trans Gender"
                        Case Else
                            sText = ""
                    End Select
                End If
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Caption for Gender, with the hook first and GetTextString second.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Gender), sText) Then
                sText = GetTextString("Gender", "Gender")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Gender tests the raw code, not the formatted text. An unmapped code such as
    ''' "X" is therefore shown in View mode, but its formatted value is blank.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Gender))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_Gender <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_FirstName Property"
    ''' <summary>
    ''' This and the following address fields name tblContact in the attribute, yet they are still
    ''' read from PupilID_PupilLK, like the tblPupil fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", maxlength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            ' Design mode returns a placeholder naming the field.
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.FirstName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for FirstName, with the user hook first.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_FirstName), sText) Then
                sText = GetTextString("FirstName", "First Name")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of FirstName: under NotSet in View mode, an empty or missing name hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_FirstName))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_FirstName <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_AddressLine1 Property"
    ''' <summary>
    ''' First address line, read from the pupil record and falling back to Nothing when there is no
    ''' record.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", maxlength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.AddressLine1
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_AddressLine1), sText) Then
                sText = GetTextString("AddressLine1", "Address Line 1")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of AddressLine1 uses VB string equality, so Nothing and "" both hide it in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_AddressLine1))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_AddressLine1 <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_AddressLine2 Property"
    ''' <summary>
    ''' Second address line, read the same way as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", maxlength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.AddressLine2
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for AddressLine2, with the hook taking priority.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_AddressLine2), sText) Then
                sText = GetTextString("AddressLine2", "Address Line 2")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of AddressLine2: each line is judged on its own, so an empty second line hides
    ''' while the first still shows.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_AddressLine2))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_AddressLine2 <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_Town Property"
    ''' <summary>
    ''' Town, read from the pupil record or Nothing when there is no record.
    ''' </summary>
    <VSEditor("tblContact", "Town", maxlength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.Town
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Town, with "Town" as both key and default.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Town), sText) Then
                sText = GetTextString("Town", "Town")
            End If
            Return sText
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Town: under NotSet in View mode, an empty or missing town hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Town))
                Case CheckVisibilityEnum.False
                    Return False
                Case CheckVisibilityEnum.True
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.View Then
                        Return (PupilID_Town <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Pupil_County Property"
    ''' <summary>
    ''' County text, read from the pupil record like the other tblContact fields.
    ''' </summary>
    <VSEditor("tblContact", "County", maxlength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            ' Design mode returns a placeholder naming the field.
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                If PupilID_PupilLK Is Nothing Then
                    Return Nothing
                Else
                    Return PupilID_PupilLK.County
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for County, through UserGetLabelDsc first and then GetTextString.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim sText As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_County), sText) Then
                sText = GetTextString("County", "County")
            End If
            Return sText
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
