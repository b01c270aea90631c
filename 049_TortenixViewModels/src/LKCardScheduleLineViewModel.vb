' Wraps one LKCardScheduleLineModel for display, exposing each of its fields as a read-only value
' with companion _Label and _Visible properties, plus _Formatted text for the dates, the amount
' and the status. Every value getter returns a fixed constant when isDesignMode is set or no model
' is attached, so none of them reads a missing model. Labels, formatting and visibility each ask
' an inherited user hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility).
' Only when that hook declines do they fall back to Language text, culture formatting or a
' per-field rule. GetItem fills the model by fetching it by ID through CardScheduleLineProxy, and
' attaches the result only when the reply reports success.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports System.Threading

''' <summary>
''' The label, format and visibility hooks, as well as GetAbbrv and GetDisplayName, come from
''' LKBaseViewModel. The interface members mapped here are the model and its raw values; the _Label,
''' _Visible and _Formatted companions belong to the class only.
''' </summary>
Public Class LKCardScheduleLineViewModel
    Inherits LKBaseViewModel
    Implements ILKCardScheduleLineViewModel

#Region " LKCardScheduleLineModel "
    ''' <summary>
    ''' Backing model for every value getter below. It stays Nothing until GetItem succeeds or a
    ''' caller assigns it, and while it is Nothing each getter returns its fixed fallback instead.
    ''' </summary>
    Public Property LKCardScheduleLineModel As LKCardScheduleLineModel Implements ILKCardScheduleLineViewModel.LKCardScheduleLineModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Overrides the base identity with the model's ID. The same constant GUID is returned
            ' both in design mode and when no model is attached, so ID alone cannot tell those two
            ' states apart.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCardScheduleLineModel.ID
        End Get
    End Property
#End Region

#Region " CardScheduleLine "
    Public ReadOnly Property CardScheduleLine_Label As String
        Get
            Dim retval As String = ""
            ' retval is handed to UserGetLabelDsc first, and is overwritten from
            ' Language.GetLanguageString only when that call returns False. The lookup is keyed by
            ' the field name, with English text as the second argument, and every _Label property
            ' below repeats this pattern with its own key.
            If Not UserGetLabelDsc("CardScheduleLine", retval) Then retval = Language.GetLanguageString("CardScheduleLine", "Card Schedule Line")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardScheduleLine_Visible As Boolean
        Get
            ' Maps the user visibility code to a flag: NotVisible hides and Visible shows. This
            ' entry has no value of its own to test, so VisibleDynamic also shows, and any other
            ' code hides.
            Select Case UserCodeCheckVisibility("CardScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardSchedule "
    Public ReadOnly Property CardSchedule As System.Guid Implements ILKCardScheduleLineViewModel.CardSchedule
        Get
            ' CardSchedule is a plain Guid, not a nullable one, so a missing model yields the
            ' constant GUID rather than Nothing.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCardScheduleLineModel.CardSchedule
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule", retval) Then retval = Language.GetLanguageString("CardSchedule", "Card Schedule")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " DueDate "
    Public ReadOnly Property DueDate As System.DateTime Implements ILKCardScheduleLineViewModel.DueDate
        Get
            ' CDate parses the literal under the current culture's rules. The resulting date is
            ' what DueDate_Formatted and DueDate_Visible see in design mode or when no model is
            ' attached.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKCardScheduleLineModel.DueDate
        End Get
    End Property

    ''' <summary>
    ''' retval goes to UserGetFormattedValue first, and the built-in format applies only when that
    ''' call returns False. A user hook can therefore replace the text even when the date is the
    ''' fallback constant.
    ''' </summary>
    Public ReadOnly Property DueDate_Formatted As String
        Get
            Dim retval As String = ""
            ' The built-in format is a two-digit day, an abbreviated month name and a two-digit
            ' year, joined by hyphens. CurrentUICulture, not the regional culture, supplies the
            ' month name.
            If Not UserGetFormattedValue("DueDate", retval) Then retval = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
            Return retval
        End Get
    End Property

    Public ReadOnly Property DueDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("DueDate", retval) Then retval = Language.GetLanguageString("DueDate", "Due Date")
            Return retval
        End Get
    End Property

    Public ReadOnly Property DueDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DueDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' Under VisibleDynamic the field hides only when the date equals
                    ' DateTime.MinValue, the default of an unset DateTime. Any other date shows
                    ' it, including the design-mode constant.
                    If Me.DueDate = System.DateTime.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ScheduleDate "
    Public ReadOnly Property ScheduleDate As System.DateTime Implements ILKCardScheduleLineViewModel.ScheduleDate
        Get
            ' Uses the same guard and fallback constant as DueDate, so both dates agree whenever
            ' no model is attached.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKCardScheduleLineModel.ScheduleDate
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Formatted As String
        Get
            Dim retval As String = ""
            ' Uses the same dd-MMM-yy pattern and UI culture as DueDate_Formatted, so the two
            ' dates display consistently.
            If Not UserGetFormattedValue("ScheduleDate", retval) Then retval = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
            Return retval
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("ScheduleDate", retval) Then retval = Language.GetLanguageString("ScheduleDate", "Schedule Date")
            Return retval
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduleDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' Applies the same MinValue rule as DueDate_Visible: only an unset schedule
                    ' date is hidden dynamically.
                    If Me.ScheduleDate = System.DateTime.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " ProcessDate "
    Public ReadOnly Property ProcessDate As System.Nullable(Of Date) Implements ILKCardScheduleLineViewModel.ProcessDate
        Get
            ' Design mode and a missing model both yield a real value here (the parsed constant).
            ' An attached model with no process date yields Nothing instead.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKCardScheduleLineModel.ProcessDate.HasValue Then Return LKCardScheduleLineModel.ProcessDate
            ' Reached when the attached model has no process date. This Nothing makes
            ' ProcessDate_Formatted return an empty string and makes ProcessDate_Visible return
            ' False under VisibleDynamic.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("ProcessDate", retval) Then
                ' When no user format is supplied and there is no process date, retval keeps its
                ' initial empty string. Unlike the two non-nullable dates, a missing value
                ' therefore shows as blank.
                If Me.ProcessDate.HasValue Then
                    ' String.Format receives the Nullable boxed, and a Nullable that has a value
                    ' boxes as its underlying Date. The dd-MMM-yy pattern therefore applies just
                    ' as it does for the other dates.
                    retval = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessDate)
                End If
            End If
            Return retval
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("ProcessDate", retval) Then retval = Language.GetLanguageString("ProcessDate", "Process Date")
            Return retval
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProcessDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' For a Nullable(Of Date), Is Nothing tests whether a value is absent. Only a
                    ' line with no process date is hidden dynamically.
                    If Me.ProcessDate Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Amount "
    Public ReadOnly Property Amount As Decimal Implements ILKCardScheduleLineViewModel.Amount
        Get
            ' The design-mode and missing-model fallback is 1, which is non-zero and therefore
            ' visible under VisibleDynamic.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return 1
            Return LKCardScheduleLineModel.Amount
        End Get
    End Property

    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim retval As String = ""
            ' No format provider is passed, so {0:c} uses the thread's current culture for the
            ' symbol, separators and decimals; the date fields pass CurrentUICulture instead. For
            ' example, a Decimal of 12.5 under an en-US culture renders as $12.50.
            If Not UserGetFormattedValue("Amount", retval) Then retval = String.Format("{0:c}", Amount)
            Return retval
        End Get
    End Property

    Public ReadOnly Property Amount_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("Amount", retval) Then retval = Language.GetLanguageString("Amount", "Amount")
            Return retval
        End Get
    End Property

    Public ReadOnly Property Amount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' Zero is the only amount hidden dynamically; negative amounts still show.
                    If Me.Amount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Status "
    Public ReadOnly Property Status As String Implements ILKCardScheduleLineViewModel.Status
        Get
            ' The fallback status code is E, so Status_Formatted shows Card Expired in design mode
            ' or when no model is attached.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return "E"
            Return LKCardScheduleLineModel.Status
        End Get
    End Property

    ''' <summary>
    ''' Turns the raw status code into display text, unless UserGetFormattedValue supplies text of
    ''' its own.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("Status", retval) Then
                ' A Nothing status from the model yields an empty string before any code lookup
                ' takes place.
                If Status Is Nothing Then
                    retval = ""
                Else
                    ' Translates the six single-letter status codes into fixed English texts.
                    ' These texts are literals and are not looked up through
                    ' Language.GetLanguageString the way labels are.
                    Select Case Status
                        Case "E"
                            retval = "Card Expired"
                        Case "F"
                            retval = "Failed"
                        Case "P"
                            retval = "Pending"
                        Case "Q"
                            retval = "Queried"
                        Case "S"
                            retval = "Successful"
                        Case "X"
                            retval = "Error In Process"
                        ' Any code outside the six listed formats as an empty string, while Status
                        ' itself still returns the raw code.
                        Case Else
                            retval = ""
                    End Select
                End If
            End If
            Return retval
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("Status", retval) Then retval = Language.GetLanguageString("Status", "Status")
            Return retval
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' VB string equality treats Nothing as equal to an empty string. A null status
                    ' and an empty status therefore both hide the field under VisibleDynamic.
                    If Me.Status = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Notes "
    Public ReadOnly Property Notes As String Implements ILKCardScheduleLineViewModel.Notes
        Get
            ' In design mode or with no model, fixed text is returned. Under VisibleDynamic,
            ' Notes_Visible therefore shows the field in those states.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return "(Notes Value)"
            Return LKCardScheduleLineModel.Notes
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("Notes", retval) Then retval = Language.GetLanguageString("Notes", "Notes")
            Return retval
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' As with Status, Nothing and empty Notes both compare equal to an empty
                    ' string, and both hide the field.
                    If Me.Notes = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Attempts "
    Public ReadOnly Property Attempts As Byte Implements ILKCardScheduleLineViewModel.Attempts
        Get
            ' Attempts is a Byte, so it holds values from 0 through 255; the fallback here is 1.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return 1
            Return LKCardScheduleLineModel.Attempts
        End Get
    End Property

    Public ReadOnly Property Attempts_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("Attempts", retval) Then retval = Language.GetLanguageString("Attempts", "Attempts")
            Return retval
        End Get
    End Property

    Public ReadOnly Property Attempts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Attempts")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' Attempts has no dynamic rule, so VisibleDynamic shows it even when the count
                    ' is zero.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction1 "
    Public ReadOnly Property CardTransaction1 As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction1
        Get
            ' There are three possible results. A missing model or design mode gives a non-null
            ' constant GUID, a set model value gives that GUID, and an attached model without a
            ' value gives Nothing. Only the last case hides the field under VisibleDynamic.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction1.HasValue Then Return LKCardScheduleLineModel.CardTransaction1
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction1_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction1", retval) Then retval = Language.GetLanguageString("CardTransaction1", "Card Transaction 1")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' A Nothing value is the only case hidden dynamically; the constant fallback
                    ' GUID counts as present.
                    If Me.CardTransaction1 Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction2 "
    Public ReadOnly Property CardTransaction2 As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction2
        Get
            ' CardTransaction2 through CardTransaction4 follow the same three-way result as
            ' CardTransaction1, each reading its own field of the model.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction2.HasValue Then Return LKCardScheduleLineModel.CardTransaction2
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction2", retval) Then retval = Language.GetLanguageString("CardTransaction2", "Card Transaction 2")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction2 Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction3 "
    Public ReadOnly Property CardTransaction3 As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction3
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction3.HasValue Then Return LKCardScheduleLineModel.CardTransaction3
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction3_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction3", retval) Then retval = Language.GetLanguageString("CardTransaction3", "Card Transaction 3")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction3 Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction4 "
    Public ReadOnly Property CardTransaction4 As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction4
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction4.HasValue Then Return LKCardScheduleLineModel.CardTransaction4
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction4", retval) Then retval = Language.GetLanguageString("CardTransaction4", "Card Transaction 4")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction4")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction4 Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransactionManual "
    Public ReadOnly Property CardTransactionManual As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransactionManual
        Get
            ' The manual transaction reference uses the same shape: the constant GUID without a
            ' model, the model's GUID when it is set, and otherwise Nothing.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransactionManual.HasValue Then Return LKCardScheduleLineModel.CardTransactionManual
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransactionManual_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransactionManual", retval) Then retval = Language.GetLanguageString("CardTransactionManual", "Card Transaction Manual")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransactionManual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionManual")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransactionManual Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransactionNoticeEmail "
    Public ReadOnly Property CardTransactionNoticeEmail As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransactionNoticeEmail
        Get
            ' The e-mail reference properties from here down share that shape. Each of their
            ' _Visible properties hides under VisibleDynamic only when the value is Nothing.
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransactionNoticeEmail.HasValue Then Return LKCardScheduleLineModel.CardTransactionNoticeEmail
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransactionNoticeEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransactionNoticeEmail", retval) Then retval = Language.GetLanguageString("CardTransactionNoticeEmail", "Card Transaction Notice Email")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransactionNoticeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransactionNoticeEmail Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction1FailedEmail "
    Public ReadOnly Property CardTransaction1FailedEmail As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction1FailedEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction1FailedEmail.HasValue Then Return LKCardScheduleLineModel.CardTransaction1FailedEmail
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction1FailedEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction1FailedEmail", retval) Then retval = Language.GetLanguageString("CardTransaction1FailedEmail", "Card Transaction 1Failed Email")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction1FailedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1FailedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction1FailedEmail Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction2FailedEmail "
    Public ReadOnly Property CardTransaction2FailedEmail As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction2FailedEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction2FailedEmail.HasValue Then Return LKCardScheduleLineModel.CardTransaction2FailedEmail
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction2FailedEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction2FailedEmail", retval) Then retval = Language.GetLanguageString("CardTransaction2FailedEmail", "Card Transaction 2Failed Email")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction2FailedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction2FailedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction2FailedEmail Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction3FailedEmail "
    Public ReadOnly Property CardTransaction3FailedEmail As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction3FailedEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction3FailedEmail.HasValue Then Return LKCardScheduleLineModel.CardTransaction3FailedEmail
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction3FailedEmail", retval) Then retval = Language.GetLanguageString("CardTransaction3FailedEmail", "Card Transaction 3Failed Email")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction3FailedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3FailedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction3FailedEmail Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransaction4FailedEmail "
    Public ReadOnly Property CardTransaction4FailedEmail As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransaction4FailedEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransaction4FailedEmail.HasValue Then Return LKCardScheduleLineModel.CardTransaction4FailedEmail
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransaction4FailedEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction4FailedEmail", retval) Then retval = Language.GetLanguageString("CardTransaction4FailedEmail", "Card Transaction 4Failed Email")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction4FailedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction4FailedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    If Me.CardTransaction4FailedEmail Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " CardTransactionSuccessEmail "
    Public ReadOnly Property CardTransactionSuccessEmail As System.Nullable(Of Guid) Implements ILKCardScheduleLineViewModel.CardTransactionSuccessEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKCardScheduleLineModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCardScheduleLineModel.CardTransactionSuccessEmail.HasValue Then Return LKCardScheduleLineModel.CardTransactionSuccessEmail
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CardTransactionSuccessEmail_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransactionSuccessEmail", retval) Then retval = Language.GetLanguageString("CardTransactionSuccessEmail", "Card Transaction Success Email")
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransactionSuccessEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic
                    ' As with the other Nullable GUID fields, Nothing cannot occur in design mode
                    ' or with no model attached, because those states return the constant GUID.
                    ' The field therefore shows under VisibleDynamic in both states.
                    If Me.CardTransactionSuccessEmail Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " AbbrvDsc & DisplayName "

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim abbrv As String = GetAbbrv()
            ' GetAbbrv is consulted first. When it returns an empty string or Nothing (both
            ' compare equal to "" in VB), the abbreviation is derived from DisplayName through
            ' CoreFunctions.GetAbbreviation, so AbbrvDsc also depends on GetDisplayName.
            If abbrv = "" Then abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' DisplayName passes the inherited GetDisplayName result through unchanged, and it is
            ' the input AbbrvDsc falls back on.
            Dim retval As String = GetDisplayName()
            Return retval
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads the associated LKCardScheduleLineModel object from the server and populates required properties
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created on each call, and this class keeps nothing between calls.
        Dim proxy As New DataProxy.CardScheduleLineProxy
        ' While the lookup is awaited, control returns to the caller, and the model is not
        ' assigned until the reply arrives. Properties read in the meantime still reflect the
        ' previously attached model, or the fallbacks if there is none.
        Dim reply As ServerLKModelReplyContext(Of LKCardScheduleLineModel) = Await proxy.CardScheduleLineLookupItemAsync(ID, False)
        If Not reply.Success Then
            ' On failure the reply is converted and returned, and the current model is left
            ' untouched. A failed reload therefore keeps showing the earlier line.
            Return reply.ToServerReplyContext
        End If
        ' Only a successful reply replaces the model. From then on every getter, including ID,
        ' reads from the new model.
        Me.LKCardScheduleLineModel = reply.Model
        ' Success returns a newly constructed ServerReplyContext rather than the proxy reply.
        ' Details carried by the successful reply are therefore not passed back to the caller.
        Return New ServerReplyContext
    End Function

End Class
