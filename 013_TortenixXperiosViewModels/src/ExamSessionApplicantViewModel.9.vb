' Read-only view-model properties for an exam session applicant that expose fields of two linked
' records: a discount code reached through DiscountCodeID_DiscountCodeLK and an invoice reached
' through InvoiceTransID_DLInvoiceLK. Most fields come as a group of up to four properties: a
' value getter, an optional _Formatted string, a _Label string and a _Visible flag. Labels and
' formatted text first ask the user-customisation hooks (UserGetLabelDsc, UserGetFormattedValue)
' and fall back to built-in text only when a hook returns False. Visibility asks
' UserCodeCheckVisibility with the same key string the other members of the group use, and only
' when that result is Notspecified does it look at ViewMode and the field's current value. Every
' value getter returns a fixed value in design mode, so a designer can render the view without a
' loaded record.
Option Explicit On
Option Infer On

Imports Tortenix.Xperios.Core

#If DEBUG Then
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#End If

#If DEBUG Then
#Disable Warning BC42099 ' Function implicitly returns from the bottom, which may be unexpected. You should return explicitly to make your intentions unambiguous.
#End If

''' <summary>
''' Members are grouped by linked record and then by column. Each _Visible, _Label and _Formatted
''' member reads its group's value property, never the lookup directly, so a change to how a value
''' is fetched or defaulted also changes how it is shown and when it is hidden.
''' </summary>
Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Auto Section"

#Region "ActivitySection(PupilService)"

#Region "DiscountCodeID"

    ''' <summary>
    ''' Shared visibility rule for this file: Hide gives False and Show gives True whatever the
    ''' mode. Notspecified in Edit mode shows the field only when it has a value, and in any other
    ''' mode always shows it. Any enum member outside these three gives False. For example, with no
    ''' user rule in Edit mode and a Nothing value, the result is False.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible() As Boolean
        Get
            ' The key string must match the key the label and formatted members of this group use,
            ' so one user rule covers the whole field.
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A nullable Guid with no value hides the field while editing. This keeps
                        ' an empty, read-only lookup column off the edit form.
                        Return DiscountCodeID_ActivitySection.HasValue
                    End If
                    Return True
                ' Unknown enum values fall to hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'DiscountCodeID


#End Region 'ActivitySection(PupilService)

#Region "DiscountCodeID"

#Region "DiscountCodeID[ActivityLevel]"

    ''' <summary>
    ''' The value comes from the linked discount-code record. If that record isn't loaded, the
    ''' getter returns Nothing instead of raising an error.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel() As Guid?
        Get
            ' Design-mode check comes first, so a designer never touches the lookup property.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. operator turns a missing lookup into Nothing for the nullable result. In Edit
            ' mode the _Visible member then treats that the same as an empty column.
            Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' Label resolution: a user-defined label wins when UserGetLabelDsc returns True and fills
    ''' sOutLabel through its ByRef argument. Otherwise the language service is asked for the key
    ''' "ActivityLevel" with "Activity Level" as the default text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label() As String
        Get
            Dim sOutLabel As String = ""
            ' sOutLabel starts as an empty string, so a hook that returns True without setting it
            ' yields an empty label rather than Nothing.
            If Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the section flag above, keyed "DiscountCodeID_ActivityLevel". In Edit mode with
    ''' Notspecified, visibility tracks DiscountCodeID_ActivityLevel.HasValue.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Re-reads the value property, so in design mode HasValue is True and the
                        ' field shows.
                        Return DiscountCodeID_ActivityLevel.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'DiscountCodeID[ActivityLevel]

#Region "DiscountCodeID[Audition]"

    ''' <summary>
    ''' Nullable Guid read from the linked discount code's Audition column. It is Nothing when that
    ''' column is empty or when the discount code lookup itself is Nothing.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The result has the same null propagation as ActivityLevel. Nothing here hides the
            ' field in Edit mode under Notspecified.
            Return DiscountCodeID_DiscountCodeLK?.Audition
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Audition", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "DiscountCodeID_Audition". A user Show rule overrides the HasValue check even while
    ''' editing.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return DiscountCodeID_Audition.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'DiscountCodeID[Audition]

#Region "DiscountCodeID[ExamSession]"

    ''' <summary>
    ''' Nullable Guid taken from the discount code's ExamSession column, with the same design-mode
    ''' and missing-lookup behaviour as the other discount code columns.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' No coalescing is applied here, unlike the invoice columns below. Callers must handle
            ' Nothing.
            Return DiscountCodeID_DiscountCodeLK?.ExamSession
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ExamSession", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "DiscountCodeID_ExamSession". Outside Edit mode the field stays visible even when the
    ''' value is Nothing.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return DiscountCodeID_ExamSession.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'DiscountCodeID[ExamSession]

#Region "DiscountCodeID[EventID]"

    ''' <summary>
    ''' Nullable Guid taken from the discount code's EventID column.
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing lookup and an empty column both give Nothing, and the caller can't tell
            ' them apart.
            Return DiscountCodeID_DiscountCodeLK?.EventID
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_EventID", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "DiscountCodeID_EventID"; same Edit-mode HasValue rule.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return DiscountCodeID_EventID.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'DiscountCodeID[EventID]

#Region "DiscountCodeID[Archive]"
    ''' <summary>
    ''' Archive has a label and a visibility flag but no value property in this file. The label key
    ''' is "Archive" and the default text is also "Archive".
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Archive", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the value-bearing fields, Notspecified returns True in every mode. The current
    ''' ViewMode is read but plays no part in the result.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region 'DiscountCodeID

#Region "InvoiceTransID(PupilService)"

    ''' <summary>
    ''' Awaits the linked invoice's EnsureInvoiceNoLoadedAsync. The call goes through the lookup
    ''' property directly, not through ?., so the invoice lookup is expected to exist when this is
    ''' called. Completion of the returned Task is the signal that the invoice number part of the
    ''' lookup has been loaded.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        With Me.InvoiceTransID_DLInvoiceLK
            Await .EnsureInvoiceNoLoadedAsync()
        End With

    End Function

#Region "InvoiceTransID[TransNo]"

    ''' <summary>
    ''' Integer TransNo from the linked invoice. A missing lookup is coalesced to 0, so the property
    ''' never returns Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo() As Integer
        Get
            ' The design-mode value is 1, which is non-zero, so the Edit-mode visibility check
            ' below passes in a designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' If() with ?. works as a null-coalesce: with no invoice loaded, the result is 0
            ' rather than an exception.
            Return If(InvoiceTransID_DLInvoiceLK?.TransNo, 0)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_TransNo", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode under Notspecified, the field is hidden when TransNo is 0. A real transaction
    ''' number of 0 is therefore hidden just like a missing invoice.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Compares against the coalesced value, so a missing invoice (0) and a
                        ' stored 0 behave the same.
                        Return Not (InvoiceTransID_TransNo = 0)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[TransNo]

#Region "InvoiceTransID[TransDate]"

    ''' <summary>
    ''' TransDate falls back to DateTime.MinValue when no invoice is loaded, keeping the property
    ''' non-nullable.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal using the current culture's date rules. The designer
                ' shows 1 January 2000.
                Return CDate("01-Jan-2000")
            End If
            ' DateTime.MinValue is the fallback; the visibility check below depends on this being
            ' the default DateTime.
            Return If(InvoiceTransID_DLInvoiceLK?.TransDate, DateTime.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Formatted date: a user-supplied format wins. Otherwise the pattern dd-MMM-yy is applied
    ''' under the current UI culture, so the month abbreviation follows the UI language. With an
    ''' English UI, the design value gives "01-Jan-00", and a missing invoice (MinValue) gives
    ''' "01-Jan-01".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted() As String
        Get
            Dim sOutFormatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_TransDate", sOutFormatted) = False Then
                ' Uses CurrentUICulture explicitly, unlike the currency fields below, which format
                ' under the default current culture.
                sOutFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_TransDate)
            End If
            Return sOutFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_TransDate", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "InvoiceTransID_TransDate". In Edit mode, the field is hidden when the date equals the
    ''' DateTime default.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In VB, Nothing compared with a DateTime means DateTime.MinValue. The
                        ' missing-invoice fallback above therefore hides the field while editing.
                        Return Not (InvoiceTransID_TransDate = Nothing)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[TransDate]

#Region "InvoiceTransID[Debtor]"

    ''' <summary>
    ''' Non-nullable Guid for the invoice's debtor. A missing invoice is coalesced to Guid.Empty.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The coalesce keeps the return type a plain Guid, so callers never receive Nothing
            ' here.
            Return If(InvoiceTransID_DLInvoiceLK?.Debtor, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_Debtor", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Debtor ignores both mode and value under Notspecified and is shown. The ViewMode read has no
    ''' effect on the result.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[Debtor]

#Region "InvoiceTransID[TransValue]"

    ''' <summary>
    ''' Invoice total as Decimal, coalesced to 0D when no invoice is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue() As Decimal
        Get
            ' Design mode returns 1.0, non-zero, so the edit-mode check shows the field in a
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return 1.0D
            End If
            ' A missing invoice and a zero-valued invoice both read as 0D here.
            Return If(InvoiceTransID_DLInvoiceLK?.TransValue, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency text: a user format wins. Otherwise {0:c} is applied with no provider, so the
    ''' current culture picks the symbol and separators. For example, 1250.5 under en-US becomes
    ''' "$1,250.50".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted() As String
        Get
            Dim sOutFormatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_TransValue", sOutFormatted) = False Then
                sOutFormatted = String.Format("{0:c}", Me.InvoiceTransID_TransValue)
            End If
            Return sOutFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_TransValue", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "InvoiceTransID_TransValue". While editing under Notspecified, a total of exactly 0
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The decimal comparison is exact, so 0.00 and 0 are treated alike but
                        ' 0.01 shows the field.
                        Return Not (InvoiceTransID_TransValue = 0.0D)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[TransValue]

#Region "InvoiceTransID[PaidValue]"

    ''' <summary>
    ''' Amount paid against the invoice as Decimal, defaulting to 0D when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0D
            End If
            ' Same coalescing as TransValue, so an unpaid invoice and a missing invoice both give
            ' 0D.
            Return If(InvoiceTransID_DLInvoiceLK?.PaidValue, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Formatted with {0:c} under the current culture unless UserGetFormattedValue supplies text.
    ''' In an en-US culture, a design value of 1.0 shows as "$1.00".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted() As String
        Get
            Dim sOutFormatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_PaidValue", sOutFormatted) = False Then
                sOutFormatted = String.Format("{0:c}", Me.InvoiceTransID_PaidValue)
            End If
            Return sOutFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_PaidValue", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode under Notspecified, a paid value of 0 hides the field, so an unpaid invoice
    ''' shows no paid amount while editing.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return Not (InvoiceTransID_PaidValue = 0.0D)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[PaidValue]

#Region "InvoiceTransID[Status]"

    ''' <summary>
    ''' Single-character status code; the attribute carries MaxLength 1. Unlike the numeric columns,
    ''' a missing invoice yields Nothing rather than a default.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design value "D" maps to "Disputed" in the formatted property, so a designer
                ' shows a real caption.
                Return "D"
            End If
            ' No coalescing: the result is Nothing when the invoice lookup is Nothing.
            Return InvoiceTransID_DLInvoiceLK?.Status
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text unless a user formatter handles it. Nothing gives
    ''' "". The codes D, N, P and R map to Disputed, Normal, Pending and Review. Any other code,
    ''' including an empty string or lower-case "d", gives an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted() As String
        Get
            Dim sOutFormatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_Status", sOutFormatted) = False Then
                ' The explicit Nothing check keeps the Select Case from running on a Nothing
                ' status.
                If Me.InvoiceTransID_Status Is Nothing Then
                    sOutFormatted = ""
                Else
                    ' Matching is an exact, case-sensitive string comparison under the default
                    ' Option Compare Binary.
                    Select Case Me.InvoiceTransID_Status
                        Case "D"
                            sOutFormatted = "Disputed"

                        Case "N"
                            sOutFormatted = "Normal"

                        Case "P"
                            sOutFormatted = "Pending"

                        Case "R"
                            sOutFormatted = "Review"

                        ' Unrecognised codes produce blank text rather than the raw code.
                        Case Else
                            sOutFormatted = String.Empty
                    End Select
                End If
            End If
            Return sOutFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_Status", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "InvoiceTransID_Status". In Edit mode, an empty or missing status hides the field.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB's = treats Nothing and "" as equal for strings, so a missing invoice
                        ' (Nothing) also hides the field here.
                        Return Not (InvoiceTransID_Status = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[Status]

#Region "InvoiceTransID[Status_Disputed]"

    ''' <summary>
    ''' Per-option visibility for the Disputed status choice. Notspecified shows it in every mode,
    ''' and no value is checked.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Option flags never look at the current status or view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[Status_Disputed]

#Region "InvoiceTransID[Status_Normal]"

    ''' <summary>
    ''' Visibility of the Normal status option; only a user Hide rule or an unknown enum value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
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

#End Region 'InvoiceTransID[Status_Normal]

#Region "InvoiceTransID[Status_Pending]"

    ''' <summary>
    ''' Visibility of the Pending status option, following the same user-rule-only logic as the
    ''' other status options.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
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

#End Region 'InvoiceTransID[Status_Pending]

#Region "InvoiceTransID[Status_Review]"

    ''' <summary>
    ''' Visibility of the Review status option. Its key "InvoiceTransID_Status_Review" is separate
    ''' from the field's own key, so the option can be hidden while the field is shown.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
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

#End Region 'InvoiceTransID[Status_Review]

#Region "InvoiceTransID[OrderNo]"

    ''' <summary>
    ''' Order number string, with MaxLength 50 on the attribute. The result is Nothing when no
    ''' invoice is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            End If
            ' No coalescing is applied; consumers of this property must handle Nothing.
            Return InvoiceTransID_DLInvoiceLK?.OrderNo
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_OrderNo", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' While editing under Notspecified, the field is hidden when the order number is Nothing or
    ''' "". Both compare equal to "" in VB.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return Not (InvoiceTransID_OrderNo = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[OrderNo]

#Region "InvoiceTransID[InvoiceHeading]"

    ''' <summary>
    ''' Invoice heading text, with MaxLength 255 on the attribute. It follows the same
    ''' Nothing-on-missing-lookup rule as OrderNo.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            End If
            ' Passes through whatever the lookup holds, including an empty string.
            Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceHeading", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' Keyed "InvoiceTransID_InvoiceHeading". An empty or missing heading hides the field in Edit
    ''' mode.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return Not (InvoiceTransID_InvoiceHeading = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[InvoiceHeading]

#Region "InvoiceTransID[AcademicYear]"

    ''' <summary>
    ''' Academic year reference as a non-nullable Guid, coalesced to Guid.Empty when no invoice is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Unlike AcademicYearTerm below, the year is coalesced, so callers always get a Guid.
            Return If(InvoiceTransID_DLInvoiceLK?.AcademicYear, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYear", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' The academic year is shown under Notspecified in every mode without checking its value. The
    ''' ViewMode read does not affect the outcome.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[AcademicYear]

#Region "InvoiceTransID[AcademicYearTerm]"

    ''' <summary>
    ''' The term is a nullable Guid and is not coalesced, so both an empty term and a missing
    ''' invoice give Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns Nothing directly when the lookup is Nothing; HasValue then drives
            ' visibility.
            Return InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode under Notspecified, the term is shown only when HasValue is True.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return InvoiceTransID_AcademicYearTerm.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[AcademicYearTerm]

#Region "InvoiceTransID[InvoiceType]"

    ''' <summary>
    ''' Invoice type as a Byte code, defaulting to 0 when no invoice is loaded. The code 0 has no
    ''' caption in the formatted property.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' CByte(0) gives both branches of If() the Byte type, so the coalesced result needs no
            ' conversion.
            Return If(InvoiceTransID_DLInvoiceLK?.InvoiceType, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Maps the type code to display text unless a user formatter applies. 1 gives Yearly Invoice,
    ''' 2 Termly Invoice, 11 Audition, 12 Event, 13 Study, 15 Exams Sessions and 16 Resource
    ''' Purchase. For example, an invoice of type 15 shows "Exams Sessions", while a missing invoice
    ''' (0) or type 14 shows an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted() As String
        Get
            Dim sOutFormatted As String = ""
            If Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", sOutFormatted) = False Then
                ' The order of the Case clauses does not matter, since each matches a single
                ' distinct value.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1
                        sOutFormatted = "Yearly Invoice"

                    Case 11
                        sOutFormatted = "Audition"

                    Case 12
                        sOutFormatted = "Event"

                    Case 13
                        sOutFormatted = "Study"

                    Case 15
                        sOutFormatted = "Exams Sessions"

                    Case 16
                        sOutFormatted = "Resource Purchase"

                    Case 2
                        sOutFormatted = "Termly Invoice"

                    ' Codes with no caption, including the 0 fallback, produce blank text rather
                    ' than the number.
                    Case Else
                        sOutFormatted = String.Empty
                End Select
            End If
            Return sOutFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
        Get
            Dim sOutLabel As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", sOutLabel) = False Then
                sOutLabel = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return sOutLabel
        End Get
    End Property

    ''' <summary>
    ''' The invoice type is shown under Notspecified regardless of mode or value. The ViewMode read
    ''' has no effect.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'InvoiceTransID[InvoiceType]

#Region "InvoiceTransID[InvoiceType_YearlyInvoice]"

    ''' <summary>
    ''' Per-option visibility for the Yearly Invoice choice, keyed
    ''' "InvoiceTransID_InvoiceType_YearlyInvoice". It is hidden only by a user Hide rule or an
    ''' unknown enum value.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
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

#End Region 'InvoiceTransID[InvoiceType_YearlyInvoice]

#End Region 'InvoiceTransID(PupilService)

#End Region 'Auto Section

End Class ' ExamSessionApplicantViewModel
