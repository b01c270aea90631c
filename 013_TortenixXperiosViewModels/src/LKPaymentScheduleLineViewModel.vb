' Wraps an LKPaymentScheduleLineModel held in the base class's LKBaseModel slot and exposes each
' of its fields to a view as a raw value with _Label and _Visible companions, plus a _Formatted
' companion for the dates, amount and status. Every raw getter returns a fixed placeholder when
' Bootstrapper.IsDesignMode is true or no model is attached. The companions read the raw getter
' rather than the model, so they inherit those placeholders. Labels, formatted text and visibility
' each ask a user hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and
' fall back to built-in defaults only when the hook declines. EnsureItemLoadedAsync fills the
' model from PaymentScheduleLineProxy once, when none is attached.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKPaymentScheduleLineViewModel
    Inherits LKBaseViewModel
    Implements ILKPaymentScheduleLineViewModel

    ''' <summary>
    ''' The model has no field of its own: it lives in the inherited LKBaseModel and is cast back on
    ''' every read, so a non-null LKBaseModel of another type makes this getter throw
    ''' InvalidCastException.
    ''' </summary>
    Public Property LKPaymentScheduleLineModel As LKPaymentScheduleLineModel Implements ILKPaymentScheduleLineViewModel.LKPaymentScheduleLineModel
        Get
            Return CType(LKBaseModel, LKPaymentScheduleLineModel)
        End Get
        Set(value As LKPaymentScheduleLineModel)
            ' The setter raises change only for this property's name and does not itself announce
            ' dependent values such as DueDate or Status_Formatted.
            LKBaseModel = value
            RaisePropertyChanged("LKPaymentScheduleLineModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Guid is a value type, so a zero Guid is returned instead of Nothing; the placeholder
            ' branch and a missing model give the same result.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return LKPaymentScheduleLineModel.ID
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLine_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' UserGetLabelDsc fills strLabelDsc by reference and reports whether the user supplied
            ' a label. Only when it returns False is the language table consulted, with the
            ' English text as the default for the key. Every _Label property below repeats this
            ' pattern with its own key.
            If Not UserGetLabelDsc("PaymentScheduleLine", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("PaymentScheduleLine")
                ' This four-way mapping is shared by all _Visible properties. Hide and any
                ' unrecognised value give False, Show gives True, and Notspecified falls to a
                ' per-field rule, which here is simply True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule As Guid Implements ILKPaymentScheduleLineViewModel.PaymentSchedule
        Get
            ' PaymentSchedule has no _Formatted companion; the Guid is passed through unchanged.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return New Guid("00000000-0000-0000-0000-000000000000")
            Return LKPaymentScheduleLineModel.PaymentSchedule
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DueDate As Date Implements ILKPaymentScheduleLineViewModel.DueDate
        Get
            ' The placeholder date is parsed from text by CDate on each call. With no model
            ' attached, DueDate is this placeholder, not Date.MinValue.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKPaymentScheduleLineModel.DueDate
        End Get
    End Property

    Public ReadOnly Property DueDate_Formatted As String
        Get
            Dim strLabelDsc As String = ""
            ' When no user format is given, this falls back to a day-month-year pattern in the
            ' current UI culture. For the placeholder date this reads "01-Jan-00" under an English
            ' UI culture, since the two-digit year drops the century.
            If Not UserGetFormattedValue("DueDate", strLabelDsc) Then strLabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property DueDate_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("DueDate", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("DueDate", "Due Date")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property DueDate_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("DueDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Left unspecified, the due date shows only if it differs from Date.MinValue, the
                ' default of an unset Date. With no model, the placeholder date keeps it visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return DueDate <> Date.MinValue
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ScheduleDate As Date Implements ILKPaymentScheduleLineViewModel.ScheduleDate
        Get
            ' Same placeholder as DueDate, so both dates read alike when no model is present.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKPaymentScheduleLineModel.ScheduleDate
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Formatted As String
        Get
            Dim strLabelDsc As String = ""
            ' Same fallback pattern as DueDate_Formatted, applied to ScheduleDate.
            If Not UserGetFormattedValue("ScheduleDate", strLabelDsc) Then strLabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ScheduleDate", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ScheduleDate_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("ScheduleDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Mirrors DueDate_Visible: a ScheduleDate equal to Date.MinValue is hidden unless
                ' the user forces Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return ScheduleDate <> Date.MinValue
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProcessDate As Date? Implements ILKPaymentScheduleLineViewModel.ProcessDate
        Get
            ' In the placeholder case this nullable getter still yields a value, 01-Jan-2000
            ' wrapped in a Date?, so ProcessDate_Visible is True even with no model.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            ' Passes the model's nullable value through when it is set; otherwise the next line
            ' returns an empty Date?.
            If LKPaymentScheduleLineModel IsNot Nothing AndAlso LKPaymentScheduleLineModel.ProcessDate IsNot Nothing Then Return LKPaymentScheduleLineModel.ProcessDate
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Formatted As String
        Get
            Dim strLabelDsc As String = ""
            ' Unlike the non-nullable dates, a missing ProcessDate leaves strLabelDsc empty, so
            ' the result is "" rather than a formatted minimum date.
            If Not UserGetFormattedValue("ProcessDate", strLabelDsc) Then
                If ProcessDate.HasValue Then strLabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessDate)
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ProcessDate", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ProcessDate", "Process Date")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ProcessDate_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("ProcessDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' HasValue ties default visibility to whether a process date exists.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return ProcessDate.HasValue
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Amount As Decimal Implements ILKPaymentScheduleLineViewModel.Amount
        Get
            ' The placeholder amount is 1, which is non-zero, so Amount_Visible stays True in the
            ' placeholder case.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return 1
            Return LKPaymentScheduleLineModel.Amount
        End Get
    End Property

    Public ReadOnly Property Amount_Formatted As String
        Get
            Dim strLabelDsc As String = ""
            ' No format provider is passed, so "{0:c}" follows the current culture, while the date
            ' properties use the current UI culture; the two can differ. For the placeholder 1, an
            ' en-US culture gives "$1.00".
            If Not UserGetFormattedValue("Amount", strLabelDsc) Then strLabelDsc = String.Format("{0:c}", Amount)

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Amount_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Amount", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Amount", "Amount")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Amount_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A zero amount is hidden by default; any positive or negative amount is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return Amount <> Decimal.Zero
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKPaymentScheduleLineViewModel.Status
        Get
            ' The placeholder status is "E", which Status_Formatted maps to "Card Expired".
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return "E"
            Return LKPaymentScheduleLineModel.Status
        End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim strLabelDsc As String = ""
            ' When the user hook supplies text, it comes back through strLabelDsc on the final
            ' line. Otherwise every branch below returns directly and that final line is not
            ' reached.
            If Not UserGetFormattedValue("Status", strLabelDsc) Then
                If Status Is Nothing Then
                    Return ""
                Else
                    ' Maps the single-letter codes to fixed English text, matched exactly as
                    ' stored. Any code outside these six, including an empty string, gives "".
                    Select Case Status
                        Case "E" : Return "Card Expired"
                        Case "F" : Return "Failed"
                        Case "P" : Return "Pending"
                        Case "Q" : Return "Queried"
                        Case "S" : Return "Successful"
                        Case "X" : Return "Error In Process"
                        Case Else : Return ""
                    End Select
                End If
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Status", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In Visual Basic a Nothing string compares equal to "", so a null or empty status
                ' is hidden by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return Status <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Status_&lt;code&gt;_Visible property uses its own key with the visibility hook. Unless
    ''' the user hides it, each defaults to True regardless of the current Status value.
    ''' </summary>
    Public ReadOnly Property Status_CardExpired_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Failed_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Queried_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status_Queried")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Successful_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ErrorInProcess_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Status_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Notes As String Implements ILKPaymentScheduleLineViewModel.Notes
        Get
            ' The placeholder notes text is non-empty, so Notes_Visible is True in the placeholder
            ' case.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return "(Notes Value)"
            Return LKPaymentScheduleLineModel.Notes
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Notes", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As with Status, Nothing and "" both count as empty and hide the notes by
                ' default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return Notes <> ""
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Attempts As Byte Implements ILKPaymentScheduleLineViewModel.Attempts
        Get
            ' Attempts is a Byte, so the count is limited to 0 through 255. It has no _Formatted
            ' companion and is shown unless the user hides it.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return 1
            Return LKPaymentScheduleLineModel.Attempts
        End Get
    End Property

    Public ReadOnly Property Attempts_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Attempts", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Attempts", "Attempts")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Attempts_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("Attempts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NotificationEmailSent As Date? Implements ILKPaymentScheduleLineViewModel.NotificationEmailSent
        Get
            ' Same placeholder handling as ProcessDate: the nullable result carries 01-Jan-2000
            ' when there is no model.
            If Bootstrapper.IsDesignMode OrElse LKPaymentScheduleLineModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKPaymentScheduleLineModel IsNot Nothing AndAlso LKPaymentScheduleLineModel.NotificationEmailSent IsNot Nothing Then Return LKPaymentScheduleLineModel.NotificationEmailSent
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property NotificationEmailSent_Formatted As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetFormattedValue("NotificationEmailSent", strLabelDsc) Then
                ' Yields empty text when no notification date exists; otherwise it uses the same
                ' day-month-year UI-culture pattern as the other dates.
                If NotificationEmailSent.HasValue Then strLabelDsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationEmailSent)
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property NotificationEmailSent_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("NotificationEmailSent", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("NotificationEmailSent", "Notification Email Sent")

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property NotificationEmailSent_Visible As Boolean
        Get
            ' If the user has hidden this property, return false
            Select Case UserCodeCheckVisibility("NotificationEmailSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' IsNot Nothing on a Date? tests HasValue, matching the rule in
                ' ProcessDate_Visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return NotificationEmailSent IsNot Nothing
                Case Else : Return False
            End Select
        End Get
    End Property

    ' Provide a display name override
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The text comes entirely from the inherited GetDisplayName; this class adds nothing
            ' to it.
            Return GetDisplayName()
        End Get
    End Property


    ' Make sure this item is loaded into the system
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' We need to load the 'item' if it doesn't already exist
        If LKPaymentScheduleLineModel Is Nothing Then
            ' Get the result
            Dim srcResult = Await (New DataProxy.PaymentScheduleLineProxy).PaymentScheduleLineLookupItemAsync(ID)
            ' The lookup runs only when no model is attached. A later call with a different ID
            ' keeps the existing model and returns a new ServerReplyContext without looking that
            ' ID up. Inside this method the ID parameter shadows the ID property. On a failed
            ' lookup the proxy's reply is converted and returned and the model stays Nothing, so
            ' the next call tries again.
            If Not srcResult.Success Then Return srcResult.ToServerReplyContext
            ' Assigning through the property stores the model in LKBaseModel and raises the change
            ' notification for LKPaymentScheduleLineModel.
            LKPaymentScheduleLineModel = srcResult.Model
        End If

        ' Reached both after a successful load and when a model was already present; both cases
        ' return the same kind of fresh context.
        Return New ServerReplyContext
    End Function


End Class
