' Exposes the fields of a related hire record to a view as read-only properties. Each field gets a
' value property plus label and visibility companions, and the date and XML fields also get a
' formatted-text companion. Every value getter goes through the inherited HireID_HireLK and falls
' back to the type's default when that is Nothing, while design mode short-circuits to fixed
' placeholder values. The label, visibility and formatted companions first let user code decide
' through UserGetLabelDsc, UserCodeCheckVisibility or UserGetFormattedValue, and apply built-in
' rules only when that hook declines. The visibility and formatting companions call the value
' property, so they inherit its design-mode and missing-record behaviour.
Imports Tortenix.Xperios.Core

''' <summary>
''' Adds hire-related fields on top of PupilActivityViewModel. Nothing here writes back, and the
''' only inherited state consulted is HireID_HireLK, ViewMode and the user-code hooks.
''' </summary>
Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The attribute carries the source table and column name. Unlike the other dates, this
    ''' property is a plain DateTime rather than a nullable Date, so "no value" has to be expressed
    ''' through a sentinel instead of Nothing.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDateTime")>
    Public ReadOnly Property HireID_ApplicationDateTime As DateTime
        Get
            ' Design mode is tested before HireID_HireLK is touched, so a designer surface needs
            ' no loaded record. The string literal becomes a Date through Visual Basic's implicit
            ' string-to-date conversion.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' HireID_HireLK is read once into a local, so the Nothing test and the field read
                ' act on the same object instead of going through HireID_HireLK twice.
                Dim xHireObj = HireID_HireLK
                ' Returning Nothing from a DateTime property yields its default,
                ' DateTime.MinValue. The formatted and visibility properties below treat that
                ' value as "empty", so a missing hire record is indistinguishable from a stored
                ' MinValue.
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.ApplicationDateTime
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_ApplicationDateTime_Formatted As String
        Get
            Dim result As String = ""
            ' A user override wins outright. When UserGetFormattedValue returns True, whatever it
            ' placed in result is returned unchanged, even an empty string, and the MinValue check
            ' below is never reached.
            If UserGetFormattedValue("HireID_ApplicationDateTime", result) Then Return result

            ' Like the nullable date fields, an empty value gives an empty string. With no hire
            ' record, the MinValue default is treated as empty. The pattern gives a two-digit day,
            ' the abbreviated month name and a two-digit year. Month names follow CurrentUICulture,
            ' not CurrentCulture.
            If HireID_ApplicationDateTime = DateTime.MinValue Then Return result
            ' Worked example: 5 March 2021 under an English UI culture gives "05-Mar-21". Under
            ' another UI culture only the month abbreviation changes; the day-month-year order is
            ' fixed by the pattern.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ApplicationDateTime)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_ApplicationDateTime_Label As String
        Get

            Dim result As String = ""
            ' The override hook is keyed by the full property-style name
            ' "HireID_ApplicationDateTime", while the language lookup below is keyed by the bare
            ' column name. Renaming either key changes which entry is picked up.
            If UserGetLabelDsc("HireID_ApplicationDateTime", result) Then Return result

            ' The second argument is the English default text passed to the language lookup
            ' alongside the key.
            result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_ApplicationDateTime_Visible As Boolean
        Get
            ' Visibility is resolved in three tiers. An explicit Hide or Show from user code is
            ' final. Notspecified defers to the view mode and the current value, and any other
            ' enum value hides the field.
            Select Case UserCodeCheckVisibility("HireID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only Details mode suppresses empty values; every other view mode shows the
                    ' field regardless of its content.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Because the getter yields MinValue when there is no hire record,
                            ' Details mode hides this field both for an absent record and for a
                            ' stored MinValue.
                            If HireID_ApplicationDateTime = DateTime.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                ' This branch is reached only for CheckVisibilityEnum values other than the three
                ' handled above, and it hides the field.
                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- OfferDate
    <VSEditor("tblHire", "OfferDate")>
    Public ReadOnly Property HireID_OfferDate As Date?
        Get
            ' The design placeholder is converted to a Date and wrapped as a Date? that has a
            ' value. Designers therefore see a non-empty OfferDate, and the Details visibility
            ' check passes.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim xHireObj = HireID_HireLK
                ' For a nullable Date, Nothing is a real null. A missing hire record and an unset
                ' OfferDate therefore look identical to every caller.
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.OfferDate
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            ' The override is consulted before the null test, so user code can supply text even
            ' when OfferDate is unset.
            If UserGetFormattedValue("HireID_OfferDate", result) Then Return result
            ' A null date returns the empty string still held in result, matching the empty result
            ' used for the non-nullable application date.
            If HireID_OfferDate Is Nothing Then Return result

            ' A Date? that holds a value boxes as a plain Date, so the dd-MMM-yy pattern applies
            ' to it. For example, 31 December 1999 becomes "31-Dec-99" under an English UI
            ' culture.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_OfferDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_OfferDate_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_OfferDate", result) Then Return result

            result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The null test covers both an unset OfferDate and a missing hire
                            ' record, and either one hides the row in Details mode.
                            If HireID_OfferDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- AcceptedDate
    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same fixed placeholder is used for every date property, so in a designer all
                ' dates render alike.
                Return "01-Jan-2000"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' AcceptedDate passes through as the record's nullable value; no defaulting is
                ' applied when it is unset.
                Return xHireObj.AcceptedDate
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim result As String = ""
            ' Because the override runs first, user code can supply text for an AcceptedDate that
            ' is still Nothing.
            If UserGetFormattedValue("HireID_AcceptedDate", result) Then Return result
            If HireID_AcceptedDate Is Nothing Then Return result

            ' Example: 7 July 2023 gives "07-Jul-23". The two-digit year means dates a century
            ' apart, such as 2023 and 1923, produce the same text, so this string cannot be parsed
            ' back unambiguously.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_AcceptedDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_AcceptedDate", result) Then Return result

            result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode an AcceptedDate with no value is hidden; in any
                            ' other view mode it is shown as an empty slot.
                            If HireID_AcceptedDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- FinishDate
    <VSEditor("tblHire", "FinishDate")>
    Public ReadOnly Property HireID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning a non-null placeholder keeps FinishDate visible in a designer even
                ' when the view is in Details mode.
                Return "01-Jan-2000"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' Nothing is returned both for a missing record and for an unset FinishDate;
                ' callers cannot separate the two cases.
                Return xHireObj.FinishDate
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("HireID_FinishDate", result) Then Return result
            ' Without a date, the empty result is returned without formatting.
            If HireID_FinishDate Is Nothing Then Return result

            ' The pattern fixes the field order, but the month text depends on the UI culture. The
            ' same FinishDate can therefore render differently for users with different UI
            ' languages.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_FinishDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_FinishDate_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_FinishDate", result) Then Return result

            result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The hide-when-empty rule applies only when user code reports
                            ' Notspecified; an explicit Show still displays an empty FinishDate.
                            If HireID_FinishDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- StartDate
    <VSEditor("tblHire", "StartDate")>
    Public ReadOnly Property HireID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' StartDate follows the same design-time placeholder as the other dates.
                Return "01-Jan-2000"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' The hire record's StartDate is passed through unchanged, null included.
                Return xHireObj.StartDate
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_StartDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("HireID_StartDate", result) Then Return result
            ' The null check comes after the override hook, mirroring the other nullable dates.
            If HireID_StartDate Is Nothing Then Return result

            ' For example, 1 February 2024 renders as "01-Feb-24" under an English UI culture.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_StartDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_StartDate_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_StartDate", result) Then Return result

            result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details mode only when StartDate has no value or no hire
                            ' record is loaded.
                            If HireID_StartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- ServiceType
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Guid.Parse throws on malformed text, so this design-time literal must keep the
                ' standard hyphenated 8-4-4-4-12 form.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xHireObj = HireID_HireLK
                ' ServiceType is a non-nullable Guid, so Return Nothing yields the default Guid
                ' rather than a null. A null check cannot detect a missing hire record here.
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.ServiceType
            End If
        End Get
    End Property
    ''' <summary>
    ''' ServiceType has no formatted companion; only its label and visibility are exposed alongside
    ''' the raw Guid.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceType_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_ServiceType", result) Then Return result

            result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Both ViewMode branches return True, so with Notspecified this field always
                    ' shows. Unlike the nullable fields, there is no empty-value suppression in
                    ' Details mode, even when the hire record is missing.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            Return True
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    '-- Notes
    <VSEditor("tblHire", "Notes", MaxLength:=1000)>
    Public ReadOnly Property HireID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder is non-empty, so the Details-mode emptiness test below
                ' lets Notes show in a designer.
                Return "(Notes Value)"
            Else
                Dim xHireObj = HireID_HireLK
                ' For a String property, Nothing is a real null reference, unlike the DateTime,
                ' Guid and Integer getters, where Nothing becomes a default value.
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.Notes
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_Notes_Label As String
        Get

            Dim result As String = ""
            ' The override key "HireID_Notes" matches the visibility hook's key, so the same name
            ' is used across all of the field's companions.
            If UserGetLabelDsc("HireID_Notes", result) Then Return result

            result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Visual Basic's string = operator treats Nothing as equal to "". Both
                            ' a missing hire record and a blank note therefore hide Notes in
                            ' Details mode, and no separate null test is needed.
                            If HireID_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- AdditionalInformationForm
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is parsed into a Guid and then wrapped as a Guid? that has
                ' a value, so the null test below passes in a designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' AdditionalInformationForm is nullable, so an unset reference and a missing hire
                ' record both come back as Nothing.
                Return xHireObj.AdditionalInformationForm
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationForm", result) Then Return result

            result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Details mode hides the form reference when it has no value; other
                            ' view modes always show it.
                            If HireID_AdditionalInformationForm Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- AdditionalInformationXML
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is not XML, and in design mode it is handed to the XML
                ' formatter below as it stands.
                Return "(AdditionalInformationXML Value)"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.AdditionalInformationXML
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            ' The override hook can replace the formatted XML entirely, and that replacement is
            ' returned without being passed through the formatter.
            If UserGetFormattedValue("HireID_AdditionalInformationXML", result) Then Return result

            ' Unlike the date formatters, this path has no null or empty guard. Whatever the
            ' getter returns, including Nothing when the hire record is missing, goes straight to
            ' FormatXMLContent.
            result = Tortenix.Xperios.Core.CoreFunctions.FormatXMLContent(HireID_AdditionalInformationXML)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get

            Dim result As String = ""
            ' The label key here includes the XML suffix, so it is a different language entry from
            ' the one for AdditionalInformationForm.
            If UserGetLabelDsc("HireID_AdditionalInformationXML", result) Then Return result

            result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The = "" test also matches Nothing in Visual Basic, so missing XML
                            ' and a missing hire record both hide this field in Details mode.
                            If HireID_AdditionalInformationXML = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
    '-- ResourceGroup
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with ServiceType, Guid.Parse needs a well-formed literal here or design mode
                ' throws.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xHireObj = HireID_HireLK
                ' ResourceGroup is a non-nullable Guid, so a missing hire record yields the
                ' default Guid instead of a null.
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.ResourceGroup
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroup_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_ResourceGroup", result) Then Return result

            result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Both branches return True, so ResourceGroup is always shown when user code
                    ' does not decide, whatever its value or view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            Return True
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    '-- ResourceType
    <VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property HireID_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The parsed placeholder is wrapped as a Guid? with a value, so ResourceType
                ' counts as present in a designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' ResourceType keeps the record's nullability, unlike ResourceGroup, which is
                ' non-nullable.
                Return xHireObj.ResourceType
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_ResourceType_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_ResourceType", result) Then Return result

            result = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode only an absent ResourceType hides the row; a present
                            ' Guid always shows, whatever its value.
                            If HireID_ResourceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- Quantity
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property HireID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design-time quantity of 1 is non-zero, so the Details-mode check below keeps
                ' the field visible in a designer.
                Return 1
            Else
                Dim xHireObj = HireID_HireLK
                ' For an Integer property, Return Nothing yields 0, so a missing hire record reads
                ' as a quantity of zero.
                If xHireObj Is Nothing Then Return Nothing
                Return xHireObj.Quantity
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_Quantity_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_Quantity", result) Then Return result

            result = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Zero counts as empty. Both a missing record and a stored quantity of
                            ' 0 hide Quantity in Details mode, while negative values still show
                            ' because only exact equality with 0 is tested.
                            If HireID_Quantity = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- Booker
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property HireID_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Booker's design-time Guid is wrapped as a Guid? with a value, so it shows in a
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' Nothing here covers both an unassigned Booker and a missing hire record.
                Return xHireObj.Booker
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_Booker_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_Booker", result) Then Return result

            result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details mode, an unassigned Booker hides the row.
                            If HireID_Booker Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- Debtor
    <VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property HireID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Debtor uses the same nullable-Guid placeholder as Booker.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' The nullable Debtor value passes through unchanged from the hire record.
                Return xHireObj.Debtor
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_Debtor_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_Debtor", result) Then Return result

            result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The Debtor row is hidden in Details mode only when the value is
                            ' null; other modes always show it.
                            If HireID_Debtor Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- LeaveRequestNotificationDate
    <VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property HireID_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-null design placeholder keeps this date visible in Details mode inside a
                ' designer.
                Return "01-Jan-2000"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' This is a nullable date, so an unset notification date and a missing hire record
                ' are both Nothing.
                Return xHireObj.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("HireID_LeaveRequestNotificationDate", result) Then Return result
            ' Without a notification date, the empty result is returned before any formatting is
            ' attempted.
            If HireID_LeaveRequestNotificationDate Is Nothing Then Return result

            ' Example: 15 August 2022 renders as "15-Aug-22" under an English UI culture.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestNotificationDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestNotificationDate", result) Then Return result

            ' The default text here is just "Notification", much shorter than the key's
            ' spelled-out name. Screens therefore show that wording unless an override or the
            ' language entry replaces it.
            result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Hidden in Details mode when no notification date is recorded or no
                            ' hire record is loaded.
                            If HireID_LeaveRequestNotificationDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- LeaveRequestDate
    <VSEditor("tblHire", "LeaveRequestDate")>
    Public ReadOnly Property HireID_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' LeaveRequestDate uses the shared date placeholder in design mode.
                Return "01-Jan-2000"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' The nullable LeaveRequestDate is returned as stored; no defaulting is applied.
                Return xHireObj.LeaveRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("HireID_LeaveRequestDate", result) Then Return result
            ' The null test sits after the override hook, so user text can still appear for an
            ' unset request date.
            If HireID_LeaveRequestDate Is Nothing Then Return result

            ' Example: 3 November 2020 renders as "03-Nov-20" under an English UI culture.
            result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_LeaveRequestDate)
            Return result
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestDate_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestDate", result) Then Return result

            result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Details mode hides this row when LeaveRequestDate has no value.
                            If HireID_LeaveRequestDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- LeaveRequestInfo
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is non-empty, so LeaveRequestInfo passes the Details-mode
                ' emptiness check in a designer.
                Return "(LeaveRequestInfo Value)"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' The string is returned as stored, so Nothing and "" both reach callers
                ' unchanged.
                Return xHireObj.LeaveRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestInfo_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_LeaveRequestInfo", result) Then Return result

            result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Because = treats Nothing as "", an absent hire record and blank
                            ' request info both hide the field in Details mode.
                            If HireID_LeaveRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False
            End Select


        End Get
    End Property

    '-- LeaveReasonInfo
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property HireID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder keeps LeaveReasonInfo non-empty, so it is visible in a
                ' designer's Details view.
                Return "(LeaveReasonInfo Value)"
            Else
                Dim xHireObj = HireID_HireLK
                If xHireObj Is Nothing Then Return Nothing
                ' A missing hire record returns Nothing here, the same as an unset reason text.
                Return xHireObj.LeaveReasonInfo
            End If
        End Get
    End Property
    Public ReadOnly Property HireID_LeaveReasonInfo_Label As String
        Get

            Dim result As String = ""
            If UserGetLabelDsc("HireID_LeaveReasonInfo", result) Then Return result

            result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Return result

        End Get
    End Property
    Public ReadOnly Property HireID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The same Nothing-equals-empty comparison applies here: blank or
                            ' missing reason text is hidden in Details mode.
                            If HireID_LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select

                ' Unrecognised visibility results from user code hide LeaveReasonInfo, as they do
                ' for every other field in this class.
                Case Else
                    Return False
            End Select


        End Get
    End Property
End Class
