' Exposes columns of the tuition applicant record linked to the report pupil view model as
' read-only, display-ready properties. Most columns follow one pattern. A value property reads the
' column from TuitionApplicant_TuitionApplicantLK through a null-conditional access, and a _Label
' property asks UserGetLabelDsc for an override before falling back to XperiosLanguage. Date
' columns add a _Formatted property that asks UserGetFormattedValue first, and a _Visible property
' combines UserCodeCheckVisibility with ViewMode and the current value. The _Visible and
' _Formatted getters call the value property again on each read, so both design mode and a missing
' linked record reach them through it. There are no fields, so every getter recomputes its result
' from the hooks and the linked record each time it is read.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

#Region "LKTuitionApplicant Columns"

    ''' <summary>
    ''' Decides whether the TransferedTo column is shown. The same decision tree is copied into each
    ''' _Visible property below, so a change to the rules has to be made in every copy.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedTo_Visible As Boolean
        Get
            ' The hook's answer is checked first and wins outright. Hide and Show end the decision
            ' at once; only Notspecified lets the view mode and the column value take part.
            Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedTo")
                ' Case Is = compares the hook result with each enum member in turn. The first
                ' match returns, so the order of these branches does not change the outcome.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Worked case: Notspecified in LookupView with TuitionApplicant_TransferedTo
                ' returning Nothing gives False. Notspecified in any other view mode gives True,
                ' even when the value is Nothing.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only LookupView adds a condition. Every other mode falls out of this inner
                    ' Select with no action, because it has no Case Else.
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' Reaching this point requires both Notspecified from the hook and
                            ' LookupView, so an empty value hides the column only in that one
                            ' combination.
                            If TuitionApplicant_TransferedTo Is Nothing Then
                                Return False
                            End If
                    End Select
                    ' Reached for every non-lookup mode, and for lookup mode when a value is
                    ' present.
                    Return True
                ' Any CheckVisibilityEnum value other than the three listed ends up here and hides
                ' the column, so a new enum member is hidden by default in every copy of this
                ' logic.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments are plain string literals naming the table and column. The compiler
    ''' does not tie them to the property name, so renaming the property leaves them unchanged.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TuitionApplicant_TransferedFrom As Guid?
        Get
            ' In design mode a fixed placeholder Guid is returned without touching the linked
            ' record. Because that value is not Nothing, the matching _Visible check also treats
            ' the column as filled in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. operator yields Nothing when TuitionApplicant_TuitionApplicantLK is
                ' Nothing. A view model with no linked record therefore reads as an empty column
                ' instead of throwing.
                Return Me.TuitionApplicant_TuitionApplicantLK?.TransferedFrom
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label is resolved in two stages and recomputed on every read, so an override or language
    ''' change shows up on the next binding refresh.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedFrom_Label As String
        Get
            ' Initialised before being passed to UserGetLabelDsc, which can write an override
            ' label into it.
            Dim strDsc As String = ""
            ' A True result keeps whatever UserGetLabelDsc placed in strDsc. Only False triggers
            ' the language-string fallback on the next line.
            If Me.UserGetLabelDsc("TuitionApplicant_TransferedFrom", strDsc) = False Then
                ' The language key drops the TuitionApplicant_ prefix that the hook key above
                ' carries. The second argument is the readable text that goes with that key.
                strDsc = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' The emptiness test in lookup view calls TuitionApplicant_TransferedFrom. It therefore
    ''' inherits that getter's design-mode placeholder, and its Nothing result when no linked record
    ''' is loaded.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedFrom_Visible As Boolean
        Get
            ' The key is written out by hand and equals the property name without the _Visible
            ' suffix. The hook is looked up by this exact string, so it has to stay in step with
            ' the value property's key.
            Select Case UserCodeCheckVisibility("TuitionApplicant_TransferedFrom")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            If TuitionApplicant_TransferedFrom Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TuitionApplicant_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returned as the raw nullable Guid from the linked record; no conversion or
                ' lookup is applied here.
                Return Me.TuitionApplicant_TuitionApplicantLK?.AcademicYear
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_AcademicYear_Label As String
        Get
            Dim strDsc As String = ""
            ' The hook key and the language key differ only by the TuitionApplicant_ prefix. Both
            ' have to be kept when the column is renamed.
            If Me.UserGetLabelDsc("TuitionApplicant_AcademicYear", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AcademicYear")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' In lookup view, an AcademicYear of Nothing hides the column. Any
                            ' non-Nothing Guid shows it, whatever its value.
                            If TuitionApplicant_AcademicYear Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TuitionApplicant_AcceptedDate As Date?
        Get
            ' The design-mode value is a string literal that VB converts implicitly to Date?. That
            ' string-to-date conversion follows the current culture's parsing rules.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' Nothing here means either that no linked record is loaded or that the record's
                ' AcceptedDate is itself Nothing; the two cases read the same.
                Return Me.TuitionApplicant_TuitionApplicantLK?.AcceptedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date. It is an empty string, never Nothing, when there is no date and
    ''' no override.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Formatted As String
        Get
            Dim strDsc As String = ""
            ' UserGetFormattedValue gets first refusal, in the same way as the label hook. The
            ' built-in format is applied only when it returns False.
            If Me.UserGetFormattedValue("TuitionApplicant_AcceptedDate", strDsc) = False Then
                ' A Nothing date skips formatting and leaves strDsc as the empty string it started
                ' as.
                If TuitionApplicant_AcceptedDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year, so day 7 prints as 07. The month abbreviation comes from
                    ' CurrentUICulture rather than CurrentCulture, so it follows the UI language.
                    strDsc = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_AcceptedDate)
                End If
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_AcceptedDate", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_AcceptedDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' Tests the raw Date?, not the _Formatted text. An override that turns
                            ' a missing date into text still leaves the column hidden in lookup
                            ' view.
                            If TuitionApplicant_AcceptedDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TuitionApplicant_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads ProgressedTo through the same null-conditional path. A missing linked
                ' record gives Nothing, which hides the column in lookup view below.
                Return Me.TuitionApplicant_TuitionApplicantLK?.ProgressedTo
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedTo_Label As String
        Get
            Dim strDsc As String = ""
            ' An override from UserGetLabelDsc replaces the whole label, including any translation
            ' that GetLanguageString would have supplied.
            If Me.UserGetLabelDsc("TuitionApplicant_ProgressedTo", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedTo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' Design mode returns a non-Nothing placeholder, so this branch cannot
                            ' hide the column while the designer is running.
                            If TuitionApplicant_ProgressedTo Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ProgressedFrom getter mirrors ProgressedTo, reading its own field of the
                ' same linked record.
                Return Me.TuitionApplicant_TuitionApplicantLK?.ProgressedFrom
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_ProgressedFrom", strDsc) = False Then
                ' The readable text is the key split into words, for example ProgressedFrom paired
                ' with "Progressed From".
                strDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedFrom")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            If TuitionApplicant_ProgressedFrom Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' The second date column; like AcceptedDate, it gains a _Formatted property as
                ' well as a label and visibility.
                Return Me.TuitionApplicant_TuitionApplicantLK?.ProgressedNotification
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Formatted As String
        Get
            Dim strDsc As String = ""
            ' Each date column passes its own key to UserGetFormattedValue, so one column can be
            ' overridden without affecting the others.
            If Me.UserGetFormattedValue("TuitionApplicant_ProgressedNotification", strDsc) = False Then
                If TuitionApplicant_ProgressedNotification IsNot Nothing Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as the other date columns, so
                    ' all dates on this view format alike unless a hook intervenes.
                    strDsc = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ProgressedNotification)
                End If
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_ProgressedNotification", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ProgressedNotification")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' In lookup view a notification date of Nothing hides the column,
                            ' whatever UserGetFormattedValue would have produced.
                            If TuitionApplicant_ProgressedNotification Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Term1 to Term6 invoice line properties differ only in the column name and the field they
    ''' read from the linked record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The value is returned as a nullable Guid reference; nothing here resolves it
                ' into invoice details.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Term1InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Term1InvoiceLineID", strDsc) = False Then
                ' The readable text inserts spaces around the term number, for example
                ' Term1InvoiceLineID paired with "Term 1 Invoice Line ID".
                strDsc = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term1InvoiceLineID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' An unset term reference hides the column only in lookup view; in
                            ' other modes it is still shown, with an empty value.
                            If TuitionApplicant_Term1InvoiceLineID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Term 2 reads its own field; the rest of the pattern is the same as Term 1.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Term2InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Term2InvoiceLineID", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term2InvoiceLineID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            If TuitionApplicant_Term2InvoiceLineID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Term 3 reads its own field; the rest of the pattern is the same as Term 1.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Term3InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Term3InvoiceLineID", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term3InvoiceLineID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' Each term's visibility is checked separately, so any mix of filled
                            ' and empty terms can show in lookup view.
                            If TuitionApplicant_Term3InvoiceLineID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Term 4 reads its own field; the rest of the pattern is the same as Term 1.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Term4InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Term4InvoiceLineID", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term4InvoiceLineID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            If TuitionApplicant_Term4InvoiceLineID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Term 5 reads its own field; the rest of the pattern is the same as Term 1.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Term5InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Term5InvoiceLineID", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term5InvoiceLineID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            If TuitionApplicant_Term5InvoiceLineID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Term 6 reads its own field; the rest of the pattern is the same as Term 1.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Term6InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Term6InvoiceLineID", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term6InvoiceLineID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            If TuitionApplicant_Term6InvoiceLineID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is declared only on the attribute. The getter does not check or cut the length
    ''' of the text it returns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' String columns return descriptive placeholder text in design mode instead of a
                ' Guid, so the design-time visibility test below also passes.
                Return "(PupilSchoolClass Value)"
            Else
                ' Returns Nothing, not an empty string, when no linked record is loaded.
                Return Me.TuitionApplicant_TuitionApplicantLK?.PupilSchoolClass
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_PupilSchoolClass", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolClass")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' VB string equality treats Nothing as equal to "". In lookup view
                            ' this hides the column both when there is no linked record and when
                            ' the stored class text is empty.
                            If TuitionApplicant_PupilSchoolClass = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TuitionApplicant_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gender is exposed as a nullable Guid, like the other reference columns, rather
                ' than as text.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Gender
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Gender_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Gender", strDsc) = False Then
                ' The key and the readable text are the same single word here.
                strDsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Gender")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' The usual lookup-view rule applies: a Nothing Gender hides the
                            ' column.
                            If TuitionApplicant_Gender Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10 is declared only on the attribute; the getter passes the linked value through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYear Value)"
            Else
                Return Me.TuitionApplicant_TuitionApplicantLK?.PupilSchoolYear
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_PupilSchoolYear", strDsc) = False Then
                strDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolYear")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' Compared with "" in the same way as PupilSchoolClass. A value made
                            ' only of a space is not equal to "", so it keeps the column visible
                            ' in lookup view.
                            If TuitionApplicant_PupilSchoolYear = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TuitionApplicant_PupilDOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' Date of birth follows the same Date? path as the other dates, including the
                ' culture-dependent design-mode string.
                Return Me.TuitionApplicant_TuitionApplicantLK?.PupilDOB
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDOB_Formatted As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetFormattedValue("TuitionApplicant_PupilDOB", strDsc) = False Then
                If TuitionApplicant_PupilDOB IsNot Nothing Then
                    ' Shares the dd-MMM-yy format, so the century is not shown. Two years a
                    ' hundred apart format identically.
                    strDsc = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_PupilDOB)
                End If
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDOB_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_PupilDOB", strDsc) = False Then
                ' The readable text keeps the abbreviation from the key and only inserts a space
                ' after Pupil.
                strDsc = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDOB")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EnumViewMode.LookupView
                            ' Tests the raw Date?, so an empty override from UserGetFormattedValue
                            ' does not by itself hide the column.
                            If TuitionApplicant_PupilDOB Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other Guid columns, this property is non-nullable, so bindings never receive
    ''' Nothing from it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TuitionApplicant_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If(…, Guid.Empty) turns the Nothing produced by a missing linked record, or by a
                ' Nothing VATCode, into Guid.Empty. A missing record and a stored Guid.Empty
                ' therefore read the same.
                Return If(Me.TuitionApplicant_TuitionApplicantLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATCode_Label As String
        Get
            Dim strDsc As String = ""
            If Me.UserGetLabelDsc("TuitionApplicant_VATCode", strDsc) = False Then
                ' Here the readable text is left unspaced and equals the key exactly.
                strDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strDsc
        End Get
    End Property

#End Region

End Class
