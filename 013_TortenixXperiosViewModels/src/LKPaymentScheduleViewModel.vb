' Wraps a payment-schedule model for data binding, exposing its fields as read-only values, each
' paired with _Label and _Visible properties and, for coded fields, a _Formatted text. Values are
' read from the model held in the inherited LKBaseModel. In design mode, or when no model is set,
' fixed sample values are returned instead so a designer can render without data. Labels,
' visibility and formatted text are first offered to the inherited per-key hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue), and built-in fallbacks apply only when a hook
' does not supply a result. The model is set directly through LKPaymentScheduleModel or fetched
' once by EnsureItemLoadedAsync.
Imports Tortenix.Xperios.Core

''' <summary>
''' Holds no state of its own; every value below is computed on read from the inherited model, so a
''' getter never returns stale cached data but also does some work each time a binding reads it.
''' </summary>
Public Class LKPaymentScheduleViewModel
    Inherits LKBaseViewModel
    Implements ILKPaymentScheduleViewModel

#Region "Initialisation"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "ModelObject"
    ''' <summary>
    ''' Typed view over the inherited LKBaseModel slot. The getter converts whatever the base holds
    ''' to this model type, so storing a model of another type in LKBaseModel makes this getter
    ''' throw instead of returning Nothing.
    ''' </summary>
    Public Property LKPaymentScheduleModel As Models.LKPaymentScheduleModel Implements ILKPaymentScheduleViewModel.LKPaymentScheduleModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As Models.LKPaymentScheduleModel)
            ' Writing here replaces the model for every derived property at once, because all of
            ' them read through this property rather than keeping copies.
            Me.LKBaseModel = value
            ' Only this property name is raised. The value, _Formatted and _Visible properties
            ' depend on the model but send no change notification from this setter.
            RaisePropertyChanged("LKPaymentScheduleModel")
        End Set
    End Property
#End Region

#Region "ViewModel Properties"

    ''' <summary>
    ''' Overrides the base identifier. With no model, or in design mode, it returns the fixed GUID
    ''' parsed from the literal below instead of throwing on the missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so even a loaded model is ignored while running inside
            ' a designer.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKPaymentScheduleModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label resolution used by every _Label property: a user-supplied label for the key wins, and
    ''' otherwise the language lookup is asked for the key with the English text as its default.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim labelDsc As String = ""
            ' When the hook reports success, whatever it left in labelDsc is returned untouched,
            ' including an empty string. The fallback runs only on a False result.
            If Me.UserGetLabelDsc("PaymentSchedule", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule shared by the _Visible properties: the per-key user setting decides. Hide
    ''' gives False, and Show or Notspecified give True. Any other enum value falls to Case Else and
    ''' hides the element, so new enum members default to hidden.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentSchedule")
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
#End Region

#Region "ModelProperties"

    ''' <summary>
    ''' Debtor reference as a GUID. It returns the same fixed GUID as ID when there is no model or
    ''' in design mode, so callers cannot tell "no model" from that value by reading Debtor alone.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid Implements ILKPaymentScheduleViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKPaymentScheduleModel.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Plain visibility rule for "Debtor". Notspecified shows the element whatever the debtor value
    ''' is.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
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
    ''' Invoice type code held as a Byte, so it ranges from 0 to 255. Design mode and no model both
    ''' yield 1, which InvoiceType_Formatted renders as "Yearly Invoice".
    ''' </summary>
    Public ReadOnly Property InvoiceType As Byte Implements ILKPaymentScheduleViewModel.InvoiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return 1
            Else
                Return LKPaymentScheduleModel.InvoiceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the invoice type code into display text, unless the user hook supplies its own
    ''' formatted value for the key "InvoiceType".
    ''' </summary>
    Public ReadOnly Property InvoiceType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A True result from the hook skips the code table entirely, so a hook can override or
            ' blank any code.
            If Me.UserGetFormattedValue("InvoiceType", formattedValue) = False Then
                ' Built-in code table. For example, InvoiceType 13 gives "Study", 15 gives "Exams
                ' Sessions" and 2 gives "Termly Invoice". These texts are fixed English strings
                ' and do not pass through the language lookup used for labels.
                Select Case Me.InvoiceType
                    Case 1
                        formattedValue = "Yearly Invoice"
                    Case 11
                        formattedValue = "Audition"
                    Case 12
                        formattedValue = "Event"
                    Case 13
                        formattedValue = "Study"
                    Case 15
                        formattedValue = "Exams Sessions"
                    Case 2
                        formattedValue = "Termly Invoice"
                    Case 4
                        formattedValue = "School Invoice"


                    ' Codes 3 and 14 are matched explicitly but produce empty text, the same
                    ' result as an unknown code.
                    Case 3
                        formattedValue = ""
                    Case 14
                        formattedValue = ""


                    ' Any unlisted code, such as 0 or 200, formats as an empty string rather than
                    ' showing the number.
                    Case Else
                        formattedValue = ""
                End Select
            End If

            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("InvoiceType", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Plain visibility rule for the invoice type field. It does not check the value, so an unknown
    ''' code can show with empty formatted text.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType")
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
    ''' Per-option visibility keyed "InvoiceType_YearlyInvoice", for the option that code 1 formats
    ''' as "Yearly Invoice". It depends only on the user setting, never on the current InvoiceType.
    ''' </summary>
    Public ReadOnly Property InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_YearlyInvoice")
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
    ''' Per-option visibility for the audition option (code 11 in the format table), resolved by the
    ''' shared Hide/Show/Notspecified rule.
    ''' </summary>
    Public ReadOnly Property InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_AuditionInvoice")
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
    ''' Per-option visibility for the event option (code 12), using the same rule as the other
    ''' option flags.
    ''' </summary>
    Public ReadOnly Property InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_EventInvoice")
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
    ''' Per-option visibility for the study option (code 13), using the same rule as the other
    ''' option flags.
    ''' </summary>
    Public ReadOnly Property InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_StudyInvoice")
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
    ''' Per-option visibility keyed "InvoiceType_ExamSessionInvoice", for the option that code 15
    ''' formats as "Exams Sessions".
    ''' </summary>
    Public ReadOnly Property InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_ExamSessionInvoice")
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
    ''' Per-option visibility for the termly option (code 2), using the same rule as the other
    ''' option flags.
    ''' </summary>
    Public ReadOnly Property InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_TermlyInvoice")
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
    ''' Per-option visibility for the school option (code 4). The options formatted as empty, codes
    ''' 3 and 14, have no flag of their own.
    ''' </summary>
    Public ReadOnly Property InvoiceType_SchoolInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceType_SchoolInvoice")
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
    ''' One-letter installment code from the model, which may be Nothing. Design mode and no model
    ''' both yield "M", which formats as "Payment per Month".
    ''' </summary>
    Public ReadOnly Property InstallmentOption As String Implements ILKPaymentScheduleViewModel.InstallmentOption
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "M"
            Else
                Return LKPaymentScheduleModel.InstallmentOption
            End If
        End Get
    End Property

    ''' <summary>
    ''' Converts the installment code to text after the user hook declines. Only "M" and "T" are
    ''' known, and matching is case-sensitive, so "m" gives empty text.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Me.UserGetFormattedValue("InstallmentOption", formattedValue) = False Then
                ' A Nothing code is turned into empty text before the Select runs, so the result
                ' is never Nothing.
                If Me.InstallmentOption Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case Me.InstallmentOption
                        Case "M"
                            formattedValue = "Payment per Month"
                        Case "T"
                            formattedValue = "Payment per Term"

                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If

            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "InstallmentOption", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("InstallmentOption", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, the field is hidden when it has no installment code.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic a string compared to "" with = is also equal when it is
                    ' Nothing, so both a missing and an empty code hide the field. An unknown code
                    ' such as "X" still shows, with empty formatted text.
                    If InstallmentOption = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option flag keyed "InstallmentOption_Monthly", tied to code "M" only by its name. It is
    ''' decided purely by the user setting.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Monthly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InstallmentOption_Monthly")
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
    ''' Option flag keyed "InstallmentOption_Termly", for code "T", resolved by the shared rule.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Termly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InstallmentOption_Termly")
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
    ''' Schedule status as a one-letter code. Design mode and no model both yield "A", which formats
    ''' as "Active".
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKPaymentScheduleViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "A"
            Else
                Return LKPaymentScheduleModel.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the status code to text after the user hook declines. For example, "H" gives "Hold" and
    ''' "P" gives "Processing". Matching is case-sensitive and unknown codes give empty text.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Me.UserGetFormattedValue("Status", formattedValue) = False Then
                ' Guarding Nothing here keeps the result an empty string for a model whose status
                ' is unset.
                If Me.Status Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case Me.Status
                        Case "A"
                            formattedValue = "Active"
                        Case "C"
                            formattedValue = "Cancelled"
                        Case "E"
                            formattedValue = "End of Schedule"
                        Case "H"
                            formattedValue = "Hold"
                        Case "M"
                            formattedValue = "Modified Schedule"
                        Case "N"
                            formattedValue = "New Schedule"
                        Case "P"
                            formattedValue = "Processing"

                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If

            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "Status", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property Status_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Status", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, the field hides when the status is Nothing or empty, following the same
    ''' string rule as InstallmentOption_Visible.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Status = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status option flag keyed "Status_Active", for code "A". It is independent of the current
    ''' Status value.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Active")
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
    ''' Option flag for code "C" ("Cancelled"), resolved by the shared rule.
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Cancelled")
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
    ''' Option flag for code "E" ("End of Schedule"), resolved by the shared rule.
    ''' </summary>
    Public ReadOnly Property Status_EndOfSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_EndOfSchedule")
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
    ''' Option flag for code "H" ("Hold"), resolved by the shared rule.
    ''' </summary>
    Public ReadOnly Property Status_Hold_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Hold")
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
    ''' Option flag for code "M" ("Modified Schedule"), resolved by the shared rule.
    ''' </summary>
    Public ReadOnly Property Status_ModifiedSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_ModifiedSchedule")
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
    ''' Option flag for code "N" ("New Schedule"), resolved by the shared rule.
    ''' </summary>
    Public ReadOnly Property Status_NewSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_NewSchedule")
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
    ''' Option flag for code "P" ("Processing"), the last status code in the format table.
    ''' </summary>
    Public ReadOnly Property Status_Processing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Processing")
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
    ''' Academic year reference. It falls back to the same fixed GUID as ID and Debtor when there is
    ''' no model or in design mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKPaymentScheduleViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKPaymentScheduleModel.AcademicYear
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "AcademicYear", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("AcademicYear", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Plain visibility rule. Notspecified shows the field even when the fallback GUID is being
    ''' returned.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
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
    ''' Optional term reference. With no model, or in design mode, it returns the fixed GUID wrapped
    ''' as a value, so HasValue is True. With a model, a term that has no value comes back as
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm As Nullable(Of Guid) Implements ILKPaymentScheduleViewModel.AcademicYearTerm
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reached only with a model present, so a model term holding a value is passed
                ' through unchanged.
                If LKPaymentScheduleModel IsNot Nothing Then
                    If LKPaymentScheduleModel.AcademicYearTerm.HasValue Then Return LKPaymentScheduleModel.AcademicYearTerm
                End If
                ' Returning Nothing from a Nullable(Of Guid) property yields an empty nullable,
                ' not a zeroed GUID.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "AcademicYearTerm", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("AcademicYearTerm", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hides the term field under Notspecified when no term is set. Tracing the cases: a model
    ''' whose term has no value gives Nothing, so the field is hidden, while no model gives the
    ''' fixed GUID, so the field is shown.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AcademicYearTerm Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether a card is linked to the schedule. It reads False when there is no model or in design
    ''' mode.
    ''' </summary>
    Public ReadOnly Property CardAttached As Boolean Implements ILKPaymentScheduleViewModel.CardAttached
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return False
            Else
                Return LKPaymentScheduleModel.CardAttached
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "CardAttached", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property CardAttached_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("CardAttached", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Plain visibility rule. A False value does not hide the field under Notspecified.
    ''' </summary>
    Public ReadOnly Property CardAttached_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardAttached")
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
    ''' Customer reference text. Without a model, or in design mode, it returns a bracketed
    ''' placeholder, which is non-empty and therefore keeps CustomerRef_Visible True.
    ''' </summary>
    Public ReadOnly Property CustomerRef As String Implements ILKPaymentScheduleViewModel.CustomerRef
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "(CustomerRef Value)"
            Else
                Return LKPaymentScheduleModel.CustomerRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "CustomerRef", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property CustomerRef_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("CustomerRef", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified, a Nothing or empty reference hides the field, using the same string
    ''' comparison as InstallmentOption_Visible.
    ''' </summary>
    Public ReadOnly Property CustomerRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CustomerRef = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Card transaction reference, with a bracketed placeholder returned when there is no model or
    ''' in design mode.
    ''' </summary>
    Public ReadOnly Property CardTransRef As String Implements ILKPaymentScheduleViewModel.CardTransRef
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "(CardTransRef Value)"
            Else
                Return LKPaymentScheduleModel.CardTransRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "CardTransRef", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property CardTransRef_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("CardTransRef", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden under Notspecified when the reference is Nothing or empty, and otherwise shown.
    ''' </summary>
    Public ReadOnly Property CardTransRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CardTransRef = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Card digit text passed through from the model exactly as stored, with a bracketed
    ''' placeholder returned when there is no model.
    ''' </summary>
    Public ReadOnly Property Last4Digits As String Implements ILKPaymentScheduleViewModel.Last4Digits
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "(Last4Digits Value)"
            Else
                Return LKPaymentScheduleModel.Last4Digits
            End If
        End Get
    End Property

    Public ReadOnly Property Last4Digits_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Last4Digits", labelDsc) = False Then
                labelDsc = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden under Notspecified when the text is Nothing or empty. Its length or content is never
    ''' checked.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Last4Digits = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Card type text from the model. Unlike InvoiceType or Status, it is shown as stored, with no
    ''' formatting table.
    ''' </summary>
    Public ReadOnly Property CardType As String Implements ILKPaymentScheduleViewModel.CardType
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "(CardType Value)"
            Else
                Return LKPaymentScheduleModel.CardType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "CardType", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property CardType_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("CardType", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("CardType", "Card Type")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden under Notspecified when the card type is Nothing or empty, and otherwise shown.
    ''' </summary>
    Public ReadOnly Property CardType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CardType = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Expiry kept as a plain string from the model. It is not parsed, so no date validation
    ''' happens here.
    ''' </summary>
    Public ReadOnly Property Expires As String Implements ILKPaymentScheduleViewModel.Expires
        Get
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleModel Is Nothing Then
                Return "(Expires Value)"
            Else
                Return LKPaymentScheduleModel.Expires
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback for "Expires", built the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property Expires_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Expires", labelDsc) = False Then
#Disable Warning BC40008 ' Type or member is obsolete
                labelDsc = XperiosLanguage.GetLanguageString("Expires", "Expires")
#Enable Warning BC40008 ' Type or member is obsolete
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden under Notspecified when the expiry text is Nothing or empty. This is the last of the
    ''' value-dependent visibility checks.
    ''' </summary>
    Public ReadOnly Property Expires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Expires = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DisplayProperties"

    ''' <summary>
    ''' Delegates to the inherited GetDisplayName, so this class adds no display logic of its own.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName()
        End Get
    End Property

#End Region

#Region "ExtraCodeProperties"

    ''' <summary>
    ''' Loads the model at most once. When a model is already held, the ID argument is ignored and
    ''' no request is made, so loading a different item requires clearing LKPaymentScheduleModel
    ''' first.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' A newly constructed ServerReplyContext is returned as the success result, both here and
        ' after a successful load.
        If Me.LKPaymentScheduleModel IsNot Nothing Then Return New ServerReplyContext() 'already populated
        ' The fetch goes through a new proxy instance on every call that gets past the guard, and
        ' the method suspends until the lookup completes.
        Dim reply = Await New DataProxy.PaymentScheduleProxy().PaymentScheduleLookupItemAsync(ID)
        ' On failure the current model stays Nothing and the proxy's reply is converted and
        ' returned, so the caller can inspect the error and retry.
        If reply.Success = False Then Return reply.ToServerReplyContext
        ' Assigning through the property raises PropertyChanged for LKPaymentScheduleModel. It
        ' also means a second call now takes the early return above.
        Me.LKPaymentScheduleModel = reply.Model
        ' Success is reported with a new default context, not with the proxy's reply.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
