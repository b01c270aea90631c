' Exposes the applicant-related fields of an exam record as read-only properties, reading values
' from the lookup object returned by TuitionApplicant_TuitionApplicantLK. Most fields come in a
' set: a value getter that returns a fixed placeholder in design mode and otherwise reads the
' lookup member through a null-conditional access, a _Label getter, and a _Visible getter. The
' _Label getter lets UserGetLabelDsc override the caption before it falls back to a localized
' string. The _Visible getter lets UserCodeCheckVisibility decide first and, if it does not, hides
' empty values only in View mode. The two date fields also have a _Formatted getter, and no state
' is stored, so every read is recomputed.
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModel

#Region "Public Properties: tblTuitionApplicant"

    ''' <summary>
    ''' Caption for the change-request date. UserGetLabelDsc is asked first, and when it returns
    ''' True whatever it left in fieldDsc is returned unchanged. Otherwise
    ''' XperiosLanguage.GetLanguageString is queried with the key ChangeRequestDate and the English
    ''' text as the fallback.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Label As String
        Get
            ' Initialised before the hook call because the variable is handed to the hook, which
            ' may fill it, and it is returned on both paths.
            Dim fieldDsc As String = ""
            ' The hook is keyed on the full prefixed name (TuitionApplicant_ChangeRequestDate),
            ' while the language lookup below uses the bare column name. An override and a
            ' translation are therefore registered under different keys.
            If UserGetLabelDsc("TuitionApplicant_ChangeRequestDate", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule used by every _Visible getter in this region. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright, Notspecified falls through to a data-driven default,
    ''' and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode makes visibility depend on the data. Example: Notspecified in
                    ' View mode with no date gives False, while the same data in any other
                    ' ViewMode gives True.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A date of Nothing is treated as empty. Any date that is present,
                        ' whatever its value, keeps the field visible in View mode.
                        If TuitionApplicant_ChangeRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Reached only for an enum value other than the three handled above. Such values
                ' hide the field instead of showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text change request details. The attribute records the source table, the column and a
    ''' 1000-character limit for the editor; this getter does not truncate or check the length
    ''' itself.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo As String
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' The placeholder is returned before the lookup is read, so design surfaces get
                ' text without a loaded record.
                Return "(ChangeRequestInfo Value)"
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' The null-conditional access yields Nothing when the lookup property returns Nothing,
            ' so callers must handle Nothing as well as text.
            Return lkView?.ChangeRequestInfo
        End Get
    End Property


    ''' <summary>
    ''' Same override-then-translate rule as the other captions, using the hook key
    ''' TuitionApplicant_ChangeRequestInfo and the language key ChangeRequestInfo.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_ChangeRequestInfo", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Same Hide/Show/Notspecified decision as above, but the emptiness test is a string comparison
    ''' instead of a Nothing check.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic the = operator treats a Nothing string as equal to "". A
                        ' missing lookup, a Nothing member and blank text all hide the field in
                        ' View mode.
                        If TuitionApplicant_ChangeRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read from the lookup. It is Nothing when the lookup itself is Nothing or when
    ''' its TransferedTo member holds no value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TuitionApplicant_TransferedTo As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode a fixed parsed Guid is returned instead of Nothing. A designer
                ' preview therefore sees a value, and the _Visible getter treats the field as
                ' filled when the hook leaves it unspecified.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' The lookup's nullable value passes straight through; a Nothing lookup short-circuits
            ' to Nothing without raising an exception.
            Return lkView?.TransferedTo
        End Get
    End Property


    ''' <summary>
    ''' Caption key TransferedTo, with "Transfered To" as the fallback text when no translation
    ''' exists.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedTo_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_TransferedTo", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the TransferedTo field is shown, using the shared hook-first rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Guid fields use Is Nothing, so only a missing value hides them. Any Guid
                        ' that is present, whatever its value, counts as filled.
                        If TuitionApplicant_TransferedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same shape as TuitionApplicant_TransferedTo, reading the lookup's TransferedFrom member
    ''' instead.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TuitionApplicant_TransferedFrom As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder, parsed on every read in the same way as the other Guid
                ' fields.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its TransferedFrom member is absent.
            Return lkView?.TransferedFrom
        End Get
    End Property


    ''' <summary>
    ''' Caption key TransferedFrom, with "Transfered From" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedFrom_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_TransferedFrom", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for TransferedFrom. The Notspecified branch hides it only in View mode when the
    ''' Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_TransferedFrom Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid for the academic year column. It is read from the lookup on every access and
    ''' never cached here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TuitionApplicant_AcademicYear As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Returns a non-Nothing placeholder, so in design mode the field counts as filled
                ' for visibility.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its AcademicYear member is absent.
            Return lkView?.AcademicYear
        End Get
    End Property


    ''' <summary>
    ''' Caption key AcademicYear, with "Academic Year" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcademicYear_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_AcademicYear", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for AcademicYear. In edit-type modes it stays visible even when empty; only View
    ''' mode hides a missing value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_AcademicYear Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date read from the lookup. Its display text comes from
    ''' TuitionApplicant_AcceptedDate_Formatted, not from this getter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TuitionApplicant_AcceptedDate As Nullable(Of Date)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses the literal using the current culture's date rules to build the
                ' design-mode sample date.
                Return CDate("01-Jan-2000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Lifts the lookup's date into Nullable(Of Date); a Nothing lookup gives Nothing.
            Return lkView?.AcceptedDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the accepted date. With no override and no date the result is an empty
    ''' string, never Nothing, so bound text controls always receive a string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Formatted As String
        Get
            Dim fieldValue As String = ""
            ' The hook runs before the null check, so an override can supply text even when the
            ' date is missing. When it returns True, its fieldValue is returned unchanged.
            If UserGetFormattedValue("TuitionApplicant_AcceptedDate", fieldValue) = False Then
                ' Without this check, formatting Nothing would produce empty output anyway. The
                ' check keeps the initial empty string as the only result for a missing date.
                If TuitionApplicant_AcceptedDate IsNot Nothing Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the UI culture's abbreviated
                    ' month name and a two-digit year, joined by hyphens. The nullable argument is
                    ' boxed as its underlying Date, and CurrentUICulture rather than
                    ' CurrentCulture picks the month name.
                    fieldValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_AcceptedDate)
                End If
            End If
            Return fieldValue
        End Get
    End Property


    ''' <summary>
    ''' Caption key AcceptedDate, with "Accepted Date" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_AcceptedDate", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility tests the raw nullable date, not the formatted text. A hook that formats a
    ''' missing date still leaves the field hidden in View mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_AcceptedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid for the ProgressedTo column, read through the same lookup as the other fields
    ''' in this region.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TuitionApplicant_ProgressedTo As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder Guid. In a designer preview this makes the field count
                ' as filled.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its ProgressedTo member is absent.
            Return lkView?.ProgressedTo
        End Get
    End Property


    ''' <summary>
    ''' Caption key ProgressedTo, with "Progressed To" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedTo_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedTo", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ProgressedTo, following the shared Hide/Show/Notspecified rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_ProgressedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same shape as TuitionApplicant_ProgressedTo, reading the lookup's ProgressedFrom member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its ProgressedFrom member is absent.
            Return lkView?.ProgressedFrom
        End Get
    End Property


    ''' <summary>
    ''' Caption key ProgressedFrom, with "Progressed From" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedFrom", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ProgressedFrom, hidden in View mode only when the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_ProgressedFrom Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date read from the lookup's ProgressedNotification member, paired with its own
    ''' _Formatted getter below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification As Nullable(Of Date)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Same culture-dependent CDate sample as the other date field.
                Return CDate("01-Jan-2000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its ProgressedNotification member is absent.
            Return lkView?.ProgressedNotification
        End Get
    End Property

    ''' <summary>
    ''' Display text for the progression notification date, built exactly like
    ''' TuitionApplicant_AcceptedDate_Formatted. The hook override comes first, then the short date
    ''' pattern, then an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Formatted As String
        Get
            Dim fieldValue As String = ""
            ' Hook key TuitionApplicant_ProgressedNotification. A True return skips the built-in
            ' formatting entirely.
            If UserGetFormattedValue("TuitionApplicant_ProgressedNotification", fieldValue) = False Then
                If TuitionApplicant_ProgressedNotification IsNot Nothing Then
                    ' Uses the UI culture, so the abbreviated month follows the user's interface
                    ' language while the day and year stay two digits.
                    fieldValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ProgressedNotification)
                End If
            End If
            Return fieldValue
        End Get
    End Property


    ''' <summary>
    ''' Caption key ProgressedNotification, with "Progressed Notification" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedNotification", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends on the raw nullable date, not on the formatted string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_ProgressedNotification Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First of six parallel invoice-line Guid fields (Term1 to Term6). Each reads the member with
    ''' the matching number from the same lookup.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder, shared in form with the other Guid fields.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Term1InvoiceLineID member is absent.
            Return lkView?.Term1InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' The fallback caption spaces out the digit ("Term 1 Invoice Line ID"), while the language key
    ''' stays Term1InvoiceLineID.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term1InvoiceLineID", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first invoice line. Each term field decides independently, so a record
    ''' can show some terms and hide others in View mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Term1InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second invoice-line Guid, read from the lookup's Term2InvoiceLineID member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Term2InvoiceLineID member is absent.
            Return lkView?.Term2InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Caption key Term2InvoiceLineID, with "Term 2 Invoice Line ID" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term2InvoiceLineID", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the second invoice line, using the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Term2InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Third invoice-line Guid, read from the lookup's Term3InvoiceLineID member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Term3InvoiceLineID member is absent.
            Return lkView?.Term3InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Caption key Term3InvoiceLineID, with "Term 3 Invoice Line ID" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term3InvoiceLineID", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the third invoice line, using the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Term3InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fourth invoice-line Guid, read from the lookup's Term4InvoiceLineID member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Term4InvoiceLineID member is absent.
            Return lkView?.Term4InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Caption key Term4InvoiceLineID, with "Term 4 Invoice Line ID" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term4InvoiceLineID", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the fourth invoice line, using the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Term4InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fifth invoice-line Guid, read from the lookup's Term5InvoiceLineID member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Term5InvoiceLineID member is absent.
            Return lkView?.Term5InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Caption key Term5InvoiceLineID, with "Term 5 Invoice Line ID" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term5InvoiceLineID", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the fifth invoice line, using the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Term5InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sixth and last invoice-line Guid, read from the lookup's Term6InvoiceLineID member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Term6InvoiceLineID member is absent.
            Return lkView?.Term6InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Caption key Term6InvoiceLineID, with "Term 6 Invoice Line ID" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term6InvoiceLineID", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the sixth invoice line, using the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Term6InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text field with a 20-character editor limit in the attribute. As with the other text field,
    ''' the getter does not shorten the value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass As String
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode text is not empty, so the field counts as filled for visibility
                ' in a designer preview.
                Return "(PupilSchoolClass Value)"
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its PupilSchoolClass member is absent.
            Return lkView?.PupilSchoolClass
        End Get
    End Property


    ''' <summary>
    ''' Caption key PupilSchoolClass, with "Pupil School Class" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilSchoolClass", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for PupilSchoolClass, treating Nothing and blank text alike through the string
    ''' comparison below.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The comparison with "" is True for both Nothing and zero-length text, so
                        ' either hides the field in View mode.
                        If TuitionApplicant_PupilSchoolClass = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Stored as a nullable Guid rather than text, read from the lookup's Gender member.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TuitionApplicant_Gender As Nullable(Of Guid)
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder Guid, so in a designer preview the field counts as
                ' filled.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its Gender member is absent.
            Return lkView?.Gender
        End Get
    End Property


    ''' <summary>
    ''' Here the language key and the fallback text are the same word, so an untranslated caption
    ''' shows the key itself.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Gender_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_Gender", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return fieldDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Gender, hidden in View mode only when the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If TuitionApplicant_Gender Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text field with a 10-character editor limit recorded in the attribute. No length check is
    ''' applied on read.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear As String
        Get
            'Return default value in designer mode
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode sample text returned before the lookup is read.
                Return "(PupilSchoolYear Value)"
            End If

            'Otherwise execute normal logic of property getter
            Dim lkView As LKTuitionApplicantViewModel = TuitionApplicant_TuitionApplicantLK
            ' Nothing when the lookup or its PupilSchoolYear member is absent.
            Return lkView?.PupilSchoolYear
        End Get
    End Property


    ''' <summary>
    ''' Caption key PupilSchoolYear, with "Pupil School Year" as the fallback. A True return from
    ''' UserGetLabelDsc replaces it entirely.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilSchoolYear", fieldDsc) = False Then
                fieldDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return fieldDsc
        End Get
    End Property

#End Region


End Class
