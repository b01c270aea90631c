' Exposes read-only display properties for the tuition applicant view model, covering fields of a
' related subsidy record and a related teacher record, so a view can bind each field's value,
' formatted text, label and visibility. Each value property first returns a fixed sample in design
' mode. Otherwise it reads the related record through Subsidy_SubsidyLK or TeacherID_TeacherLK and
' falls back to a type default when that record is Nothing. Formatted and label properties let the
' hooks UserGetFormattedValue and UserGetLabelDsc answer first, then fall back to built-in
' formatting or XperiosLanguage text keyed by the column name. Visible properties ask
' UserCodeCheckVisibility first and consult ViewMode only when it returns Notspecified; in list
' mode that decision often depends on whether the value property is empty.
#Region "Option Statements"
Option Explicit On
Option Strict On
Option Infer On
#End Region

#Region "Imports Statements"

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.SceneMachine


Imports Tortenix.Xperios.Models

#End Region

Public Partial Class TuitionApplicantViewModel


#Region "Subsidy fields"

    ''' <summary>
    ''' The attribute pairs the property with the table name tblSubsidy and the column SubsidyValue;
    ''' every value property below carries the same kind of table and column pair.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get

            ' In design mode the getter returns before reading Subsidy_SubsidyLK, so a designer
            ' preview never needs a related record; the sample 1 is non-zero and would pass the
            ' list-mode zero check in Subsidy_SubsidyValue_Visible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The related subsidy is fetched again on every read, because nothing here caches it;
            ' the value, formatted and list-mode visibility properties each trigger their own call
            ' to Subsidy_SubsidyLK.
            Dim LK = Me.Subsidy_SubsidyLK

            If LK Is Nothing Then
                ' With no linked subsidy the amount reads as 0, so callers cannot tell a missing
                ' subsidy from a stored zero amount.
                Return 0
            End If

            Return LK.SubsidyValue

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get

            Dim Result As String = ""

            ' The user hook takes priority when it returns True, and whatever text is left in
            ' Result is returned unchanged, even if it is blank.
            If Me.UserGetFormattedValue("Subsidy_SubsidyValue", Result) Then
                Return Result
            End If

            ' The fallback formats the Single with the current culture's default number format, so
            ' 0.5 appears as 0.5 or 0,5 depending on the decimal separator; a missing subsidy
            ' appears as 0.
            Return String.Format("{0}", Me.Subsidy_SubsidyValue)


        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get

            Dim Result As String = ""

            ' The label lookup tries the user hook first, keyed by the full property-style name
            ' Subsidy_SubsidyValue, and only then the language table.
            If Me.UserGetLabelDsc("Subsidy_SubsidyValue", Result) Then
                Return Result
            End If

            ' The language key is the bare column name without the Subsidy_ prefix, so any field
            ' that shares this column name also shares the translated text; the second argument is
            ' the English default.
            Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get

            ' The hook's Hide and Show answers are final. Notspecified defers to the view mode,
            ' and any other enum value falls through to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode a zero amount hides the field. For example, a subsidy of 0
                        ' or no linked subsidy gives False, while 12.5 gives True; every other
                        ' view mode shows the field regardless of value.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.Subsidy_SubsidyValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                ' An enum value outside the three handled cases hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Boolean flags follow the same pattern as the amount, but they return False both in design
    ''' mode and when no subsidy is linked, so a missing record reads the same as a flag that is
    ''' off.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            ' A missing subsidy and a subsidy whose flag is False cannot be told apart by callers
            ' of this property.
            If LK Is Nothing Then
                Return False
            End If

            Return LK.SubsidyCoversOutOfSchoolActivity

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get

            Dim Result As String = ""

            ' The label hook key keeps the Subsidy_ prefix, while the language-table key below
            ' drops it.
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This flag has no list-mode rule: the inner Select holds only Case Else, so
                    ' with Notspecified the field shows in every view mode, even when no subsidy
                    ' is linked.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the tuition-coverage flag, with the same False fallbacks as the other subsidy flags.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            ' Returning False here instead of throwing lets a view bind to this flag before any
            ' subsidy has been chosen.
            If LK Is Nothing Then
                Return False
            End If

            Return LK.SubsidyCoversTuition

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get

            ' A False value does not hide this field in list mode; only the hook can hide it.
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the hire-coverage flag, read from the same related subsidy record as the other
    ''' flags.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            If LK Is Nothing Then
                Return False
            End If

            ' The value comes straight from the record without conversion, so it reflects whatever
            ' the subsidy object currently holds.
            Return LK.SubsidyCoversHire

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")

        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A Byte limits the school year to 0 through 255. Design mode returns 1 and a missing subsidy
    ''' returns 0, so 0 cannot be told apart from a stored 0.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            If LK Is Nothing Then
                Return 0
            End If

            ' The value is returned as read from the related record, with no range check against
            ' ToSchoolYear.
            Return LK.FromSchoolYear

        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")

        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike SubsidyValue, the school-year fields have no list-mode zero rule, so
                    ' the 0 produced by a missing subsidy is still shown in list mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            If LK Is Nothing Then
                ' Like FromSchoolYear, a missing subsidy yields 0 rather than Nothing, because
                ' Byte is not nullable here.
                Return 0
            End If

            Return LK.ToSchoolYear

        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_ToSchoolYear", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")

        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' LimitToOne is another Boolean flag; it reads as False with no subsidy or in design mode.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            If LK Is Nothing Then
                Return False
            End If

            Return LK.LimitToOne

        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_LimitToOne", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")

        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get

            ' With Notspecified the field shows in every view mode, whatever the flag's value.
            Select Case Me.UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' OfferApplicants is read from the related subsidy each time; repeated reads can differ if
    ''' that record changes between them.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LK = Me.Subsidy_SubsidyLK

            If LK Is Nothing Then
                Return False
            End If

            Return LK.OfferApplicants

        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_OfferApplicants", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")

        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get

            ' The hook result decides first; without it, every view mode shows this flag.
            Select Case Me.UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This label for the Archive field resolves like the others: the hook is tried with the key
    ''' Subsidy_Archive, then the language table with the bare key Archive.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("Subsidy_Archive", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")

        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get

            ' Archive visibility depends only on the hook: with Notspecified every view mode shows
            ' it.
            Select Case Me.UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property


#End Region


#Region "TeacherID fields"

    ''' <summary>
    ''' Teacher fields read from the record returned by TeacherID_TeacherLK. The nullable Date lets
    ''' both a missing teacher and a blank date come out as Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get

            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is built from a literal with CDate, so the preview shows
                ' a filled-in date and the list-mode presence check would pass.
                Return CDate("01-Jan-2000")
            End If

            ' The related teacher is re-read on every call, in the same way Subsidy_SubsidyLK is
            ' for the subsidy fields.
            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                ' For Date?, Return Nothing produces a nullable with no value rather than the
                ' minimum Date.
                Return Nothing
            End If

            Return LK.DateStarted

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get

            Dim Result As String = ""

            ' A True result from the hook short-circuits the date formatting below, even for a
            ' teacher with no date.
            If Me.UserGetFormattedValue("TeacherID_DateStarted", Result) Then
                Return Result
            End If

            ' The expression groups as (TeacherID_DateStarted Is Nothing) = False, because Is and
            ' = share precedence and associate left to right, so the branch runs only when a date
            ' is present.
            If Me.TeacherID_DateStarted Is Nothing = False Then
                ' The nullable is boxed as its underlying Date, so the dd-MMM-yy pattern applies:
                ' a two-digit day, the current UI culture's abbreviated month name and a two-digit
                ' year, for example day 5 of March giving 05-Mar- followed by two year digits.
                Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateStarted)
            End If

            ' When there is no hook text and no date, the result is a blank string rather than
            ' Nothing, so a binding always receives a string.
            Return ""

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_DateStarted", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("DateStarted", "Date Started")

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode the start date shows only when one is present; a missing
                        ' teacher also hides it.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_DateStarted Is Nothing = False Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The finish date has the same nullable shape and fallbacks as DateStarted.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.DateFinished

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get

            Dim Result As String = ""

            If Me.UserGetFormattedValue("TeacherID_DateFinished", Result) Then
                Return Result
            End If

            ' The getter runs twice here, once for the presence test and once for formatting, and
            ' each run goes through TeacherID_TeacherLK again.
            If Me.TeacherID_DateFinished Is Nothing = False Then
                Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateFinished)
            End If

            Return ""

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_DateFinished", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")

        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode, a teacher with no finish date hides this field, just as an
                        ' absent teacher does.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_DateFinished Is Nothing = False Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is only an argument to the attribute; this getter does not truncate or check
    ''' the length.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(PayReference Value)"
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                ' For strings, a missing teacher returns Nothing rather than blank text, so a
                ' caller using Is Nothing sees a difference that the = operator below does not.
                Return Nothing
            End If

            Return LK.PayReference

        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_PayReference", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")

        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' VB string equality treats Nothing as equal to a zero-length string, so
                        ' in list mode both a blank pay reference and a missing teacher hide this
                        ' field.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_PayReference = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The date of birth follows the same nullable Date pattern as the start and finish dates.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date?
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.DOB

        End Get
    End Property

    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get

            Dim Result As String = ""

            If Me.UserGetFormattedValue("TeacherID_DOB", Result) Then
                Return Result
            End If

            If Me.TeacherID_DOB Is Nothing = False Then
                ' The date of birth uses the same culture-dependent dd-MMM-yy pattern as the other
                ' teacher dates, so all three read alike.
                Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DOB)
            End If

            Return ""

        End Get
    End Property

    Public ReadOnly Property TeacherID_DOB_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_DOB", Result) Then
                Return Result
            End If

            ' DOB is used both as the language key and as the default text.
            Return XperiosLanguage.GetLanguageString("DOB", "DOB")

        End Get
    End Property

    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode the field shows only when a date of birth is present.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_DOB Is Nothing = False Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' QualifiedTeacher falls back to False, so an unlinked teacher reads as not qualified.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return False
            End If

            Return LK.QualifiedTeacher

        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_QualifiedTeacher", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")

        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified the field is shown in every mode, including list mode,
                    ' whether the flag is True or False.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=12 is carried on the attribute; the getter returns the stored text unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(DfEENo Value)"
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.DfEENo

        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_DfEENo", Result) Then
                Return Result
            End If

            ' The default text is passed as written and is used only when the language table
            ' supplies none.
            Return XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")

        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode the field is hidden for both Nothing and blank text, for
                        ' the same reason as PayReference.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_DfEENo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' TravelBase is text with MaxLength:=30 on the attribute; a missing teacher gives Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(TravelBase Value)"
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.TravelBase

        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_TravelBase", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")

        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Blank or missing text hides TravelBase in list mode; every other view
                        ' mode shows it.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_TravelBase = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid taken from the teacher record; the view receives the identifier itself, and
    ''' nothing here resolves it to display text.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                ' The design-mode branch parses a constant Guid, so the nullable has a value in
                ' previews.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                ' A missing teacher gives a nullable with no value, which the list-mode rule below
                ' treats as absent.
                Return Nothing
            End If

            Return LK.Area

        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_Area", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("Area", "Area")

        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode the field shows only when the nullable Guid has a value;
                        ' any value counts, including the design-mode constant.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_Area Is Nothing = False Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Faculty is another nullable Guid from the teacher record, with the same Nothing fallback as
    ''' Area.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.Faculty

        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_Faculty", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("Faculty", "Faculty")

        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode, a faculty with no value hides the field, just as an absent
                        ' teacher does.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_Faculty Is Nothing = False Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' LineManager is another nullable Guid read from the teacher record each time.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.LineManager

        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_LineManager", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("LineManager", "Line Manager")

        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode the field shows only when a line manager identifier is
                        ' present.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_LineManager Is Nothing = False Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The qualification text has MaxLength:=1000 on the attribute, and the getter returns it
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(TeacherQualification Value)"
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            Return LK.TeacherQualification

        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get

            Dim Result As String = ""

            If Me.UserGetLabelDsc("TeacherID_TeacherQualification", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")

        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In list mode the field is hidden for both Nothing and blank text,
                        ' because VB's = operator treats them as equal.
                        Case TortenixCoreEnums.ViewModeEnum.List : If Me.TeacherID_TeacherQualification = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' BioText allows up to 10000 characters according to its attribute; a missing teacher gives
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(BioText Value)"
            End If

            Dim LK = Me.TeacherID_TeacherLK

            If LK Is Nothing Then
                Return Nothing
            End If

            ' The full biography text is returned as stored, with no trimming or shortening for
            ' list display.
            Return LK.BioText

        End Get
    End Property

    Public ReadOnly Property TeacherID_BioText_Label As String
        Get

            Dim Result As String = ""

            ' The hook key TeacherID_BioText keeps the relation prefix, while the language key
            ' below is the bare column name.
            If Me.UserGetLabelDsc("TeacherID_BioText", Result) Then
                Return Result
            End If

            Return XperiosLanguage.GetLanguageString("BioText", "Bio Text")

        End Get
    End Property

#End Region


End Class
