' Exposes fields of the diary view model's academic year lookup and academic year term lookup as
' read-only properties for UI binding, each with its own label, visibility and, for dates,
' formatted-text properties. Each value getter returns a fixed placeholder in design mode, the
' lookup's field otherwise, and the default value of its type when the lookup is Nothing. Label,
' formatted and visibility getters first ask an override hook keyed by the value property's name,
' then fall back to built-in text, "dd-MMM-yy" formatting or view-mode rules. No state is cached
' here, so every getter recomputes on each read and visibility getters re-read the value property
' each time.
#If BLAZOR Or MAUI Then
Imports System.ComponentModel.DataAnnotations
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Decides whether AcademicYear_DefaultFirstSession is shown: a Hide or Show answer from
    ''' UserCodeCheckVisibility wins outright, Notspecified falls through to the view-mode rule, and
    ''' any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode the field is shown only when it holds data; the value is
                    ' compared with Nothing, which for a value type means its default, so a
                    ' default value hides the field just as a missing one would.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Date Column value comparison for data, has value.
                        If Me.AcademicYear_DefaultFirstSession = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside View mode the field is always shown when the hook gave no answer, so
                    ' an empty value can still be entered or seen.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments pair this property with the DefaultSessions column of
    ''' tblAcademicYear; the value is read through the academic year lookup, never stored on the
    ''' view model.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return 1
            Else
                ' Returning Nothing from a Byte property yields 0, so a missing lookup reads
                ' exactly like a stored 0 and callers cannot tell the two apart.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.DefaultSessions
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from UserGetLabelDsc when it returns True; otherwise the language lookup is
    ''' asked for the "DefaultSessions" key with "Default Sessions" as the fallback text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim text As String = ""
            ' When the hook returns True, text is returned as it stands after the call, so a hook
            ' that reports success without filling it yields an empty label.
            If UserGetLabelDsc("AcademicYear_DefaultSessions", text) = False Then
                text = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' This field has no data-dependent rule: when the hook gives Notspecified it is visible in
    ''' every view mode, and only an explicit Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads OpenSchedule from the academic year lookup; design mode gets False so the designer
    ''' shows a stable value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return False
            Else
                ' Nothing converts to False for a Boolean, so a missing lookup is
                ' indistinguishable from a stored False.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.OpenSchedule
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language fallback as the other labels, keyed by the full property name for
    ''' the hook and by the bare column name for the language string.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", text) = False Then
                text = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless UserCodeCheckVisibility answers Hide or a value other than
    ''' the three handled ones.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as OpenSchedule: placeholder in design mode, lookup field
    ''' otherwise, False when the lookup is missing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return False
            Else
                ' A missing lookup gives False here, matching a stored False.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.OpenProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_OpenProgression", text) = False Then
                text = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' No value check is made for Boolean fields, since False is a real value and would otherwise
    ''' hide the checkbox in View mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Declared as nullable DateTime, so unlike the non-nullable date properties a missing lookup
    ''' or empty column comes back with no value rather than a default date.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As DateTime?
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' Return Nothing on a nullable DateTime produces an instance with HasValue False,
                ' which the formatted and visibility getters below rely on.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text comes from UserGetFormattedValue when it returns True; otherwise the date is
    ''' rendered locally, and an absent date gives an empty string.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", text) = False Then
                ' The HasValue guard keeps an absent date as empty text instead of formatting a
                ' placeholder value.
                If Me.AcademicYear_OpenOrganisationInvoicing.HasValue = True Then
                    ' A nullable holding a value is boxed as its underlying DateTime, so the
                    ' custom pattern applies; CurrentUICulture supplies the month abbreviation,
                    ' giving a two-digit day, short month name and two-digit year.
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", text) = False Then
                text = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Notspecified handling as the other visibility getters, with the Notspecified
    ''' branch depending on whether the nullable date has a value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode the field is hidden when the date has no value, which covers
                    ' both a missing lookup and an empty column; in other modes it stays visible
                    ' so a value can be seen or entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Nullable Column value comparison for data, has value.
                        If Me.AcademicYear_OpenOrganisationInvoicing.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another nullable date read from the academic year lookup; design mode returns a fixed
    ''' placeholder date so bound controls show something.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As DateTime?
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' A missing lookup gives a nullable with no value, so the formatted text is empty
                ' and View mode hides the field.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.OpenIndividualInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting matches the organisation invoicing date: hook first, then "dd-MMM-yy" under the
    ''' UI culture only when a value is present.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", text) = False Then
                If Me.AcademicYear_OpenIndividualInvoicing.HasValue = True Then
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", text) = False Then
                text = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' View mode hides this date when it has no value; every other mode shows it unless the hook
    ''' says otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Nullable Column value comparison for data, has value.
                        If Me.AcademicYear_OpenIndividualInvoicing.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the academic year lookup, with the same design-mode placeholder and
    ''' missing-lookup behaviour as the other invoicing dates.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As DateTime?
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' No value is returned when the lookup is missing, not a default date.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.OpenOrganisationApplicationInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Empty text when no override exists and the date has no value; otherwise the UI-culture
    ''' "dd-MMM-yy" rendering.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", text) = False Then
                If Me.AcademicYear_OpenOrganisationApplicationInvoicing.HasValue = True Then
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", text) = False Then
                text = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Visibility in View mode follows HasValue, so a blank date does not take up space on a
    ''' read-only form.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Nullable Column value comparison for data, has value.
                        If Me.AcademicYear_OpenOrganisationApplicationInvoicing.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the four invoicing dates; all share the same nullable handling, so a change to one
    ''' pattern usually needs repeating in the others.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As DateTime?
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' Missing lookup yields a nullable with no value.
                If AcademicYear_AcademicYearLK Is Nothing = True Then Return Nothing
                Return AcademicYear_AcademicYearLK.OpenIndividualApplicationInvoicing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting is skipped when HasValue is False, leaving the text empty.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", text) = False Then
                If Me.AcademicYear_OpenIndividualApplicationInvoicing.HasValue = True Then
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", text) = False Then
                text = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the date is absent; shown otherwise unless the hook overrides.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Nullable Column value comparison for data, has value.
                        If Me.AcademicYear_OpenIndividualApplicationInvoicing.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a label and visibility getter are defined for Archive in this part of the class; the
    ''' label uses the "Archive" key with "Archive" as fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", text) = False Then
                text = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Archive is visible in every view mode unless the hook returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength argument of 50 travels with the tblAcademicYearTerm column mapping; the value
    ''' is read from the academic year term lookup, a separate lookup from the academic year one
    ''' above.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return "(AcademicYearTermDsc Value)"
            Else
                ' A String property returns Nothing here, not an empty string, when the term
                ' lookup is missing.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.AcademicYearTermDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "AcademicYearTermDsc" but the fallback text is "Academic Year Term", so
    ''' the label names the record rather than its description field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", text) = False Then
                text = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the term description follows the shared pattern, with the Notspecified branch
    ''' testing the string for content.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In View mode the description is hidden when it has no text; VB's "="
                    ' comparison treats Nothing as equal to "", so a missing lookup and an empty
                    ' description both hide it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return String Column value comparison for data, has value.
                        If Me.AcademicYearTerm_AcademicYearTermDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets a unique identifier that reference the Academic Year record
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returning Nothing from a Guid property yields the default Guid, so a missing
                ' term lookup reads the same as an unset reference.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.AcademicYear
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key is "AcademicYearTerm_AcademicYear" while the language key is the shorter
    ''' "AcademicYear", which is shared with any other Academic Year label.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_AcademicYear", text) = False Then
                text = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' The Guid reference is never checked for content, so it stays visible in every view mode
    ''' unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term number read from the term lookup as a Byte; design mode returns 1 so sample layouts
    ''' show a plausible number.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return 1
            Else
                ' Nothing becomes 0 for a Byte, so a missing lookup shows term number 0.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.TermNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "TermNo" language key with "Term No" as fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_TermNo", text) = False Then
                text = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' No data-dependent rule: a 0 term number is still shown in View mode.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FromDate is a non-nullable DateTime, so it has no HasValue and absence is signalled only by
    ''' the default value.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As DateTime
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' Nothing converts to DateTime.MinValue here, the value the visibility getter
                ' later treats as "no data".
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.FromDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable dates, there is no HasValue guard, so formatting always runs when the
    ''' hook gives no text.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYearTerm_FromDate", text) = False Then
                ' With a missing lookup this formats DateTime.MinValue rather than returning empty
                ' text, so the formatted string is never empty unless the hook makes it so.
                text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_FromDate)
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_FromDate", text) = False Then
                text = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook win; Notspecified falls to the MinValue test in View mode.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Date Column value comparison for data, has value.
                        If Me.AcademicYearTerm_FromDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ToDate mirrors FromDate: non-nullable, placeholder date in design mode, lookup field
    ''' otherwise.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As DateTime
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' A missing lookup gives DateTime.MinValue.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.ToDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Always formatted when the hook declines, including when the value is DateTime.MinValue.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYearTerm_ToDate", text) = False Then
                text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_ToDate)
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_ToDate", text) = False Then
                text = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' In View mode hidden only when the value equals DateTime.MinValue; visible in every other
    ''' mode.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Date Column value comparison for data, has value.
                        If Me.AcademicYearTerm_ToDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BreakFromDate is nullable, so an absent break period is represented by a nullable with no
    ''' value rather than a default date.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As DateTime?
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' A missing term lookup gives a nullable with no value.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.BreakFromDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Empty text when no hook override exists and no break start is set.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate", text) = False Then
                If Me.AcademicYearTerm_BreakFromDate.HasValue = True Then
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate", text) = False Then
                text = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' View mode hides the break start when it is absent; edit modes keep it visible so one can be
    ''' entered.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Nullable Column value comparison for data, has value.
                        If Me.AcademicYearTerm_BreakFromDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BreakToDate pairs with BreakFromDate and uses the same nullable handling; nothing here
    ''' checks that the two are ordered.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As DateTime?
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' Missing lookup yields a nullable with no value.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.BreakToDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats only when a value is present, otherwise returns empty text.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate", text) = False Then
                If Me.AcademicYearTerm_BreakToDate.HasValue = True Then
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate", text) = False Then
                text = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when no break end is set; shown in other modes unless the hook says
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Nullable Column value comparison for data, has value.
                        If Me.AcademicYearTerm_BreakToDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable term date, so a missing lookup surfaces as DateTime.MinValue rather than as no
    ''' value.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As DateTime
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return CDate("01-Jan-2000")
            Else
                ' Nothing becomes DateTime.MinValue for this DateTime.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.DefaultFirstSession
            End If
        End Get
    End Property

    ''' <summary>
    ''' No HasValue guard exists for a non-nullable date, so DateTime.MinValue is formatted when the
    ''' lookup is missing.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim text As String = ""
            If UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", text) = False Then
                text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_DefaultFirstSession)
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", text) = False Then
                text = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Same rules as FromDate and ToDate: in View mode, equality with DateTime.MinValue hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Return Date Column value comparison for data, has value.
                        If Me.AcademicYearTerm_DefaultFirstSession = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term-level DefaultSessions reads the term lookup, separate from the academic year
    ''' DefaultSessions above even though both use the same column name.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
        Get
            'Note: Entity parent is set to child in read field method.

            If Bootstrapper.IsDesignMode = True Then
                'should return a the required value for design time application 
                Return 1
            Else
                ' A missing term lookup gives 0, the same as a stored 0.
                If AcademicYearTerm_AcademicYearTermLK Is Nothing = True Then Return Nothing
                Return AcademicYearTerm_AcademicYearTermLK.DefaultSessions
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares the "DefaultSessions" language key with the academic year label, so both show the
    ''' same text unless the hook overrides one by its full property name.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("AcademicYearTerm_DefaultSessions", text) = False Then
                text = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return text
        End Get
    End Property

End Class
