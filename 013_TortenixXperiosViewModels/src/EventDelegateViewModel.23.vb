' Exposes fields of the pupil linked to an event delegate as read-only display properties on the
' view model. Each field forms a group: a value read from the PupilID_PupilLK lookup, or a fixed
' placeholder when Bootstrapper reports design mode; a label where a user override from
' UserGetLabelDsc beats the localized default; for codes and dates a formatted text that
' UserGetFormattedValue may override; and a Visible flag. Every Visible flag starts from
' UserCodeCheckVisibility, and under cvDefault most of them also consult ViewMode and the field's
' own value. The label, formatted and visible members reread the value properties on each call, so
' they follow whatever lookup is current when the view asks.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region " View Model Properties "

    ''' <summary>
    ''' Turns the stored single-letter been-in-care code into display text. A user formatting rule
    ''' is consulted first, and when it reports success its output is returned untouched. Otherwise
    ''' the code is mapped here: "N", "P" and "Y" become No, Prefer not to say and Yes. Any other
    ''' code, or no code at all, gives an empty string. For example, "P" shows as "Prefer not to
    ''' say", while an unknown "X" shows nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim _Result As String = ""
            ' The built-in mapping below runs only when the override reports False, and every
            ' branch of that mapping assigns the result explicitly.
            If UserGetFormattedValue("PupilID_BeenInCare", _Result) = False Then
                ' Nothing is handled before the Select Case, so a missing code is turned into
                ' empty text on purpose rather than falling through to the Case Else.
                If Me.PupilID_BeenInCare Is Nothing Then
                    _Result = ""
                Else
                    ' Matching is on the exact stored code. Any value not listed ends in Case Else
                    ' and leaves the field blank instead of raising an error.
                    Select Case Me.PupilID_BeenInCare
                        Case "N"
                            _Result = "No"
                        Case "P"
                            _Result = "Prefer not to say"
                        Case "Y"
                            _Result = "Yes"
                        Case Else
                            _Result = ""
                    End Select
                End If
            End If

            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the been-in-care field. A label defined for the user through UserGetLabelDsc
    ''' takes priority. Otherwise the language table is asked for key BeenInCare, and "Been In Care"
    ''' is passed as the fallback text. Every other _Label property below follows this same two-step
    ''' order.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the been-in-care field is shown. The user visibility setting comes first:
    ''' visDefault hides the field, Shown forces it on, and cvDefault defers to the view mode. Any
    ''' enum value not listed hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    ' Only Record mode looks at the data, so blank fields are dropped when a
                    ' record is only being displayed. Every other mode shows the field, presumably
                    ' so the user can fill it in.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            ' VB string equality treats Nothing as equal to "", so both an empty
                            ' code and a missing pupil lookup hide the field. For example, code
                            ' "Y" in Record mode gives True, and no lookup gives False.
                            If Me.PupilID_BeenInCare = "" Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the No choice for the been-in-care field. It is keyed separately, so each
    ''' option can be hidden on its own. Unlike the main field, cvDefault shows it in every view
    ''' mode without looking at the stored code; only visDefault or an unlisted setting hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    _Result = True
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the prefer-not-to-say choice. It is keyed by the name exactly as spelled here,
    ''' so any user visibility rule must use that same key. cvDefault always shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    _Result = True
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Yes choice. It follows the same rule as the other two choices: cvDefault
    ''' shows it whatever the view mode or the stored value.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    _Result = True
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Time-in-care text read through the pupil lookup. The attribute names the tblPupil.TimeInCare
    ''' column with a 50-character limit. In design mode a fixed placeholder string is returned, so
    ''' the field can be laid out without a loaded record. At run time, a lookup that is Nothing
    ''' yields Nothing through the null-conditional access.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TimeInCare Value)"
            Else
                Return PupilID_PupilLK?.TimeInCare
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string TimeInCare with "Time In Care"
    ''' as the fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the been-in-care visibility. In Record mode, empty text, or Nothing from a
    ''' missing lookup, hides the field; other modes show it under cvDefault.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_TimeInCare = "" Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Young-carer flag from the pupil lookup. Design mode returns False as its placeholder.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.YoungCarer
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string YoungCarer.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_YoungCarer", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no blank state, so under cvDefault the inner Select Case has only Case Else.
    ''' The flag is therefore shown in every view mode, including Record, whether it is True or
    ''' False.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Identifier of the pupil's first contact, read from the lookup. Design mode returns a parsed
    ''' placeholder Guid. Because that placeholder has a value, the Record-mode check in the
    ''' matching Visible property shows the field in the designer.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Contact1ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Contact1ID with its fallback
    ''' text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Contact1ID", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' For a Guid? field, blank means HasValue is False.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            ' HasValue is also False when the lookup itself is Nothing, because
                            ' the null-conditional read then returns an empty Guid?. So in Record
                            ' mode an unlinked pupil hides the field as well.
                            If Me.PupilID_Contact1ID.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Identifier of the second contact. It uses the same design-mode placeholder and lookup read
    ''' as the first contact.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Contact2ID.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Contact2ID", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Shown in Record mode only when a second contact Guid is present; other modes show it under
    ''' cvDefault.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_Contact2ID.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Relationship-type identifier for the first contact, read from the lookup as a nullable Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Contact1RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Same HasValue rule as the contact identifiers. In Record mode, a missing relationship type
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_Contact1RelationshipType.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Relationship-type identifier for the second contact, read from the lookup as a nullable
    ''' Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Contact2RelationshipType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Contact2RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' In Record mode the field is hidden when no relationship type is stored for the second
    ''' contact.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_Contact2RelationshipType.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Name of the education establishment. The attribute gives a 250-character limit for the
    ''' tblPupil column, and a placeholder string is returned in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(EducationEstablishment Value)"
            Else
                Return PupilID_PupilLK?.EducationEstablishment
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string EducationEstablishment.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_EducationEstablishment", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Empty or Nothing text hides the field in Record mode; this uses the same VB string
    ''' comparison as the other text fields.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_EducationEstablishment = "" Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Date on which the share-information question was asked, read from the lookup. Design mode
    ''' returns a fixed date parsed by CDate, so the formatted text can be previewed.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ContactShareInfoQuestionDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the share-info question date. A user formatting override wins. Otherwise a
    ''' date is written as a two-digit day, an abbreviated month name and a two-digit year, using
    ''' the current UI culture so month names follow the user's language. With no date, the result
    ''' stays the empty string it started as.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim _Result As String = ""
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", _Result) = False Then
                If Me.PupilID_ContactShareInfoQuestionDate.HasValue = True Then
                    ' Passing the Date? boxes its underlying Date, so the dd-MMM-yy pattern
                    ' applies to a real date value. The HasValue guard above keeps an absent date
                    ' away from this call.
                    _Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string ContactShareInfoQuestionDate.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' In Record mode, a missing question date hides the field; other view modes show it under
    ''' cvDefault.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_ContactShareInfoQuestionDate.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Whether sharing information with the first contact is allowed, read from the lookup. It is
    ''' False in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.Contact1ShareInfoAllowed
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Contact1ShareInfoAllowed.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' As a Boolean with no blank state, the field is shown under cvDefault in every view mode;
    ''' only visDefault or an unlisted setting hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Whether sharing information with the second contact is allowed, read from the lookup. It is
    ''' False in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.Contact2ShareInfoAllowed
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Contact2ShareInfoAllowed.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Same always-shown cvDefault rule as the first contact's share flag.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Nationality code text, with a 3-character limit on the tblPupil column named in the
    ''' attribute. A placeholder is returned in design mode; note that this placeholder is longer
    ''' than that limit.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(NationalityCode Value)"
            Else
                Return PupilID_PupilLK?.NationalityCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string NationalityCode.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' In Record mode the field is hidden when the code is empty or Nothing; other modes show it
    ''' under cvDefault.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_NationalityCode = "" Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Ethnic-group identifier from the lookup, held as a nullable Guid.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.EthnicGroup
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string EthnicGroup.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' In Record mode the field is hidden when no ethnic group is stored.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_EthnicGroup.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Pupil's date of birth from the lookup. Design mode returns the fixed date used for the other
    ''' date field.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.DOB
            End If
        End Get
    End Property
    ''' <summary>
    ''' Date-of-birth text, built the same way as the question date: a user override first,
    ''' otherwise dd-MMM-yy in the current UI culture. A missing date gives an empty string.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim _Result As String = ""
            If UserGetFormattedValue("PupilID_DOB", _Result) = False Then
                If Me.PupilID_DOB.HasValue = True Then
                    ' The culture argument controls the month abbreviation. The day-month-year
                    ' order and the two-digit year come from the pattern itself, so they stay the
                    ' same in every culture.
                    _Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string DOB, with DOB itself as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_DOB", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' In Record mode the field is hidden when no birth date is stored; other view modes show it
    ''' under cvDefault.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_DOB.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' Gender identifier from the lookup, held as a nullable Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Gender
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string Gender.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_Gender", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' In Record mode the field is hidden when no gender is stored; other view modes show it under
    ''' cvDefault.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Dim _Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.visDefault
                    _Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    _Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Record
                            If Me.PupilID_Gender.HasValue = False Then
                                _Result = False
                            Else
                                _Result = True
                            End If
                        Case Else
                            _Result = True
                    End Select
                Case Else
                    _Result = False
            End Select
            Return _Result
        End Get
    End Property
    ''' <summary>
    ''' First name, read through the same pupil lookup as the fields above. The attribute names
    ''' tblContact with a 30-character limit. A placeholder string is returned in design mode.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                Return PupilID_PupilLK?.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption from the user override, or else the language string FirstName with "First Name" as
    ''' the fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim _Result As String = ""
            If UserGetLabelDsc("PupilID_FirstName", _Result) = False Then
                _Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return _Result
        End Get
    End Property
#End Region

End Class
