' Gives the screen read-only display data for one pupil record. Each field has three getters. The
' value getter reads from PupilID_PupilLK, or returns a fixed sample while IsDesignMode is true.
' The _Label getter takes a user-supplied caption from UserGetLabelDsc and otherwise falls back to
' a language lookup. The _Visible getter first asks UserCodeCheckVisibility, and lets the current
' ViewMode decide only when that answer is Notspecified; in add mode, several text, Guid and date
' fields stay hidden until they hold a value. No getter caches anything, so every read reflects
' the current PupilID_PupilLK and ViewMode, and the getters can be called in any order.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ModelsEnums
Imports Tortenix.Xperios.TortenixCoreEnums
Imports Tortenix.Xperios.XperiosModuleEnums

Partial Public Class DLAdjustmentViewModel

    ' The modes the sharing-info fields below name: new, edit, label (read only) and invoice (list).
    Private Const vmNewMode As ViewModeEnum = ViewModeEnum.AddMode
    ''' <summary>
    ''' Every default-visibility Select Case in this file matches on these four constants. Changing
    ''' which ViewModeEnum member one of them maps to changes the default for every field at once.
    ''' </summary>
    Private Const vmEditMode As ViewModeEnum = ViewModeEnum.EditMode
    Private Const vmLabelMode As ViewModeEnum = ViewModeEnum.ViewMode
    Private Const vmInvoiceMode As ViewModeEnum = ViewModeEnum.ListMode

#Region "SharingInfo Properties"
    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", ProposedLabel="Contact 2 Share Info Allowed") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim sOutValue As String = ""
            ' If UserGetLabelDsc returns True, whatever it left in sOutValue becomes the caption,
            ' even an empty one, and the language lookup is skipped. The key and text passed to
            ' the fallback match the ProposedLabel named in the summary.
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", sOutValue) = False Then
                sOutValue = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            ' Assigning to the property name sets the getter's return value. Nothing is stored, so
            ' each read by a binding repeats both lookups.
            PupilID_Contact2ShareInfoAllowed_Label = sOutValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            ' A user-code answer settles the result first. Hide or Show is returned as is, and
            ' ViewMode is read only on the Notspecified branch.
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case CheckVisibilityEnum.Hide
                    PupilID_Contact2ShareInfoAllowed_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Contact2ShareInfoAllowed_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    ' This flag has no value property to test, so by default it shows in all four
                    ' named modes. For example, add mode with no pupil loaded still returns True.
                    Select Case ViewMode
                        Case vmNewMode
                            PupilID_Contact2ShareInfoAllowed_Visible = True
                        Case vmEditMode
                            PupilID_Contact2ShareInfoAllowed_Visible = True
                        Case vmLabelMode
                            PupilID_Contact2ShareInfoAllowed_Visible = True
                        Case vmInvoiceMode
                            PupilID_Contact2ShareInfoAllowed_Visible = True
                        ' A ViewModeEnum value other than the four mapped by the constants falls
                        ' through to here and hides the field.
                        Case Else
                            PupilID_Contact2ShareInfoAllowed_Visible = False
                    End Select
                ' A CheckVisibilityEnum result other than Hide, Show or Notspecified also hides
                ' the field rather than defaulting to visible.
                Case Else
                    PupilID_Contact2ShareInfoAllowed_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>NationalityCode"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' In design mode, a non-empty sample string is returned so the field shows text
            ' without any pupil lookup. Because the sample is non-empty, the add-mode test in the
            ' visibility getter below also passes in the designer.
            If (IsDesignMode() = True) Then
                PupilID_NationalityCode = "(NationalityCode Value)"
            Else
                ' The ?. operator yields Nothing when PupilID_PupilLK is Nothing, instead of
                ' throwing. The property then returns Nothing, which the visibility test below
                ' treats as empty.
                PupilID_NationalityCode = PupilID_PupilLK?.NationalityCode
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_NationalityCode", ProposedLabel="Nationality Code") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim sOutValue As String = ""
            ' The fallback caption comes from the language lookup under the short key
            ' "NationalityCode", not under the prefixed key used for the user override.
            If UserGetLabelDsc("PupilID_NationalityCode", sOutValue) = False Then
                sOutValue = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            PupilID_NationalityCode_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the same prefixed name as the label override, so
            ' one key governs both the caption and the visibility of this field.
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case CheckVisibilityEnum.Hide
                    PupilID_NationalityCode_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_NationalityCode_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' Visual Basic's = treats a Nothing string as equal to an empty one,
                            ' so an unloaded pupil and a blank code both hide the field in add
                            ' mode. Example: add mode, Notspecified, PupilID_PupilLK Nothing gives
                            ' False; the same data in edit mode gives True.
                            If PupilID_NationalityCode = "" Then
                                PupilID_NationalityCode_Visible = False
                            Else
                                PupilID_NationalityCode_Visible = True
                            End If
                        ' Outside add mode, the content is ignored: edit, view and list modes show
                        ' the field even when the code is blank.
                        Case vmEditMode
                            PupilID_NationalityCode_Visible = True
                        Case vmLabelMode
                            PupilID_NationalityCode_Visible = True
                        Case vmInvoiceMode
                            PupilID_NationalityCode_Visible = True
                        Case Else
                            PupilID_NationalityCode_Visible = False
                    End Select
                Case Else
                    PupilID_NationalityCode_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>EthnicGroup"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' Design mode returns a fixed, non-Nothing Guid placeholder, parsed on every read, so
            ' the Is Nothing test in the visibility getter treats the field as filled in the
            ' designer.
            If (IsDesignMode() = True) Then
                PupilID_EthnicGroup = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Through ?., this gives a Guid? that is Nothing both when no pupil is loaded and
                ' when the pupil has no ethnic group set. The two cases cannot be told apart here.
                PupilID_EthnicGroup = PupilID_PupilLK?.EthnicGroup
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_EthnicGroup", ProposedLabel="Ethnic Group") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", sOutValue) = False Then
                ' The language key and the fallback text differ only in spacing, matching the
                ' ProposedLabel "Ethnic Group" in the summary.
                sOutValue = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            PupilID_EthnicGroup_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            ' The same three-step order applies as for the other fields: the user override first,
            ' then the default for the view mode, then hidden for anything unrecognised.
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case CheckVisibilityEnum.Hide
                    PupilID_EthnicGroup_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_EthnicGroup_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' For a Guid? field, add mode tests Is Nothing instead of comparing
                            ' with "". Any stored Guid, whatever its value, makes the field
                            ' visible.
                            If (PupilID_EthnicGroup Is Nothing) Then
                                PupilID_EthnicGroup_Visible = False
                            Else
                                PupilID_EthnicGroup_Visible = True
                            End If
                        ' Edit mode always shows the field, so an existing record with no ethnic
                        ' group still displays the empty field.
                        Case vmEditMode
                            PupilID_EthnicGroup_Visible = True
                        Case vmLabelMode
                            PupilID_EthnicGroup_Visible = True
                        Case vmInvoiceMode
                            PupilID_EthnicGroup_Visible = True
                        Case Else
                            PupilID_EthnicGroup_Visible = False
                    End Select
                Case Else
                    PupilID_EthnicGroup_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>DOB"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If (IsDesignMode() = True) Then
                ' The design-time date is parsed with CDate, which reads the string under the
                ' current culture. It gives the designer a concrete date, which also lets the
                ' Formatted getter and the add-mode test run.
                PupilID_DOB = CDate("01-Jan-2000")
            Else
                ' A Date? result lets a missing pupil and a missing date of birth both come
                ' through as Nothing, which the Formatted and Visible getters check separately.
                PupilID_DOB = PupilID_PupilLK?.DOB
            End If

        End Get
    End Property

    ''' <summary>
    ''' FormattedValue UserGetFormattedValue("PupilID_DOB") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim sOutValue As String = ""
            ' A user formatter takes precedence. If UserGetFormattedValue returns True, its text
            ' is used unchanged, even when PupilID_DOB is Nothing, and the built-in format below
            ' is skipped.
            If UserGetFormattedValue("PupilID_DOB", sOutValue) = False Then
                ' Without a date of birth, the result stays the empty string it started as, so a
                ' bound text field shows blank instead of a default date.
                If PupilID_DOB.HasValue = True Then
                    ' The month abbreviation comes from CurrentUICulture, not CurrentCulture. The
                    ' yy part drops the century. Example: 5 March 2010 under an English UI culture
                    ' prints "05-Mar-10", and a date in 1910 would print the same last two digits.
                    sOutValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            PupilID_DOB_Formatted = sOutValue
        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_DOB", ProposedLabel="DOB") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_DOB", sOutValue) = False Then
                ' The language key and the fallback text are both "DOB", so without a user
                ' override the caption reads as the bare abbreviation unless the language lookup
                ' supplies other text.
                sOutValue = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            PupilID_DOB_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            ' The visibility key "PupilID_DOB" is the same one passed to UserGetFormattedValue and
            ' UserGetLabelDsc, keeping all user overrides for this field under one name.
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case CheckVisibilityEnum.Hide
                    PupilID_DOB_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_DOB_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' As with the Guid fields, add mode tests the nullable for Nothing: a
                            ' pupil with any date of birth set shows the field, and one without it
                            ' hides it.
                            If (PupilID_DOB Is Nothing) Then
                                PupilID_DOB_Visible = False
                            Else
                                PupilID_DOB_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_DOB_Visible = True
                        Case vmLabelMode
                            PupilID_DOB_Visible = True
                        Case vmInvoiceMode
                            PupilID_DOB_Visible = True
                        Case Else
                            PupilID_DOB_Visible = False
                    End Select
                Case Else
                    PupilID_DOB_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>Gender"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            ' Like EthnicGroup, the design-time value is a fixed non-Nothing Guid, so in the
            ' designer the field counts as filled and is shown even in add mode.
            If (IsDesignMode() = True) Then
                PupilID_Gender = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gender is read as a Guid?, not as text, so its displayed wording has to come
                ' from elsewhere in the class. This getter returns only the stored identifier.
                PupilID_Gender = PupilID_PupilLK?.Gender
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Gender", ProposedLabel="Gender") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_Gender", sOutValue) = False Then
                ' The language key and the fallback text are identical here, so a missing
                ' translation still yields the readable caption "Gender".
                sOutValue = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            PupilID_Gender_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            ' Hide from user code removes the field even in edit mode, where the default would
            ' have shown it.
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case CheckVisibilityEnum.Hide
                    PupilID_Gender_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Gender_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' In add mode, the field appears only once a Gender Guid is present on
                            ' the loaded pupil; a Nothing lookup hides it.
                            If (PupilID_Gender Is Nothing) Then
                                PupilID_Gender_Visible = False
                            Else
                                PupilID_Gender_Visible = True
                            End If
                        ' Edit, view and list modes ignore the value and show the field
                        ' unconditionally.
                        Case vmEditMode
                            PupilID_Gender_Visible = True
                        Case vmLabelMode
                            PupilID_Gender_Visible = True
                        Case vmInvoiceMode
                            PupilID_Gender_Visible = True
                        Case Else
                            PupilID_Gender_Visible = False
                    End Select
                Case Else
                    PupilID_Gender_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>FirstName"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            ' The design sample is wrapped in parentheses and named after the field, so each
            ' placeholder in the designer can be identified.
            If (IsDesignMode() = True) Then
                PupilID_FirstName = "(FirstName Value)"
            Else
                ' Although the region is labelled tblContact, the value is read from the same
                ' PupilID_PupilLK object as the tblPupil fields, so a single lookup feeds both
                ' groups.
                PupilID_FirstName = PupilID_PupilLK?.FirstName
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_FirstName", ProposedLabel="First Name") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_FirstName", sOutValue) = False Then
                ' Without a user override, the caption comes from the language key "FirstName",
                ' with "First Name" as the accompanying text.
                sOutValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            PupilID_FirstName_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case CheckVisibilityEnum.Hide
                    PupilID_FirstName_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_FirstName_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' Because of the Nothing-equals-empty comparison, a first name of ""
                            ' and a missing pupil behave the same: both hide the field when
                            ' adding. Any non-empty name, even a single space, shows it.
                            If PupilID_FirstName = "" Then
                                PupilID_FirstName_Visible = False
                            Else
                                PupilID_FirstName_Visible = True
                            End If
                        ' Edit mode shows the first name field whether or not a name is present.
                        Case vmEditMode
                            PupilID_FirstName_Visible = True
                        Case vmLabelMode
                            PupilID_FirstName_Visible = True
                        Case vmInvoiceMode
                            PupilID_FirstName_Visible = True
                        Case Else
                            PupilID_FirstName_Visible = False
                    End Select
                Case Else
                    PupilID_FirstName_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>AddressLine1"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            ' The design-time sample is non-empty, so the add-mode test passes in the designer and
            ' the field is laid out as visible.
            If (IsDesignMode() = True) Then
                PupilID_AddressLine1 = "(AddressLine1 Value)"
            Else
                ' Like the other contact fields, this returns Nothing rather than failing when no
                ' pupil lookup is present.
                PupilID_AddressLine1 = PupilID_PupilLK?.AddressLine1
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_AddressLine1", ProposedLabel="Address Line 1") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", sOutValue) = False Then
                sOutValue = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            PupilID_AddressLine1_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    PupilID_AddressLine1_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_AddressLine1_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' In add mode, the first address line appears only when non-empty.
                            ' Example: the lookup holds "" and the mode is add, so the result is
                            ' False; change the mode to list and the result is True.
                            If PupilID_AddressLine1 = "" Then
                                PupilID_AddressLine1_Visible = False
                            Else
                                PupilID_AddressLine1_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_AddressLine1_Visible = True
                        Case vmLabelMode
                            PupilID_AddressLine1_Visible = True
                        Case vmInvoiceMode
                            PupilID_AddressLine1_Visible = True
                        Case Else
                            PupilID_AddressLine1_Visible = False
                    End Select
                Case Else
                    PupilID_AddressLine1_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>AddressLine2"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            ' A separate design-time placeholder, named after this field, tells it apart from the
            ' first address line in the designer.
            If (IsDesignMode() = True) Then
                PupilID_AddressLine2 = "(AddressLine2 Value)"
            Else
                ' The second address line is read independently of the first, so it can be Nothing
                ' while the first has text.
                PupilID_AddressLine2 = PupilID_PupilLK?.AddressLine2
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_AddressLine2", ProposedLabel="Address Line 2") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", sOutValue) = False Then
                ' The key "AddressLine2" keeps the second line's caption separate from the first,
                ' so the two can be translated or overridden independently.
                sOutValue = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            PupilID_AddressLine2_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            ' The visibility of the second line is decided on its own key, so user code can hide
            ' it while still showing the first line.
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    PupilID_AddressLine2_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_AddressLine2_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' The add-mode test looks only at this line's own value. A filled
                            ' first line does not make an empty second line visible.
                            If PupilID_AddressLine2 = "" Then
                                PupilID_AddressLine2_Visible = False
                            Else
                                PupilID_AddressLine2_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_AddressLine2_Visible = True
                        Case vmLabelMode
                            PupilID_AddressLine2_Visible = True
                        Case vmInvoiceMode
                            PupilID_AddressLine2_Visible = True
                        Case Else
                            PupilID_AddressLine2_Visible = False
                    End Select
                Case Else
                    PupilID_AddressLine2_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>Town"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' The placeholder keeps the same "(Name Value)" shape as the other text fields.
            If (IsDesignMode() = True) Then
                PupilID_Town = "(Town Value)"
            Else
                ' The town value comes directly from the lookup object. No trimming or formatting
                ' is applied before the empty test below.
                PupilID_Town = PupilID_PupilLK?.Town
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Town", ProposedLabel="Town") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_Town", sOutValue) = False Then
                ' The key and the fallback text are the same single word, so no spacing differs
                ' between them.
                sOutValue = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            PupilID_Town_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case CheckVisibilityEnum.Hide
                    PupilID_Town_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Town_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' Because the text is not trimmed, a town holding only spaces counts
                            ' as non-empty and shows in add mode.
                            If PupilID_Town = "" Then
                                PupilID_Town_Visible = False
                            Else
                                PupilID_Town_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_Town_Visible = True
                        Case vmLabelMode
                            PupilID_Town_Visible = True
                        Case vmInvoiceMode
                            PupilID_Town_Visible = True
                        Case Else
                            PupilID_Town_Visible = False
                    End Select
                Case Else
                    PupilID_Town_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>County"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            ' The design-time sample gives the county field visible text in the designer without a
            ' loaded pupil.
            If (IsDesignMode() = True) Then
                PupilID_County = "(County Value)"
            Else
                ' The county is passed through exactly as the lookup holds it, including Nothing
                ' when there is no lookup object.
                PupilID_County = PupilID_PupilLK?.County
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_County", ProposedLabel="County") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_County", sOutValue) = False Then
                ' The caption lookup uses the short key "County"; the prefixed key is reserved for
                ' the user override just above.
                sOutValue = XperiosLanguage.GetLanguageString("County", "County")
            End If
            PupilID_County_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case CheckVisibilityEnum.Hide
                    PupilID_County_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_County_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' An empty or missing county hides the field only in add mode; the
                            ' three other named modes show it.
                            If PupilID_County = "" Then
                                PupilID_County_Visible = False
                            Else
                                PupilID_County_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_County_Visible = True
                        Case vmLabelMode
                            PupilID_County_Visible = True
                        Case vmInvoiceMode
                            PupilID_County_Visible = True
                        Case Else
                            PupilID_County_Visible = False
                    End Select
                Case Else
                    PupilID_County_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>PostCode"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            ' The design-time sample is a readable string that names the field; it is shown only
            ' in the designer.
            If (IsDesignMode() = True) Then
                PupilID_PostCode = "(PostCode Value)"
            Else
                ' The post code is returned exactly as the lookup holds it; this getter neither
                ' upper-cases nor validates it.
                PupilID_PostCode = PupilID_PupilLK?.PostCode
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_PostCode", ProposedLabel="Post Code") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_PostCode", sOutValue) = False Then
                ' The fallback caption splits the key into two words, "Post Code", matching the
                ' ProposedLabel in the summary.
                sOutValue = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            PupilID_PostCode_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case CheckVisibilityEnum.Hide
                    PupilID_PostCode_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_PostCode_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' In add mode, the field is visible only when a post code value is
                            ' present; a blank or Nothing value keeps it hidden.
                            If PupilID_PostCode = "" Then
                                PupilID_PostCode_Visible = False
                            Else
                                PupilID_PostCode_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_PostCode_Visible = True
                        Case vmLabelMode
                            PupilID_PostCode_Visible = True
                        Case vmInvoiceMode
                            PupilID_PostCode_Visible = True
                        Case Else
                            PupilID_PostCode_Visible = False
                    End Select
                Case Else
                    PupilID_PostCode_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>CountryCode"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            ' The design sample is longer than the MaxLength of 3 declared in the attribute above.
            ' This getter is read-only, so no length check applies to the sample.
            If (IsDesignMode() = True) Then
                PupilID_CountryCode = "(CountryCode Value)"
            Else
                ' The country code is read from the pupil lookup like the other contact fields, so
                ' it follows whichever record PupilID_PupilLK currently returns.
                PupilID_CountryCode = PupilID_PupilLK?.CountryCode
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_CountryCode", ProposedLabel="Country Code") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", sOutValue) = False Then
                ' The fallback caption "Country Code" is kept separate from the nationality
                ' caption, although both are short codes on the same pupil.
                sOutValue = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            PupilID_CountryCode_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case CheckVisibilityEnum.Hide
                    PupilID_CountryCode_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_CountryCode_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' This add-mode test mirrors the one for NationalityCode: a missing or
                            ' blank code hides the field until a value exists.
                            If PupilID_CountryCode = "" Then
                                PupilID_CountryCode_Visible = False
                            Else
                                PupilID_CountryCode_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_CountryCode_Visible = True
                        Case vmLabelMode
                            PupilID_CountryCode_Visible = True
                        Case vmInvoiceMode
                            PupilID_CountryCode_Visible = True
                        Case Else
                            PupilID_CountryCode_Visible = False
                    End Select
                Case Else
                    PupilID_CountryCode_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>Email"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            ' The design sample only names the field. The getter does not check that the value is
            ' a well-formed email address.
            If (IsDesignMode() = True) Then
                PupilID_Email = "(Email Value)"
            Else
                ' Email passes through unchanged; a Nothing lookup gives Nothing, which the
                ' visibility check treats as empty.
                PupilID_Email = PupilID_PupilLK?.Email
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Email", ProposedLabel="Email") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_Email", sOutValue) = False Then
                ' Without a user override, the caption is looked up by the key "Email", and the
                ' same word is passed as the text.
                sOutValue = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            PupilID_Email_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case CheckVisibilityEnum.Hide
                    PupilID_Email_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Email_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' In add mode, the email field shows once an address is present, so a
                            ' partly filled record displays only the fields that already have
                            ' values.
                            If PupilID_Email = "" Then
                                PupilID_Email_Visible = False
                            Else
                                PupilID_Email_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_Email_Visible = True
                        Case vmLabelMode
                            PupilID_Email_Visible = True
                        Case vmInvoiceMode
                            PupilID_Email_Visible = True
                        Case Else
                            PupilID_Email_Visible = False
                    End Select
                Case Else
                    PupilID_Email_Visible = False
            End Select
        End Get
    End Property
#End Region
#Region "tblContact>Mobile1"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            ' Mobile1 has its own sample string so the designer shows the field as filled.
            If (IsDesignMode() = True) Then
                PupilID_Mobile1 = "(Mobile1 Value)"
            Else
                ' The mobile number is returned as stored, with no formatting, so any separators
                ' in the data appear as they are.
                PupilID_Mobile1 = PupilID_PupilLK?.Mobile1
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Mobile1", ProposedLabel="Mobile 1") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", sOutValue) = False Then
                ' The fallback caption "Mobile 1" keeps the digit, which allows further numbered
                ' mobile fields to have their own captions.
                sOutValue = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            PupilID_Mobile1_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case CheckVisibilityEnum.Hide
                    PupilID_Mobile1_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Mobile1_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' Example: add mode with a stored mobile number shows the field; the
                            ' same record with an empty number hides it until the mode changes or
                            ' user code returns Show.
                            If PupilID_Mobile1 = "" Then
                                PupilID_Mobile1_Visible = False
                            Else
                                PupilID_Mobile1_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_Mobile1_Visible = True
                        Case vmLabelMode
                            PupilID_Mobile1_Visible = True
                        Case vmInvoiceMode
                            PupilID_Mobile1_Visible = True
                        Case Else
                            PupilID_Mobile1_Visible = False
                    End Select
                Case Else
                    PupilID_Mobile1_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>LandLine1"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            ' The land-line sample follows the same pattern, so both phone fields appear filled in
            ' the designer.
            If (IsDesignMode() = True) Then
                PupilID_LandLine1 = "(LandLine1 Value)"
            Else
                ' The land-line value is read separately from Mobile1, so each phone field's
                ' add-mode visibility depends only on its own value.
                PupilID_LandLine1 = PupilID_PupilLK?.LandLine1
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_LandLine1", ProposedLabel="Land Line 1") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", sOutValue) = False Then
                sOutValue = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            PupilID_LandLine1_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case CheckVisibilityEnum.Hide
                    PupilID_LandLine1_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_LandLine1_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' A missing land line hides this field in add mode even when a mobile
                            ' number is present.
                            If PupilID_LandLine1 = "" Then
                                PupilID_LandLine1_Visible = False
                            Else
                                PupilID_LandLine1_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_LandLine1_Visible = True
                        Case vmLabelMode
                            PupilID_LandLine1_Visible = True
                        Case vmInvoiceMode
                            PupilID_LandLine1_Visible = True
                        Case Else
                            PupilID_LandLine1_Visible = False
                    End Select
                Case Else
                    PupilID_LandLine1_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>ZendevioContactID"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' This identifier field uses the same fixed non-Nothing Guid placeholder in design
            ' mode, so the designer treats it as present.
            If (IsDesignMode() = True) Then
                PupilID_ZendevioContactID = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The contact identifier is a Guid?, so a pupil with no linked identifier and a
                ' missing lookup both yield Nothing.
                PupilID_ZendevioContactID = PupilID_PupilLK?.ZendevioContactID
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_ZendevioContactID", ProposedLabel="Zendevio Contact ID") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", sOutValue) = False Then
                ' The fallback caption spells the field name with spaces, as given in the
                ' ProposedLabel in the summary.
                sOutValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            PupilID_ZendevioContactID_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    PupilID_ZendevioContactID_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_ZendevioContactID_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' In add mode, this field is hidden until an identifier exists. Like
                            ' the other Guid fields, the test is Is Nothing, not a comparison with
                            ' any particular value.
                            If (PupilID_ZendevioContactID Is Nothing) Then
                                PupilID_ZendevioContactID_Visible = False
                            Else
                                PupilID_ZendevioContactID_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_ZendevioContactID_Visible = True
                        Case vmLabelMode
                            PupilID_ZendevioContactID_Visible = True
                        Case vmInvoiceMode
                            PupilID_ZendevioContactID_Visible = True
                        Case Else
                            PupilID_ZendevioContactID_Visible = False
                    End Select
                Case Else
                    PupilID_ZendevioContactID_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblContact>BlockAllCommunication"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' In design mode, the flag reads False, so the designer shows the unset state.
            If (IsDesignMode() = True) Then
                PupilID_BlockAllCommunication = False
            Else
                ' Applying ?. to a Boolean member yields a nullable result. If(..., False) turns a
                ' missing lookup into False, so the property can return a plain Boolean.
                PupilID_BlockAllCommunication = If(PupilID_PupilLK?.BlockAllCommunication, False)
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_BlockAllCommunication", ProposedLabel="Block All Communication") for fields of tblContact
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", sOutValue) = False Then
                ' The caption falls back to "Block All Communication" under the short key, unless
                ' user code supplies its own wording.
                sOutValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            PupilID_BlockAllCommunication_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    PupilID_BlockAllCommunication_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_BlockAllCommunication_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    ' A Boolean cannot be blank, so this flag has no add-mode value test. It shows
                    ' in all four named modes, including when its value is False.
                    Select Case ViewMode
                        Case vmNewMode
                            PupilID_BlockAllCommunication_Visible = True
                        Case vmEditMode
                            PupilID_BlockAllCommunication_Visible = True
                        Case vmLabelMode
                            PupilID_BlockAllCommunication_Visible = True
                        Case vmInvoiceMode
                            PupilID_BlockAllCommunication_Visible = True
                        Case Else
                            PupilID_BlockAllCommunication_Visible = False
                    End Select
                Case Else
                    PupilID_BlockAllCommunication_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "Archived"
    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Archive", ProposedLabel="Archive") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim sOutValue As String = ""
            ' The Archive caption uses the key "PupilID_Archive". In this file, it is paired with
            ' a visibility getter but not with a value getter.
            If UserGetLabelDsc("PupilID_Archive", sOutValue) = False Then
                sOutValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            PupilID_Archive_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case CheckVisibilityEnum.Hide
                    PupilID_Archive_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Archive_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    ' With no value to test, the default for Archive is visible in every named
                    ' mode; only user code or an unrecognised mode hides it.
                    Select Case ViewMode
                        Case vmNewMode
                            PupilID_Archive_Visible = True
                        Case vmEditMode
                            PupilID_Archive_Visible = True
                        Case vmLabelMode
                            PupilID_Archive_Visible = True
                        Case vmInvoiceMode
                            PupilID_Archive_Visible = True
                        Case Else
                            PupilID_Archive_Visible = False
                    End Select
                Case Else
                    PupilID_Archive_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>Contact2IncludeInCorrespondence"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            ' The design-time default is False, like the other Boolean flags, so no lookup is
            ' needed in the designer.
            If (IsDesignMode() = True) Then
                PupilID_Contact2IncludeInCorrespondence = False
            Else
                ' A missing pupil lookup reads as False, so callers cannot tell "not loaded" from
                ' "not included".
                PupilID_Contact2IncludeInCorrespondence = If(PupilID_PupilLK?.Contact2IncludeInCorrespondence, False)
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", ProposedLabel="Contact 2 Include In Correspondence") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", sOutValue) = False Then
                ' The fallback caption is the longest in this file and follows the ProposedLabel
                ' in the summary word for word.
                sOutValue = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If
            PupilID_Contact2IncludeInCorrespondence_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case CheckVisibilityEnum.Hide
                    PupilID_Contact2IncludeInCorrespondence_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Contact2IncludeInCorrespondence_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    ' Like the other flags, this one is shown by default in all four named modes,
                    ' whatever its value.
                    Select Case ViewMode
                        Case vmNewMode
                            PupilID_Contact2IncludeInCorrespondence_Visible = True
                        Case vmEditMode
                            PupilID_Contact2IncludeInCorrespondence_Visible = True
                        Case vmLabelMode
                            PupilID_Contact2IncludeInCorrespondence_Visible = True
                        Case vmInvoiceMode
                            PupilID_Contact2IncludeInCorrespondence_Visible = True
                        Case Else
                            PupilID_Contact2IncludeInCorrespondence_Visible = False
                    End Select
                Case Else
                    PupilID_Contact2IncludeInCorrespondence_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>MatureStudent"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            ' Design mode returns False, so the designer shows the flag without touching
            ' PupilID_PupilLK.
            If (IsDesignMode() = True) Then
                PupilID_MatureStudent = False
            Else
                ' If(..., False) maps a Nothing lookup to False, the same rule used for the other
                ' Boolean flags in this file.
                PupilID_MatureStudent = If(PupilID_PupilLK?.MatureStudent, False)
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_MatureStudent", ProposedLabel="Mature Student") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_MatureStudent", sOutValue) = False Then
                sOutValue = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            PupilID_MatureStudent_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case CheckVisibilityEnum.Hide
                    PupilID_MatureStudent_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_MatureStudent_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    ' No value test appears in add mode: the mature-student flag is visible there
                    ' whether it is True or False.
                    Select Case ViewMode
                        Case vmNewMode
                            PupilID_MatureStudent_Visible = True
                        Case vmEditMode
                            PupilID_MatureStudent_Visible = True
                        Case vmLabelMode
                            PupilID_MatureStudent_Visible = True
                        Case vmInvoiceMode
                            PupilID_MatureStudent_Visible = True
                        Case Else
                            PupilID_MatureStudent_Visible = False
                    End Select
                Case Else
                    PupilID_MatureStudent_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>Pronouns"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' Pronouns gets its own design-time sample, so the field shows as filled in the
            ' designer and passes the add-mode test.
            If (IsDesignMode() = True) Then
                PupilID_Pronouns = "(Pronouns Value)"
            Else
                ' Pronouns is free text read straight from the lookup; Nothing comes back when no
                ' pupil is loaded.
                PupilID_Pronouns = PupilID_PupilLK?.Pronouns
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_Pronouns", ProposedLabel="Pronouns") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_Pronouns", sOutValue) = False Then
                ' The key and the fallback text are the same word, so an untranslated caption
                ' still reads correctly.
                sOutValue = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            PupilID_Pronouns_Label = sOutValue
        End Get
    End Property

    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case CheckVisibilityEnum.Hide
                    PupilID_Pronouns_Visible = False
                Case CheckVisibilityEnum.Show
                    PupilID_Pronouns_Visible = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case vmNewMode
                            ' Pronouns uses the same add-mode rule as the other text fields: the
                            ' field is hidden while the value is blank or missing.
                            If PupilID_Pronouns = "" Then
                                PupilID_Pronouns_Visible = False
                            Else
                                PupilID_Pronouns_Visible = True
                            End If
                        Case vmEditMode
                            PupilID_Pronouns_Visible = True
                        Case vmLabelMode
                            PupilID_Pronouns_Visible = True
                        Case vmInvoiceMode
                            PupilID_Pronouns_Visible = True
                        Case Else
                            PupilID_Pronouns_Visible = False
                    End Select
                Case Else
                    PupilID_Pronouns_Visible = False
            End Select
        End Get
    End Property

#End Region
#Region "tblPupil>GenderSelfIdentify"
    ''' <summary>
    ''' misDiscardChanges:=True
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' The design-time sample for GenderSelfIdentify follows the "(Name Value)" shape used
            ' by every text field.
            If (IsDesignMode() = True) Then
                PupilID_GenderSelfIdentify = "(GenderSelfIdentify Value)"
            Else
                ' This free-text value is read separately from the Gender Guid, so either can be
                ' set without the other.
                PupilID_GenderSelfIdentify = PupilID_PupilLK?.GenderSelfIdentify
            End If

        End Get
    End Property

    ''' <summary>
    ''' LabelDsc UserGetLabelDsc("PupilID_GenderSelfIdentify", ProposedLabel="Gender Self Identify") for fields of tblPupil
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim sOutValue As String = ""
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", sOutValue) = False Then
                ' The fallback caption "Gender Self Identify" is used only when UserGetLabelDsc
                ' reports no user caption for this key.
                sOutValue = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            PupilID_GenderSelfIdentify_Label = sOutValue
        End Get
    End Property
#End Region

End Class
