' Exposes read-only details of the pupil linked to an exam record, each read through the
' PupilID_PupilLK lookup object, even though the VSEditor tags name columns from both tblPupil and
' tblContact. Each field has up to four members: a value getter, a Label, usually a Visible flag
' and sometimes a Formatted text, and the last three only consult the value getter. Every value
' getter returns a fixed value in design mode and otherwise uses null propagation, so an unloaded
' lookup yields Nothing, or False for the Boolean fields. Labels, formatted text and visibility
' each ask a user-code hook first (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and only apply the built-in rule when the hook does not decide.
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Listing
Imports System.Runtime.CompilerServices
Imports System.Globalization

Partial Public Class PupilExamViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Script "
#End Region

#Region " Properties "

#Region " LK Properties (PupilID) "

#Region "Database Fields"

    ''' <summary>
    ''' Under Automatic both branches return True, so in practice only a Hide answer from
    ''' UserCodeCheckVisibility removes this field. A result matching none of the three cases leaves
    ''' the getter with no Return, so it yields False, the Boolean default; every Visible property
    ''' in this file shares that behaviour.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
        End Get
    End Property

#Region " Contact1ID (Young Carer) (GUID) "

    ''' <summary>
    ''' Nullable GUID of the first contact, taken from the linked pupil lookup; it is Nothing both
    ''' when no lookup is loaded and when the column itself holds no value.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilID_PupilLK?.[Contact1ID]
        End Get
    End Property

    ''' <summary>
    ''' Label pattern used by every field here: UserGetLabelDsc gets the first say, and when it
    ''' returns True whatever it left in s is returned unchanged; when it returns False,
    ''' GetTextString is called with the bare column name and a default caption.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            ' s starts as an empty string so that a defined value is passed to the hook and
            ' returned even if neither source changes it.
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1ID", s) Then s = GetTextString("Contact1ID", "Contact 1ID")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook are final; Automatic applies the rule that hides an empty value
    ''' only while the model is in View mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset GUID hides the field when only viewing, so read-only screens
                        ' skip blank contacts; in any other view mode it stays visible even when
                        ' empty.
                        If Not Me.PupilID_Contact1ID.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Contact2ID (Young Carer) (GUID) "

    ''' <summary>
    ''' Second-contact counterpart of PupilID_Contact1ID, read the same way from the lookup and
    ''' Nothing under the same conditions.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilID_PupilLK?.[Contact2ID]
        End Get
    End Property

    ''' <summary>
    ''' Same label lookup as the first contact, keyed on the Contact2ID column name.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2ID", s) Then s = GetTextString("Contact2ID", "Contact 2ID")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Follows the Contact1ID visibility rule: in View mode it is hidden when PupilID_Contact2ID
    ''' has no value, otherwise shown.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.PupilID_Contact2ID.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Contact1RelationshipType (Young Carer) (GUID) "

    ''' <summary>
    ''' Nullable GUID relationship value for the first contact, null-propagated from the lookup like
    ''' the contact IDs.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilID_PupilLK?.[Contact1RelationshipType]
        End Get
    End Property

    ''' <summary>
    ''' The default caption passed to GetTextString is used verbatim whenever the hook declines, so
    ''' its wording is what appears on screen in that case.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", s) Then s = GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In View mode an absent relationship GUID hides the field; the check reads the value
    ''' property, so design mode always counts as having a value.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.PupilID_Contact1RelationshipType.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Contact2RelationshipType (Young Carer) (GUID) "

    ''' <summary>
    ''' Relationship value for the second contact, paired with PupilID_Contact2ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilID_PupilLK?.[Contact2RelationshipType]
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", s) Then s = GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode only when PupilID_Contact2RelationshipType has no value; Hide or Show
    ''' from the hook override this.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.PupilID_Contact2RelationshipType.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " EducationEstablishment (Unique Pupil Number) (string length=250) "

    ''' <summary>
    ''' String column capped at 250 characters by its VSEditor tag; returns Nothing rather than an
    ''' empty string when the lookup is missing.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property [PupilID_EducationEstablishment] As String
        Get
            If isDesignMode Then Return "(EducationEstablishment Value)"
            Return Me.PupilID_PupilLK?.[EducationEstablishment]
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_EducationEstablishment", s) Then s = GetTextString("EducationEstablishment", "Education Establishment")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Text fields use the string comparison below instead of HasValue.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "", so a null column, a missing lookup
                        ' and an empty string all hide the field in View mode.
                        If PupilID_EducationEstablishment = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " ContactShareInfoQuestionDate (date) "

    ''' <summary>
    ''' Nullable date read from the lookup; Nothing means no date was recorded or no pupil lookup is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.PupilID_PupilLK?.[ContactShareInfoQuestionDate]
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date; the hook can supply the whole string, and the built-in format is
    ''' used only when it declines.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim s = ""
            If Not Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", s) Then
                ' Two-digit day, abbreviated month name and two-digit year separated by hyphens;
                ' month names follow CurrentUICulture, so the same date prints differently under
                ' another UI language. Without a value the result stays an empty string.
                If Me.PupilID_ContactShareInfoQuestionDate.HasValue Then s = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", s) Then s = GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw nullable date, not the formatted text, so a hook-supplied format
    ''' does not affect whether the field shows.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.PupilID_ContactShareInfoQuestionDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Contact1ShareInfoAllowed (Boolean) "

    ''' <summary>
    ''' Non-nullable Boolean; Return Nothing in design mode becomes False, the Boolean default.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If isDesignMode Then Return Nothing
            ' If(…, False) folds both a missing lookup and a null column into False, so callers
            ' cannot distinguish an unanswered question from a refusal.
            Return If(Me.PupilID_PupilLK?.[Contact1ShareInfoAllowed], False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", s) Then s = GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so Automatic shows the field in every mode and only a Hide
    ''' from the hook removes it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Contact2ShareInfoAllowed (Boolean) "

    ''' <summary>
    ''' Second-contact counterpart of PupilID_Contact1ShareInfoAllowed, also collapsing a missing
    ''' value to False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If isDesignMode Then Return Nothing
            Return If(Me.PupilID_PupilLK?.[Contact2ShareInfoAllowed], False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", s) Then s = GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the first contact's flag: visible unless the hook answers Hide or something
    ''' outside the three listed cases.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " NationalityCode (Pupil Premium) (string length=3) "

    ''' <summary>
    ''' Three-character code column from tblPupil; the value is passed through as stored, with no
    ''' lookup of a description.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property [PupilID_NationalityCode] As String
        Get
            If isDesignMode Then Return "(NationalityCode Value)"
            Return Me.PupilID_PupilLK?.[NationalityCode]
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_NationalityCode", s) Then s = GetTextString("NationalityCode", "Nationality Code")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the code is Nothing or empty, per VB's string equality.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_NationalityCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " EthnicGroup (Pupil Premium) (GUID) "

    ''' <summary>
    ''' Nullable GUID ethnic group value; Nothing when the lookup or the column is empty.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilID_PupilLK?.[EthnicGroup]
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_EthnicGroup", s) Then s = GetTextString("EthnicGroup", "Ethnic Group")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In View mode hidden when PupilID_EthnicGroup.HasValue is False.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.PupilID_EthnicGroup.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " DOB (Not Available) (date) "

    ''' <summary>
    ''' Nullable date of birth from the lookup, formatted below with the same pattern as
    ''' ContactShareInfoQuestionDate.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.PupilID_PupilLK?.[DOB]
        End Get
    End Property

    ''' <summary>
    ''' Hook first; otherwise the date is formatted in the current UI culture, and a missing date
    ''' leaves an empty string.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim s = ""
            If Not Me.UserGetFormattedValue("PupilID_DOB", s) Then
                If Me.PupilID_DOB.HasValue Then s = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_DOB", s) Then s = GetTextString("DOB", "DOB")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when PupilID_DOB has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Me.PupilID_DOB.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Gender (Not Available) (string length=1) "

    ''' <summary>
    ''' Single-character code column; the design-mode value is one of the codes the formatter below
    ''' recognises.
    ''' </summary>
    <VSEditor("tblPupil", "Gender", MaxLength:=1)>
    Public ReadOnly Property [PupilID_Gender] As String
        Get
            If isDesignMode Then Return "F"
            Return Me.PupilID_PupilLK?.[Gender]
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored one-letter code into display text unless UserGetFormattedValue supplies its
    ''' own string, in which case the mapping is skipped entirely.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Formatted() As String
        Get
            Dim s = ""
            If Not Me.UserGetFormattedValue("PupilID_Gender", s) Then
                Select Case PupilID_Gender
                    ' Because VB string comparison equates Nothing with "", this case catches both
                    ' a null and an empty code.
                    Case Nothing : s = ""
                    Case "F" : s = "Female"
                    Case "M" : s = "Male"
                    Case "R" : s = "Rather no say"
                    Case "T" : s = "Trans Gender"
                    ' Any code outside the four listed maps to an empty string, the same output as
                    ' a missing code.
                    Case Else : s = ""
                End Select
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Gender", s) Then s = GetTextString("Gender", "Gender")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The check uses the raw code, not the formatted text, so an unrecognised code such as "X"
    ''' keeps the field visible in View mode while the formatted text is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Gender = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " FirstName (First Name) (string length=30) "

    ''' <summary>
    ''' Tagged to tblContact rather than tblPupil, yet still read through PupilID_PupilLK; the tag
    ''' carries a 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property [PupilID_FirstName] As String
        Get
            If isDesignMode Then Return "(FirstName Value)"
            Return Me.PupilID_PupilLK?.[FirstName]
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_FirstName", s) Then s = GetTextString("FirstName", "First Name")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the first name is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " AddressLine1 (Each line) (string length=50) "

    ''' <summary>
    ''' First address line, tagged with a 50-character limit on tblContact and read from the pupil
    ''' lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property [PupilID_AddressLine1] As String
        Get
            If isDesignMode Then Return "(AddressLine1 Value)"
            Return Me.PupilID_PupilLK?.[AddressLine1]
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_AddressLine1", s) Then s = GetTextString("AddressLine1", "Address Line 1")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Each address part decides its own visibility, so a blank first line hides only this field
    ''' and leaves the other lines as they are.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " AddressLine2 (Each line) (string length=50) "

    ''' <summary>
    ''' Second address line, same source and limit as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property [PupilID_AddressLine2] As String
        Get
            If isDesignMode Then Return "(AddressLine2 Value)"
            Return Me.PupilID_PupilLK?.[AddressLine2]
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_AddressLine2", s) Then s = GetTextString("AddressLine2", "Address Line 2")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the second address line is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " Town (string length=50) "

    ''' <summary>
    ''' Town text from the lookup, up to 50 characters per its tag.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property [PupilID_Town] As String
        Get
            If isDesignMode Then Return "(Town Value)"
            Return Me.PupilID_PupilLK?.[Town]
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_Town", s) Then s = GetTextString("Town", "Town")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the town is Nothing or empty; shown in other modes regardless.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " County (string length=50) "

    ''' <summary>
    ''' County text from the lookup, up to 50 characters per its tag.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property [PupilID_County] As String
        Get
            If isDesignMode Then Return "(County Value)"
            Return Me.PupilID_PupilLK?.[County]
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_County", s) Then s = GetTextString("County", "County")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the county is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_County = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " PostCode (string length=10) "

    ''' <summary>
    ''' Post code text, tagged with a 10-character limit; no formatting or validation is applied
    ''' here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property [PupilID_PostCode] As String
        Get
            If isDesignMode Then Return "(PostCode Value)"
            Return Me.PupilID_PupilLK?.[PostCode]
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_PostCode", s) Then s = GetTextString("PostCode", "Post Code")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the post code is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
        End Get
    End Property


#End Region

#Region " CountryCode (string length=3) "

    ''' <summary>
    ''' Three-character country code from the lookup, returned as stored.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property [PupilID_CountryCode] As String
        Get
            If isDesignMode Then Return "(CountryCode Value)"
            Return Me.PupilID_PupilLK?.[CountryCode]
        End Get
    End Property

    ''' <summary>
    ''' Caption follows the same hook-then-GetTextString order as the other labels, keyed on the
    ''' CountryCode column name.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim s = ""
            If Not Me.UserGetLabelDsc("PupilID_CountryCode", s) Then s = GetTextString("CountryCode", "Country Code")
            Return s
        End Get
    End Property


#End Region

#End Region

#Region "Functions"


#End Region

#End Region

#End Region

End Class
