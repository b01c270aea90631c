' Wraps one academic-year term lookup record for the UI. Each field of the model gets a value
' property, a _Label caption, a _Visible flag and, for dates, a _Formatted string. The model is
' held in the inherited LKBaseModel slot, either assigned through LKAcademicYearTermModel or
' fetched by EnsureItemLoadedAsync through AcademicYearTermProxy. Every getter reads the model
' afresh on each call, and in design mode or with no model it returns fixed values. Captions,
' formatting and visibility first ask the per-user hooks UserGetLabelDsc, UserGetFormattedValue
' and UserCodeCheckVisibility, and fall back to the language table, a dd-MMM-yy pattern or a
' value-presence test.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
REM ----------------------------------------
REM ----------------------------------------
REM AcademicYearTerm List of Values Class
REM ----------------------------------------
REM ----------------------------------------
Public Class LKAcademicYearTermViewModel
    Inherits LKBaseViewModel
    Implements ILKAcademicYearTermViewModel

    ''' <summary>
    ''' Nothing in this constructor assigns a model, so while none is set every value getter that
    ''' tests for Nothing takes its fallback branch.
    ''' </summary>
    Public Sub New()
        ' The base constructor runs with no arguments; any setup of LKBaseModel or the user hooks
        ' is left to LKBaseViewModel.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Typed access to the inherited LKBaseModel slot. Base-class code and this class share one
    ''' stored object, so assigning here replaces what the base sees too.
    ''' </summary>
    Public Property LKAcademicYearTermModel As LKAcademicYearTermModel Implements ILKAcademicYearTermViewModel.LKAcademicYearTermModel
        Get
            ' The value comes straight from the base slot; this class keeps no model reference of
            ' its own.
            Return LKBaseModel
        End Get
        Set(ByVal value As LKAcademicYearTermModel)
            ' Storing into the base slot is what makes ID, DisplayName and all value properties
            ' below read the new record on their next call.
            LKBaseModel = value
            ' Only this one name is announced. The read-through members such as
            ' AcademicYearTermDsc, FromDate and the _Label/_Visible/_Formatted members get no
            ' notification from this setter.
            RaisePropertyChanged("LKAcademicYearTermModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID so that lookups through LKBaseViewModel see this term's identifier.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so the designer gets the fixed value even when a model
            ' is present. OrElse short-circuits, so the model is not read at all in design mode.
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Outside design mode and with a model set, the identifier is read from the model
                ' on every access.
                Return LKAcademicYearTermModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved in two steps: a per-user caption under the key "AcademicYearTerm" if
    ''' one exists, otherwise the language table entry under the same key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            ' Starts empty so that the value returned on the success path is whatever
            ' UserGetLabelDsc leaves in this variable.
            Dim sDsc As String = ""
            ' A False result means no user caption applies. The language lookup then uses
            ' "Academic Year Term" as its default text.
            If UserGetLabelDsc("AcademicYearTerm", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            ' Reached only when UserGetLabelDsc returned True.
            Return sDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows UserCodeCheckVisibility for the key "AcademicYearTerm". Hide gives False
    ''' and Show gives True. Notspecified also gives True, because this class has no value property
    ''' of that name to test.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any result outside the three cases handled above falls through to hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The description is read through from the model, so it changes as soon as a new model is
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property AcademicYearTermDsc As String Implements ILKAcademicYearTermViewModel.AcademicYearTermDsc
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                ' In design mode or with no model this literal text is returned. DisplayName's
                ' fallback and the empty test in AcademicYearTermDsc_Visible therefore see a
                ' non-empty description.
                Return "(AcademicYearTermDsc Value)"
            Else
                Return LKAcademicYearTermModel.AcademicYearTermDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Label As String
        Get
            ' Same two-step caption lookup as the other labels, keyed "AcademicYearTermDsc".
            Dim sDsc As String = ""
            ' The default text matches AcademicYearTerm_Label, but the separate key lets the two
            ' captions be translated or overridden independently.
            If UserGetLabelDsc("AcademicYearTermDsc", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
        Get
            ' Unlike AcademicYearTerm_Visible, the Notspecified case here depends on the data.
            Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's string "=" treats Nothing as equal to "", so both a missing
                    ' and an empty description hide the field when no user rule is given.
                    If AcademicYearTermDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear is held as a Guid identifier, not a year number. The numeric year comes from
    ''' FinancialYear, which is computed from FromDate instead.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKAcademicYearTermViewModel.AcademicYear
        Get
            ' The same design-mode and no-model guard as ID, returning the same fixed Guid.
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The model's Guid is returned unchanged. No check is made that it refers to an
                ' existing year.
                Return LKAcademicYearTermModel.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim sDsc As String = ""
            ' Caption key "AcademicYear", with default text "Academic Year".
            If UserGetLabelDsc("AcademicYear", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Notspecified shows the field whatever the Guid holds, including the fixed value
            ' returned when no model is set.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte, so term numbers range from 0 to 255.
    ''' </summary>
    Public ReadOnly Property TermNo As Byte Implements ILKAcademicYearTermViewModel.TermNo
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                ' The fallback term number is 1, not 0.
                Return 1
            Else
                ' Read through from the model on every call.
                Return LKAcademicYearTermModel.TermNo
            End If
        End Get
    End Property

    Public ReadOnly Property TermNo_Label As String
        Get
            Dim sDsc As String = ""
            ' Caption key "TermNo", with default text "Term No".
            If UserGetLabelDsc("TermNo", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property TermNo_Visible As Boolean
        Get
            ' The term number is always shown under Notspecified, even when it is 0.
            Select Case UserCodeCheckVisibility("TermNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Date, so an unset value in the model shows up as Date.MinValue, not as
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property FromDate As Date Implements ILKAcademicYearTermViewModel.FromDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                ' The string literal becomes a Date through Visual Basic's implicit conversion
                ' from String.
                Return "01-Jan-2000"
            Else
                Return LKAcademicYearTermModel.FromDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The display text for FromDate. A user formatter takes precedence over the built-in pattern.
    ''' </summary>
    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim sDsc As String = ""
            ' UserGetFormattedValue is asked first under the key "FromDate". A True result returns
            ' whatever it left in sDsc.
            If UserGetFormattedValue("FromDate", sDsc) = False Then
                ' The "dd-MMM-yy" pattern gives a two-digit day, the abbreviated month name of the
                ' UI culture and a two-digit year. It uses CurrentUICulture rather than
                ' CurrentCulture, so month names follow the UI language.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim sDsc As String = ""
            ' Caption key "FromDate", with default text "From Date".
            If UserGetLabelDsc("FromDate", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' CDate(Nothing) is Date.MinValue, the value a Date holds when never set. A
                    ' FromDate equal to it is hidden unless a user rule says Show.
                    If FromDate = CDate(Nothing) Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The end of the term. AllocationClosed compares this value with today.
    ''' </summary>
    Public ReadOnly Property ToDate As Date Implements ILKAcademicYearTermViewModel.ToDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                ' The same fixed fallback as FromDate, so with no model the term starts and ends
                ' on the same day.
                Return "01-Jan-2000"
            Else
                Return LKAcademicYearTermModel.ToDate
            End If
        End Get
    End Property

    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("ToDate", sDsc) = False Then
                ' The same culture-aware "dd-MMM-yy" pattern as FromDate_Formatted, used only when
                ' no user formatter exists for "ToDate".
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ToDate", sDsc) = False Then
                ' Caption key "ToDate", with default text "To Date".
                Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with FromDate, only Date.MinValue counts as absent. Any other date shows
                    ' the field under Notspecified.
                    If ToDate = CDate(Nothing) Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The number of the academic year the term starts in (as SLAViewModel.FinancialYear gives its
    ''' year's number).
    ''' </summary>
    Public ReadOnly Property FinancialYear As Integer
        Get
            ' Derived only from FromDate, so it follows FromDate's design-mode and no-model
            ' fallback. GetAcademicYearNo decides which year number a start date maps to.
            Return XperiosViewModel.GetAcademicYearNo(FromDate)
        End Get
    End Property

    ''' <summary>
    ''' A term whose last day has passed takes no more allocations: the termly and monthly payment
    ''' plans (ContactLedgerViewModelCollection.AmendPaymentScheduleAsync) count only the open ones.
    ''' </summary>
    Public ReadOnly Property AllocationClosed As Boolean
        Get
            ' Strict less-than against Date.Today, which is midnight today. A term whose ToDate is
            ' today is still open and counts as closed from the next day on. The fixed fallback
            ' date lies in the past, so a view model with no model reports itself closed.
            Return ToDate < Date.Today
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an absent break is Nothing instead of Date.MinValue.
    ''' </summary>
    Public ReadOnly Property BreakFromDate As Date? Implements ILKAcademicYearTermViewModel.BreakFromDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                ' Design mode and no model still produce a concrete date here, so the Nothing path
                ' is never reached in those cases.
                Return "01-Jan-2000"
            Else
                ' Only a model value that HasValue is returned. An empty model value drops through
                ' to the Nothing below.
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.BreakFromDate.HasValue Then Return LKAcademicYearTermModel.BreakFromDate
            End If
            ' Reached when the model holds no break start.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Unlike FromDate_Formatted, this returns an empty string when there is no user formatter and
    ''' no date.
    ''' </summary>
    Public ReadOnly Property BreakFromDate_Formatted As String
        Get
            Dim sDsc As String = ""
            ' The user formatter for "BreakFromDate" is tried first. Its text is kept even when
            ' the date itself is absent.
            If UserGetFormattedValue("BreakFromDate", sDsc) = False Then
                ' String.Format receives the boxed nullable, which boxes as the underlying Date,
                ' so the same "dd-MMM-yy" pattern applies.
                If BreakFromDate.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakFromDate_Label As String
        Get
            Dim sDsc As String = ""
            ' Caption key "BreakFromDate", with default text "Break From Date".
            If UserGetLabelDsc("BreakFromDate", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Date? tests for a missing value, so under Notspecified the
                    ' field shows exactly when a break start exists.
                    If BreakFromDate Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The end of the first break. It is read independently of BreakFromDate, and no check here
    ''' enforces that it falls after the start or that both are present.
    ''' </summary>
    Public ReadOnly Property BreakToDate As Date? Implements ILKAcademicYearTermViewModel.BreakToDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                ' As with BreakFromDate, only a model value that HasValue is passed on.
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.BreakToDate.HasValue Then Return LKAcademicYearTermModel.BreakToDate
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BreakToDate_Formatted As String
        Get
            Dim sDsc As String = ""
            ' With no user formatter and no end date, the result is "".
            If UserGetFormattedValue("BreakToDate", sDsc) = False Then
                If BreakToDate.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakToDate_Label As String
        Get
            Dim sDsc As String = ""
            ' Caption key "BreakToDate", with default text "Break To Date".
            If UserGetLabelDsc("BreakToDate", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when a break end exists, regardless of whether
                    ' BreakFromDate is set.
                    If BreakToDate Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Date like FromDate, so an unset first session appears as Date.MinValue.
    ''' </summary>
    Public ReadOnly Property DefaultFirstSession As Date Implements ILKAcademicYearTermViewModel.DefaultFirstSession
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                ' The same fixed fallback date as the other date properties.
                Return "01-Jan-2000"
            Else
                Return LKAcademicYearTermModel.DefaultFirstSession
            End If
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("DefaultFirstSession", sDsc) = False Then
                ' The built-in "dd-MMM-yy" text is produced even for Date.MinValue, because this
                ' getter does no presence test.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DefaultFirstSession)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("DefaultFirstSession", sDsc) = False Then
                ' Caption key "DefaultFirstSession", with default text "Default First Session".
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the value equals Date.MinValue, the same rule
                    ' as FromDate_Visible.
                    If DefaultFirstSession = CDate(Nothing) Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte count from 0 to 255. The fallback is 1.
    ''' </summary>
    Public ReadOnly Property DefaultSessions As Byte Implements ILKAcademicYearTermViewModel.DefaultSessions
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return 1
            Else
                Return LKAcademicYearTermModel.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("DefaultSessions", sDsc) = False Then
                ' Caption key "DefaultSessions", with default text "Default Sessions".
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always shown under Notspecified, including when the count is 0.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The second break pair (suffix 1) follows the same nullable pattern as BreakFromDate, with
    ''' its own model field and its own label, format and visibility keys.
    ''' </summary>
    Public ReadOnly Property BreakFromDate1 As Date? Implements ILKAcademicYearTermViewModel.BreakFromDate1
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                ' Only a model value that HasValue is returned. Otherwise the result is Nothing.
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.BreakFromDate1.HasValue Then Return LKAcademicYearTermModel.BreakFromDate1
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BreakFromDate1_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("BreakFromDate1", sDsc) = False Then
                ' Blank when neither the user formatter for "BreakFromDate1" nor a date is
                ' available.
                If BreakFromDate1.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate1)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakFromDate1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BreakFromDate1", sDsc) = False Then
                ' Caption key "BreakFromDate1", with default text "Break From Date 1".
                Return XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakFromDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when this break start exists.
                    If BreakFromDate1 Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The end of the second break pair. It is independent of BreakFromDate1 in this class.
    ''' </summary>
    Public ReadOnly Property BreakToDate1 As Date? Implements ILKAcademicYearTermViewModel.BreakToDate1
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.BreakToDate1.HasValue Then Return LKAcademicYearTermModel.BreakToDate1
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BreakToDate1_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("BreakToDate1", sDsc) = False Then
                ' The same nullable formatting as BreakToDate_Formatted, keyed "BreakToDate1".
                If BreakToDate1.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate1)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakToDate1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BreakToDate1", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakToDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when this break end exists.
                    If BreakToDate1 Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The third break pair (suffix 2), with the same nullable read-through rules as the two pairs
    ''' above.
    ''' </summary>
    Public ReadOnly Property BreakFromDate2 As Date? Implements ILKAcademicYearTermViewModel.BreakFromDate2
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.BreakFromDate2.HasValue Then Return LKAcademicYearTermModel.BreakFromDate2
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BreakFromDate2_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("BreakFromDate2", sDsc) = False Then
                ' Uses the user formatter for "BreakFromDate2" if one exists, otherwise the
                ' "dd-MMM-yy" pattern, or "" when there is no date.
                If BreakFromDate2.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakFromDate2)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakFromDate2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BreakFromDate2", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakFromDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when no value exists.
                    If BreakFromDate2 Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The end of the third break pair, read independently of BreakFromDate2.
    ''' </summary>
    Public ReadOnly Property BreakToDate2 As Date? Implements ILKAcademicYearTermViewModel.BreakToDate2
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.BreakToDate2.HasValue Then Return LKAcademicYearTermModel.BreakToDate2
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BreakToDate2_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("BreakToDate2", sDsc) = False Then
                ' Empty text results when there is neither a user formatter nor a value.
                If BreakToDate2.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BreakToDate2)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakToDate2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BreakToDate2", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BreakToDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when no value exists.
                    If BreakToDate2 Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable date read through from the model; how it is used lies outside this class. The
    ''' same value, format, label and visibility pattern repeats for the four invoicing dates below.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationInvoicing As Date? Implements ILKAcademicYearTermViewModel.OpenOrganisationInvoicing
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                ' A model value without HasValue ends at Return Nothing.
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.OpenOrganisationInvoicing.HasValue Then Return LKAcademicYearTermModel.OpenOrganisationInvoicing
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("OpenOrganisationInvoicing", sDsc) = False Then
                ' Formats only a present date. Otherwise the result stays "" unless a user
                ' formatter supplied text.
                If OpenOrganisationInvoicing.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenOrganisationInvoicing)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("OpenOrganisationInvoicing", sDsc) = False Then
                ' Caption key "OpenOrganisationInvoicing", with default text "Open Organisation
                ' Invoicing".
                Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when the date exists.
                    If OpenOrganisationInvoicing Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The same nullable pattern as OpenOrganisationInvoicing, backed by its own model field.
    ''' </summary>
    Public ReadOnly Property OpenIndividualInvoicing As Date? Implements ILKAcademicYearTermViewModel.OpenIndividualInvoicing
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.OpenIndividualInvoicing.HasValue Then Return LKAcademicYearTermModel.OpenIndividualInvoicing
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OpenIndividualInvoicing_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("OpenIndividualInvoicing", sDsc) = False Then
                ' Blank when there is no date and no user formatter.
                If OpenIndividualInvoicing.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenIndividualInvoicing)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenIndividualInvoicing_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("OpenIndividualInvoicing", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when the date exists.
                    If OpenIndividualInvoicing Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The same nullable pattern again, for OpenOrganisationApplicationInvoicing.
    ''' </summary>
    Public ReadOnly Property OpenOrganisationApplicationInvoicing As Date? Implements ILKAcademicYearTermViewModel.OpenOrganisationApplicationInvoicing
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.OpenOrganisationApplicationInvoicing.HasValue Then Return LKAcademicYearTermModel.OpenOrganisationApplicationInvoicing
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("OpenOrganisationApplicationInvoicing", sDsc) = False Then
                ' Blank when there is no date and no user formatter.
                If OpenOrganisationApplicationInvoicing.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenOrganisationApplicationInvoicing)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("OpenOrganisationApplicationInvoicing", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when the date exists.
                    If OpenOrganisationApplicationInvoicing Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The last of the four invoicing dates, following the same read-through rule.
    ''' </summary>
    Public ReadOnly Property OpenIndividualApplicationInvoicing As Date? Implements ILKAcademicYearTermViewModel.OpenIndividualApplicationInvoicing
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKAcademicYearTermModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKAcademicYearTermModel IsNot Nothing AndAlso LKAcademicYearTermModel.OpenIndividualApplicationInvoicing.HasValue Then Return LKAcademicYearTermModel.OpenIndividualApplicationInvoicing
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim sDsc As String = ""
            If UserGetFormattedValue("OpenIndividualApplicationInvoicing", sDsc) = False Then
                ' Blank when there is no date and no user formatter.
                If OpenIndividualApplicationInvoicing.HasValue Then sDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenIndividualApplicationInvoicing)
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("OpenIndividualApplicationInvoicing", sDsc) = False Then
                Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified only when the date exists.
                    If OpenIndividualApplicationInvoicing Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The text used when this item is shown as a whole. The base GetDisplayName result takes
    ''' precedence over the description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sValue As String = GetDisplayName()
            ' Visual Basic's "=" treats Nothing as "", so either an empty or a Nothing result from
            ' GetDisplayName falls back to AcademicYearTermDsc. With no model outside design mode,
            ' that model read fails.
            If sValue = "" Then sValue = AcademicYearTermDsc
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Loads the model on demand. An already-set model is kept whatever ID is passed, so the call
    ''' fetches at most once per instance until it succeeds.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' The fetch happens only when the base slot is empty.
        If LKAcademicYearTermModel Is Nothing Then 'Item hasn't loaded... :-(
            ' A new proxy is created for each fetch, and the lookup is awaited, so the caller
            ' resumes after the server replies.
            Dim Reply As ServerLKModelReplyContext(Of LKAcademicYearTermModel) = Await New AcademicYearTermProxy().AcademicYearTermLookupItemAsync(ID)
            ' On failure the model stays unset and the failure reply is passed back in converted
            ' form, so a later call tries the fetch again.
            If Not Reply.Success Then Return Reply.ToServerReplyContext
            ' Assigning through the property stores the model in the base slot and raises the
            ' change notification for LKAcademicYearTermModel.
            Me.LKAcademicYearTermModel = Reply.Model
        End If
        ' Both the already-loaded path and a successful fetch return a freshly constructed
        ' ServerReplyContext, so callers cannot tell from the reply whether a fetch took place.
        Return New ServerReplyContext
    End Function
End Class
