' Exposes read-only display fields taken from the academic year lookup and the academic year term
' lookup of a payment schedule. Each field usually comes as a group of related properties: the
' value, an optional formatted text, a label and a visibility flag. Value getters read through
' AcademicYear_AcademicYearLK or AcademicYearTerm_AcademicYearTermLK, returning fixed sample
' values in design mode and type defaults when no lookup row is attached. Label and formatted
' getters let the UserGetLabelDsc and UserGetFormattedValue hooks override the text, falling back
' to XperiosLanguage strings or a dd-MMM-yy date pattern. Visibility getters ask
' UserCodeCheckVisibility first; when it has no opinion, View mode hides fields whose value is
' empty, while other modes show them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Utils
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Resolves visibility in three tiers: an explicit Hide or Show from the user hook wins
    ''' outright, and Notspecified falls through to a rule based on the view mode. In View mode a
    ''' zero number hides the field, so a missing or unset year leaves no blank row on a read-only
    ''' screen. In any other mode the field stays visible so it can be filled in. An enum value
    ''' outside the three listed cases hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            ' The string passed here is the field key the hook matches on, so it must stay in step
            ' with the property name if either is renamed.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYear_AcademicYearNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the DefaultFirstSession column of tblAcademicYear; the
    ''' getter only reads through the attached lookup and never writes.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            ' Design mode returns a fixed sample so a designer surface can render the field
            ' without loading data.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' Returning Nothing from a Date property gives Date.MinValue, because Date is a value
            ' type. The _Visible check relies on this to spot a missing lookup.
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.DefaultFirstSession
        End Get
    End Property

    ''' <summary>
    ''' Formatted text comes from the user hook when it returns True. Otherwise the date is rendered
    ''' with a two-digit day, an abbreviated month name and a two-digit year, using the current UI
    ''' culture's month names.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", tmp) Then
                ' This field is a non-nullable Date, so a missing lookup is formatted as
                ' Date.MinValue instead of being left blank; the nullable fields further down
                ' guard with HasValue.
                tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills tmp by reference and returns True when it supplies a label. Only on
    ''' False is the language table consulted, keyed by the bare column name with an English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", tmp) Then
                ' The language key has no table prefix, so it is shared with any other field whose
                ' column has the same name, and one translation applies to both.
                tmp = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Same tiered rule as the year number, except that in View mode the empty marker is
    ''' Date.MinValue. That is exactly what the value getter yields when no lookup row is attached.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, with no academic year selected the getter returns
                        ' Date.MinValue, this test matches, and the field is hidden in View mode.
                        If AcademicYear_DefaultFirstSession = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column; design mode shows 1 and a missing lookup yields 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' A missing lookup gives 0, which callers cannot tell apart from a stored zero.
            If (tmp Is Nothing) Then Return 0
            Return tmp.DefaultSessions
        End Get
    End Property

    ''' <summary>
    ''' Label lookup follows the same hook-then-language-table order as the other labels.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date fields, Notspecified always shows this field, even in View mode with a value
    ''' of 0; no value-based hiding is applied.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the academic year lookup; design mode and a missing lookup both give
    ''' False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' False here is indistinguishable from a stored False, so consumers cannot use this
            ' property to detect a missing year.
            If (tmp Is Nothing) Then Return False
            Return tmp.OpenSchedule
        End Get
    End Property

    ''' <summary>
    ''' Hook-then-language-table label, keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Always shown when the hook is silent, because a Boolean has no empty value to hide on.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as OpenSchedule: False in design mode and when no lookup row is attached.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' A missing lookup and a stored False look the same to callers.
            If (tmp Is Nothing) Then Return False
            Return tmp.OpenProgression
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "OpenProgression" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenProgression", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' No View-mode hiding; Notspecified shows the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. The design-mode sample is converted by CDate to a Date and widened implicitly
    ''' to Date?.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' For Date?, returning Nothing gives an empty nullable (HasValue False) rather than
            ' Date.MinValue. The formatted and visibility getters depend on that difference.
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.OpenOrganisationInvoicing
        End Get
    End Property

    ''' <summary>
    ''' When the hook declines, an empty value is left as the empty string; only a present date is
    ''' formatted.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", tmp) Then
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    ' The nullable is passed directly, and String.Format boxes its underlying
                    ' Date, so the dd-MMM-yy pattern still applies.
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the "OpenOrganisationInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when the nullable has no value, which covers both a missing
    ''' lookup and an unset date.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-date pattern as OpenOrganisationInvoicing, read from the
    ''' OpenIndividualInvoicing column.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            ' An empty nullable is returned when no lookup row is attached.
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.OpenIndividualInvoicing
        End Get
    End Property

    ''' <summary>
    ''' Blank text when the date is absent and the hook declines; otherwise dd-MMM-yy in the current
    ''' UI culture.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", tmp) Then
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "OpenIndividualInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' View mode hides the field when no date is present; other modes show it so it can still be
    ''' seen while editing.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear_OpenIndividualInvoicing.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from the OpenOrganisationApplicationInvoicing column of the year lookup.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.OpenOrganisationApplicationInvoicing
        End Get
    End Property

    ''' <summary>
    ''' The HasValue guard keeps an absent date as an empty string rather than a formatted default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", tmp) Then
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the language key matching the column name.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue-based hiding in View mode as the other nullable dates.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from the OpenIndividualApplicationInvoicing column; empty when no year is
    ''' attached.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.OpenIndividualApplicationInvoicing
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when the hook declines and no date is present.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", tmp) Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "OpenIndividualApplicationInvoicing" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the nullable is empty; otherwise follows the tiered rule.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility flag are defined for Archive in this part of the class; the
    ''' label falls back to the "Archive" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always shows the field, whatever the mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a MaxLength of 50 declared on the attribute. The getter itself does not
    ''' truncate and just returns whatever the term lookup holds.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearTermDsc Value)"

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' A missing term lookup yields a Nothing string rather than an empty one.
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.AcademicYearTermDsc
        End Get
    End Property

    ''' <summary>
    ''' The fallback English text is "Academic Year Term", not the raw column name.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYearTermDsc", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Text fields use an empty-string test for View-mode hiding.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = operator treats a Nothing string as equal to "", so both a
                        ' missing lookup and a blank description hide the field in View mode.
                        If AcademicYearTerm_AcademicYearTermDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier of the parent year, read from the term lookup; design mode returns a parsed
    ''' constant instead of reading data.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' Returning Nothing from a Guid property gives the default Guid value, not a null
            ' reference.
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' The language key "AcademicYear" is shared with any other field using that bare key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_AcademicYear", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' No value-based hiding; Notspecified shows the field in every mode.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term number as a Byte; 1 in design mode and 0 when no term lookup is attached.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            If (tmp Is Nothing) Then Return 0
            Return tmp.TermNo
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "TermNo" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_TermNo", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shown whenever the hook is silent, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable start date of the term; a missing lookup yields Date.MinValue.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.FromDate
        End Get
    End Property

    ''' <summary>
    ''' With no term attached, Date.MinValue is formatted instead of a blank, because there is no
    ''' HasValue guard here.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_FromDate", tmp) Then
                tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_FromDate)
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "FromDate" language key, which any field with the same bare column name
    ''' shares.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_FromDate", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' In View mode the Date.MinValue sentinel from a missing lookup hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYearTerm_FromDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' End date of the term, mirroring FromDate: a sample in design mode and Date.MinValue when no
    ''' lookup is attached.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.ToDate
        End Get
    End Property

    ''' <summary>
    ''' Formats even the MinValue sentinel, so hiding in View mode is left to the _Visible property.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_ToDate", tmp) Then
                tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_ToDate)
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "ToDate" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_ToDate", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the value equals Date.MinValue; otherwise follows the tiered rule.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AcademicYearTerm_ToDate = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable break start date; a missing lookup gives an empty nullable, so the field can be
    ''' blank even when a term exists.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.BreakFromDate
        End Get
    End Property

    ''' <summary>
    ''' Left blank when no break date is set and the hook declines.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakFromDate", tmp) Then
                If AcademicYearTerm_BreakFromDate.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "BreakFromDate" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakFromDate", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' In View mode a term without a break start date hides this field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYearTerm_BreakFromDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable break end date, with the same empty-nullable behaviour as BreakFromDate.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.BreakToDate
        End Get
    End Property

    ''' <summary>
    ''' The HasValue guard keeps an absent break end as an empty string.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_BreakToDate", tmp) Then
                If AcademicYearTerm_BreakToDate.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the "BreakToDate" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm_BreakToDate", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the break end is empty.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYearTerm_BreakToDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable date read from the term lookup. It shares its column name with
    ''' AcademicYear_DefaultFirstSession but reads the term row, not the year row.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim tmp As LKAcademicYearTermViewModel = AcademicYearTerm_AcademicYearTermLK
            ' A missing term yields Date.MinValue, just as the year-level counterpart does.
            If (tmp Is Nothing) Then Return Nothing
            Return tmp.DefaultFirstSession
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the term's first-session date. Without a HasValue-style guard, the
    ''' Date.MinValue sentinel is formatted like any other date when the hook declines.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", tmp) Then
                tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
            End If
            Return tmp
        End Get
    End Property

#End Region

End Class
