' Exposes read-only, display-ready fields taken from two lookup records on the payment schedule
' view model: the academic year term (AcademicYearTerm_AcademicYearTermLK) and the debtor
' (Debtor_DebtorLK). Every field follows one chain. A value property reads the lookup, or a fixed
' sample in design mode. Formatted, Label and Visible companions then build on that value. Each
' companion first asks a user customization hook, keyed by the value property's name, and falls
' back to built-in defaults only when the hook gives no answer. The lookups must be filled
' elsewhere; while either is Nothing, its fields read as empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

#Region "AcademicYearTerm - AcademicYearTerm Lookup"

#Region "AcademicYearTerm.DefaultFirstSession - Default First Session"

    ''' <summary>
    ''' Caption for the default-first-session field. UserGetLabelDsc is asked first; when it returns
    ''' True, the text it wrote into ret is returned as is, even if empty. Otherwise the caption
    ''' comes from XperiosLanguage under key "DefaultFirstSession", with the English text as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim ret As String = ""
            ' NameOf ties the override key to the property name, so renaming
            ' AcademicYearTerm_DefaultFirstSession also changes the key that any stored user label
            ' must match.
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_DefaultFirstSession), ret) Then Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the field is shown. UserCodeCheckVisibility can force Hide or Show. Only
    ''' when it answers Notspecified does the built-in rule apply, and that rule depends on
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_DefaultFirstSession))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' No user rule is set, so the default applies: in view mode the field depends on
                ' its value, and in any other mode it is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        ' Here "empty" means the value equals Date.MinValue rather than having no
                        ' value. So in view mode a session date left at MinValue hides the field.
                        If AcademicYearTerm_DefaultFirstSession = Date.MinValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' visibility value added later is treated as Hide until it gets its own case.
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.DefaultSessions - Default Sessions"

    ''' <summary>
    ''' The attribute names table tblAcademicYearTerm and column DefaultSessions for this property.
    ''' The getter only reads the lookup and has no setter.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
        Get
            ' In design mode the getter returns a fixed sample and never touches the lookup, which
            ' may not exist at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The return type is a non-nullable Byte, so a missing lookup yields 0, not
                ' Nothing. Callers therefore cannot tell "no term loaded" apart from a real value
                ' of 0.
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, CByte(0), AcademicYearTerm_AcademicYearTermLK.DefaultSessions)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language-string pattern as the other labels, using key "DefaultSessions".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_DefaultSessions), ret) Then Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the default-sessions count. Hide and Show from the user hook win as usual.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_DefaultSessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Under Notspecified both branches return True, so this field is shown in every
                ' mode, whatever its value, including 0.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.BreakFromDate1 - Break From Date 1"

    ''' <summary>
    ''' Nullable date read from the term lookup. Unlike DefaultFirstSession, emptiness here is
    ''' tested with HasValue.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As Date?
        Get
            ' Design-mode sample date so the designer has something to render.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Falls back to Nothing when no term lookup is loaded, so the Formatted and
                ' Visible companions see no value.
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.BreakFromDate1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the first break start. The user hook UserGetFormattedValue may supply the
    ''' text; otherwise the default format below is used.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
        Get
            Dim ret As String = ""
            ' When the hook returns True, its text is used even if empty, and the date is not
            ' formatted at all.
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_BreakFromDate1), ret) Then
                ' Format "dd-MMM-yy" gives a two-digit day, the month abbreviation taken from the
                ' current UI culture, and a two-digit year, so the month text changes with the
                ' user's language. When there is no value, ret stays "".
                If AcademicYearTerm_BreakFromDate1.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption from the user override, or language key "BreakFromDate1" with English fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_BreakFromDate1), ret) Then Return XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first break start, checked against the user hook first.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_BreakFromDate1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        ' In view mode a break date with no value is hidden; in edit and other
                        ' modes the field stays visible so a value can be seen as missing.
                        If Not AcademicYearTerm_BreakFromDate1.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.BreakToDate1 - Break To Date 1"

    ''' <summary>
    ''' Nullable end date of the first break, read from the term lookup the same way as
    ''' BreakFromDate1.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the term lookup is absent.
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.BreakToDate1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as BreakFromDate1_Formatted: hook first, then "dd-MMM-yy" in the UI culture, or ""
    ''' when there is no date.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_BreakToDate1), ret) Then
                If AcademicYearTerm_BreakToDate1.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "BreakToDate1".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_BreakToDate1), ret) Then Return XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other nullable dates: user hook, then hidden in view mode only
    ''' when there is no value.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_BreakToDate1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_BreakToDate1.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.BreakFromDate2 - Break From Date 2"

    ''' <summary>
    ''' Start of the second break, from the term lookup; Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.BreakFromDate2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text: hook override, else the "dd-MMM-yy" format in the UI culture, else "".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_BreakFromDate2), ret) Then
                If AcademicYearTerm_BreakFromDate2.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "BreakFromDate2".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_BreakFromDate2), ret) Then Return XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hidden in view mode when there is no date, unless the user hook says otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_BreakFromDate2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_BreakFromDate2.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.BreakToDate2 - Break To Date 2"

    ''' <summary>
    ''' End of the second break, from the term lookup; Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.BreakToDate2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text built the same way as the other break dates.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_BreakToDate2), ret) Then
                If AcademicYearTerm_BreakToDate2.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "BreakToDate2".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_BreakToDate2), ret) Then Return XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the shared nullable-date rule.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_BreakToDate2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_BreakToDate2.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.OpenOrganisationInvoicing - Open Organisation Invoicing"

    ''' <summary>
    ''' Nullable date read from the OpenOrganisationInvoicing column of the term lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.OpenOrganisationInvoicing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook override first, then the "dd-MMM-yy" format in the UI culture; empty when there is no
    ''' date.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_OpenOrganisationInvoicing), ret) Then
                If AcademicYearTerm_OpenOrganisationInvoicing.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationInvoicing)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "OpenOrganisationInvoicing".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_OpenOrganisationInvoicing), ret) Then Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hidden in view mode when there is no date; otherwise shown unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_OpenOrganisationInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_OpenOrganisationInvoicing.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.OpenIndividualInvoicing - Open Individual Invoicing"

    ''' <summary>
    ''' Nullable date read from the OpenIndividualInvoicing column of the term lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.OpenIndividualInvoicing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-format rule as the other dates in this region.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_OpenIndividualInvoicing), ret) Then
                If AcademicYearTerm_OpenIndividualInvoicing.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualInvoicing)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "OpenIndividualInvoicing".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_OpenIndividualInvoicing), ret) Then Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shared nullable-date visibility rule.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_OpenIndividualInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_OpenIndividualInvoicing.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.OpenOrganisationApplicationInvoicing - Open Organisation Application Invoicing"

    ''' <summary>
    ''' Nullable date read from the OpenOrganisationApplicationInvoicing column of the term lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.OpenOrganisationApplicationInvoicing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook override, else "dd-MMM-yy" text, else "".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_OpenOrganisationApplicationInvoicing), ret) Then
                If AcademicYearTerm_OpenOrganisationApplicationInvoicing.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationApplicationInvoicing)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "OpenOrganisationApplicationInvoicing".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_OpenOrganisationApplicationInvoicing), ret) Then Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shared nullable-date visibility rule.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_OpenOrganisationApplicationInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_OpenOrganisationApplicationInvoicing.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYearTerm.OpenIndividualApplicationInvoicing - Open Individual Application Invoicing"

    ''' <summary>
    ''' Nullable date read from the OpenIndividualApplicationInvoicing column of the term lookup.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(AcademicYearTerm_AcademicYearTermLK Is Nothing, Nothing, AcademicYearTerm_AcademicYearTermLK.OpenIndividualApplicationInvoicing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook override, else "dd-MMM-yy" text, else "".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(AcademicYearTerm_OpenIndividualApplicationInvoicing), ret) Then
                If AcademicYearTerm_OpenIndividualApplicationInvoicing.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualApplicationInvoicing)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "OpenIndividualApplicationInvoicing".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(AcademicYearTerm_OpenIndividualApplicationInvoicing), ret) Then Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shared nullable-date visibility rule; this is the last field read from the term lookup.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYearTerm_OpenIndividualApplicationInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        If Not AcademicYearTerm_OpenIndividualApplicationInvoicing.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Debtor - Debtor Lookup"

#Region "Debtor.AccountNo - Account No"

    ''' <summary>
    ''' Debtor account number read from the debtor lookup. The attribute records column AccountNo of
    ''' tblDebtor with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            ' Design mode returns placeholder text instead of reading Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' Nothing when no debtor lookup is loaded.
                Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.AccountNo)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption from the override or language key "AccountNo". There is no Formatted companion, so
    ''' the raw string is what is displayed.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Debtor_AccountNo), ret) Then Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the account number, with the user hook deciding first.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        ' In Visual Basic, comparing a string with = treats Nothing as equal to
                        ' "". So in view mode the field hides both when the account number is
                        ' blank and when no debtor lookup is loaded.
                        If Me.Debtor_AccountNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor.DebtorStatus - Debtor Status"

    ''' <summary>
    ''' One-character status code from the debtor lookup (MaxLength 1). The Formatted companion maps
    ''' it to a word.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is the code "C", which the mapping below shows as
                ' "Closed".
                Return "C"
            Else
                ' Nothing when the debtor lookup is absent.
                Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DebtorStatus)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text, unless UserGetFormattedValue supplies its own.
    ''' Example: "H" gives "Held" and "N" gives "Normal".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Debtor_DebtorStatus), ret) Then
                ' The words are fixed English strings and do not go through XperiosLanguage,
                ' unlike the labels.
                Select Case Debtor_DebtorStatus
                    ' Select Case compares with string equality, so this branch also catches "".
                    ' Both empty and missing codes give "".
                    Case Nothing : ret = ""
                    Case "C" : ret = "Closed"
                    Case "H" : ret = "Held"
                    Case "N" : ret = "Normal"
                    ' Any code other than C, H or N, including lower-case "c", displays as empty.
                    Case Else : ret = ""
                End Select
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "DebtorStatus".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Debtor_DebtorStatus), ret) Then Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the status field, with the user hook deciding first.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtorStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        ' As with the account number, Nothing equals "" here, so in view mode a
                        ' missing debtor or a blank status hides the field. An unknown code still
                        ' shows, even though its formatted text is "".
                        If Me.Debtor_DebtorStatus = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Closed" choice of the status field. It has no value-based default: under
    ''' Notspecified it is shown in every view mode and for any current status.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            ' The key is a literal string rather than NameOf, so the compiler does not check it
            ' against a member name. It must match whatever key the visibility settings use.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Without a user rule the choice is always offered.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Held" choice, keyed by the literal "Debtor_DebtorStatus_Held". It is
    ''' shown unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Normal" choice, keyed by the literal "Debtor_DebtorStatus_Normal". It is
    ''' shown unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor.DebtAllowanceDate - Debt Allowance Date"

    ''' <summary>
    ''' Nullable date read from the DebtAllowanceDate column of the debtor lookup; Nothing without a
    ''' lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DebtAllowanceDate)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook override first, else the date in "dd-MMM-yy" using the UI culture, else "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Debtor_DebtAllowanceDate), ret) Then
                ' Passing the nullable value to String.Format boxes the underlying Date, so the
                ' date format string applies. This line only runs when HasValue is True.
                If Debtor_DebtAllowanceDate.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "DebtAllowanceDate".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Debtor_DebtAllowanceDate), ret) Then Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Shared nullable-date visibility rule, applied to the debt allowance date.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        ' In view mode the field hides only when the date has no value; a missing
                        ' debtor lookup also gives no value.
                        If Not Debtor_DebtAllowanceDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor.DebtAllowanceNotes - Debt Allowance Notes"

    ''' <summary>
    ''' Free-text notes from the debtor lookup, limited by the attribute to 4000 characters. They
    ''' are shown as is, with no Formatted companion.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' Design mode returns placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Return If(Debtor_DebtorLK Is Nothing, Nothing, Debtor_DebtorLK.DebtAllowanceNotes)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption with language key "DebtAllowanceNotes".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Debtor_DebtAllowanceNotes), ret) Then Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the notes, with the user hook deciding first.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = VMode.View Then
                        ' Nothing counts as "" in this comparison, so blank notes and a missing
                        ' debtor both hide the field in view mode. Notes made only of spaces are
                        ' not "" and stay visible.
                        If Me.Debtor_DebtAllowanceNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
