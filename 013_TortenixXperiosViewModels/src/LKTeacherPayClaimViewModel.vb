' Presents one teacher pay claim record to a bound view: each field of the held model is exposed
' as a raw value and, where it applies, a _Formatted text, a _Label caption and a _Visible flag.
' Raw values fall back to fixed placeholders whenever the designer is running or no model is held
' yet, so no getter dereferences a missing model. Captions, formats and visibility first ask
' per-user hooks from the base class, passing the field name as a key, and use built-in language
' lookups, formatting or value checks only when the hook gives no answer. EnsureItemLoadedAsync
' fills the model once through the pay claim proxy, and the value properties read it back through
' LKTeacherPayClaimModel, which keeps it in base-class storage.
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no fields of its own: the only state is the model kept in the base class's LKBaseModel.
''' Every property recomputes its answer on each read and nothing is cached, so a read after the
''' model or a user setting changes reflects the new state.
''' </summary>
Public Class LKTeacherPayClaimViewModel : Inherits LKBaseViewModel : Implements ILKTeacherPayClaimViewModel

    Public Property LKTeacherPayClaimModel As LKTeacherPayClaimModel Implements ILKTeacherPayClaimViewModel.LKTeacherPayClaimModel
        Get
            ' Reads the model kept by the base class, so base-class code and this typed property
            ' always see the same instance.
            Return Me.LKBaseModel
        End Get
        Set(value As LKTeacherPayClaimModel)
            ' The model is stored before the notice is raised, so a listener that reads the
            ' property back inside its handler already gets the new model.
            Me.LKBaseModel = value
            ' Only this one property name is announced; the per-field properties such as Subject
            ' or PayAmount are not raised individually by this setter.
            RaisePropertyChanged("LKTeacherPayClaimModel")
        End Set
    End Property

    ''' <summary>
    ''' In the designer, and at run time before a model is held, this yields a fixed Guid parsed
    ''' from a literal instead of the model's ID. SourceID, TeacherID and the nullable Guid fields
    ''' use the same literal as their fallback.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            Dim _result As Guid

            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                _result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                _result = Me.LKTeacherPayClaimModel.ID
            End If

            ' Return the result.
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Captions are resolved in two stages. UserGetLabelDsc is asked first with the field key, and
    ''' when it reports True, _result is returned without any language lookup. Otherwise the
    ''' language table is asked for the same key, with the English text as the default. Every _Label
    ''' property below follows this pattern with its own key.
    ''' </summary>
    Public ReadOnly Property TeacherPayClaim_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("TeacherPayClaim", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Maps the user's visibility setting for the key to a flag. Hide gives False, Show and
    ''' Notspecified give True, and any other enum value is treated as hidden. Later _Visible
    ''' properties repeat this mapping, and some replace the Notspecified answer with a test on the
    ''' field's value.
    ''' </summary>
    Public ReadOnly Property TeacherPayClaim_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherPayClaim")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte code for where the claim came from. The design-mode value 0 makes SourceType_Formatted
    ''' show "Diary Entry" in the designer.
    ''' </summary>
    Public ReadOnly Property SourceType As Byte Implements ILKTeacherPayClaimViewModel.SourceType
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 0
            End If
            Return LKTeacherPayClaimModel.SourceType
        End Get
    End Property
    ''' <summary>
    ''' A user formatting hook takes precedence. Without one, the byte code maps to a fixed English
    ''' name: 1 gives "Payment", 2 gives "Adjustment", and an unlisted code such as 7 gives an empty
    ''' string. These names are not passed through the language table, unlike the labels.
    ''' </summary>
    Public ReadOnly Property SourceType_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("SourceType", _result) = False Then
                ' Each case returns directly, so the final Return of _result is reached only when
                ' the hook supplied the text.
                Select Case SourceType
                    Case 0 : Return "Diary Entry"
                    Case 1 : Return "Payment"
                    Case 2 : Return "Adjustment"
                    Case Else : Return ""
                End Select
            End If
            Return _result
        End Get
    End Property
    Public ReadOnly Property SourceType_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("SourceType", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return _result
        End Get
    End Property
    ''' <summary>
    ''' SourceType never hides on its value, so code 0 stays visible when no user setting exists.
    ''' </summary>
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of individual choices within the source type, keyed as the field name plus the
    ''' choice name. These flags depend only on the user setting, never on the current SourceType
    ''' value, and they default to shown.
    ''' </summary>
    Public ReadOnly Property SourceType_DiaryEntry_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_DiaryEntry")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SourceType_Payment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Payment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SourceType_Adjustment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Adjustment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid? fields further down, this is non-nullable, so SourceID_Visible has no
    ''' emptiness test and shows the field by default.
    ''' </summary>
    Public ReadOnly Property SourceID As Guid Implements ILKTeacherPayClaimViewModel.SourceID
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKTeacherPayClaimModel.SourceID
        End Get
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("SourceID", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-mode value 1 is non-zero, so SessionNo_Visible shows the field in the designer. A
    ''' held model's number is returned unchanged.
    ''' </summary>
    Public ReadOnly Property SessionNo As Integer Implements ILKTeacherPayClaimViewModel.SessionNo
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1
            End If
            Return LKTeacherPayClaimModel.SessionNo
        End Get
    End Property

    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("SessionNo", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user setting, visibility follows the data: a session number of 0 hides
                ' the field, and any other number, negative ones included, shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SessionNo = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Before a model is assigned, this returns the literal "(Subject Value)" even at run time. A
    ''' view bound before EnsureItemLoadedAsync completes displays that text until the model
    ''' arrives.
    ''' </summary>
    Public ReadOnly Property Subject As String Implements ILKTeacherPayClaimViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return "(Subject Value)"
            End If
            Return LKTeacherPayClaimModel.Subject
        End Get
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("Subject", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The VB = operator treats Nothing as equal to an empty string, so a missing
                    ' subject and a blank one both hide the field when no user setting exists.
                    If Subject = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-mode string literal is converted implicitly to a Date on return. Otherwise the
    ''' model's value, time part included, is returned as is.
    ''' </summary>
    Public ReadOnly Property StartDateTime As Date Implements ILKTeacherPayClaimViewModel.StartDateTime
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKTeacherPayClaimModel.StartDateTime
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("StartDateTime", _result) = False Then
                ' Rendered with the current UI culture, so the abbreviated month name follows the
                ' interface language. The pattern gives a two-digit day, the short month name and
                ' a two-digit year, separated by hyphens, and it drops the time of day.
                _result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("StartDateTime", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date with Nothing tests against the default Date value, so only
                    ' an unset start hides the field; any real date shows it.
                    If StartDateTime = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable result: Nothing means the loaded model carries no task result. In the designer and
    ''' before loading, it returns the fixed literal Guid rather than Nothing, so TaskResult_Visible
    ''' shows the field in those states.
    ''' </summary>
    Public ReadOnly Property TaskResult As Guid? Implements ILKTeacherPayClaimViewModel.TaskResult
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The model is known to be non-null here, so the ?. never short-circuits. If(...,
            ' Nothing) passes the nullable value through unchanged.
            Return If(LKTeacherPayClaimModel?.TaskResult, Nothing)
        End Get
    End Property

    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("TaskResult", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Guid? tests for a missing value, so a claim without a task
                    ' result hides this field unless the user setting says Show.
                    If TaskResult Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key, so TeacherID_Visible shows the field by default without inspecting its
    ''' value.
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid Implements ILKTeacherPayClaimViewModel.TeacherID
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKTeacherPayClaimModel.TeacherID
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("TeacherID", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same fallback as StartDateTime: the literal is converted to a Date in the designer or when
    ''' no model is held.
    ''' </summary>
    Public ReadOnly Property PayClaimDate As Date Implements ILKTeacherPayClaimViewModel.PayClaimDate
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKTeacherPayClaimModel.PayClaimDate
        End Get
    End Property

    Public ReadOnly Property PayClaimDate_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("PayClaimDate", _result) = False Then
                ' Uses the same UI culture and pattern as StartDateTime_Formatted, so both dates
                ' render alike and drop their time parts.
                _result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimDate)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayClaimDate_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PayClaimDate", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("PayClaimDate", "Pay Claim Date")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayClaimDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset, default-valued claim date hides the field without a user setting.
                    If PayClaimDate = Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date: Nothing means the model records no processed date. The design-mode literal
    ''' converts to a non-null Date, so the designer always shows a processed date and
    ''' PayClaimProcessed_Visible is True there.
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed As Date? Implements ILKTeacherPayClaimViewModel.PayClaimProcessed
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return If(LKTeacherPayClaimModel?.PayClaimProcessed, Nothing)
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("PayClaimProcessed", _result) = False Then
                ' An unprocessed claim leaves _result as an empty string. When a value is present,
                ' boxing the nullable yields the underlying Date, so the dd-MMM-yy pattern and UI
                ' culture apply as for the other dates.
                If PayClaimProcessed IsNot Nothing Then
                    _result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
                End If
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PayClaimProcessed", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user setting, the field appears only once a processed date exists.
                    If PayClaimProcessed Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference to a contract. A held model's Nothing is returned as Nothing, while the
    ''' designer and the no-model state get the fixed literal Guid.
    ''' </summary>
    Public ReadOnly Property TeacherContract As Guid? Implements ILKTeacherPayClaimViewModel.TeacherContract
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(LKTeacherPayClaimModel?.TeacherContract, Nothing)
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("TeacherContract", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A claim not tied to a contract hides this field by default. Nothing here
                    ' links it to PaymentType, so a "C" payment type can still show with this
                    ' field hidden.
                    If TeacherContract Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-letter code string. The design-mode "A" renders as "Adhoc Payment" through
    ''' PaymentType_Formatted.
    ''' </summary>
    Public ReadOnly Property PaymentType As String Implements ILKTeacherPayClaimViewModel.PaymentType
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return "A"
            End If
            Return LKTeacherPayClaimModel.PaymentType
        End Get
    End Property

    Public ReadOnly Property PaymentType_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("PaymentType", _result) = False Then
                ' A Nothing code returns an empty text at once, before Select Case compares it.
                ' Otherwise "C" becomes "Contract", "A" becomes "Adhoc Payment" and any other code
                ' an empty string, all without the language table.
                If PaymentType Is Nothing Then Return ""
                Select Case PaymentType
                    Case "A" : Return "Adhoc Payment"
                    Case "C" : Return "Contract"
                    Case Else : Return ""
                End Select
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PaymentType_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PaymentType", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank or Nothing code hides the field when no user setting exists.
                    If PaymentType = "" Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-choice visibility for the payment type options. It is keyed by field and choice name,
    ''' independent of the current PaymentType, and shown by default.
    ''' </summary>
    Public ReadOnly Property PaymentType_AdhocPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType_AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentType_Contract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType_Contract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-precision distance taken directly from the model, with 1.0 as the placeholder.
    ''' </summary>
    Public ReadOnly Property TravelDistance As Single Implements ILKTeacherPayClaimViewModel.TravelDistance
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1.0
            End If
            Return LKTeacherPayClaimModel.TravelDistance
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("TravelDistance", _result) = False Then
                ' No format string is given, so the current culture's general number format
                ' applies rather than the UI culture used for dates, with no unit and no fixed
                ' decimals. For example, 12.5 shows as "12.5" under en-GB and "12,5" under a
                ' culture that uses a decimal comma.
                _result = String.Format("{0}", TravelDistance)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("TravelDistance", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Exact equality test on a Single, so only a distance of exactly zero hides
                    ' the field without a user setting.
                    If TravelDistance = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount. The design-mode literal 1.0 converts to 1, so PayAmount_Formatted shows one
    ''' currency unit in the designer.
    ''' </summary>
    Public ReadOnly Property PayAmount As Decimal Implements ILKTeacherPayClaimViewModel.PayAmount
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1.0
            End If
            Return LKTeacherPayClaimModel.PayAmount
        End Get
    End Property

    Public ReadOnly Property PayAmount_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("PayAmount", _result) = False Then
                ' The c specifier uses the current culture's currency symbol and decimal places:
                ' 12.5 gives "£12.50" under en-GB and "$12.50" under en-US. It follows the current
                ' culture rather than the UI culture, so amounts and dates can be rendered by
                ' different cultures.
                _result = String.Format("{0:c}", PayAmount)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayAmount_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PayAmount", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero pay amount hides the field unless the user setting says Show.
                    If PayAmount = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal travel cost with the same fallback and formatting rules as PayAmount.
    ''' </summary>
    Public ReadOnly Property TravelAmount As Decimal Implements ILKTeacherPayClaimViewModel.TravelAmount
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1.0
            End If
            Return LKTeacherPayClaimModel.TravelAmount
        End Get
    End Property

    Public ReadOnly Property TravelAmount_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("TravelAmount", _result) = False Then
                ' Same currency formatting as PayAmount_Formatted, so both amounts share one
                ' symbol and precision.
                _result = String.Format("{0:c}", TravelAmount)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TravelAmount_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("TravelAmount", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property TravelAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Claims with no travel cost hide this field by default.
                    If TravelAmount = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag, with False as the design-mode value. BackPay_Visible never tests the flag, so
    ''' a False value is still shown by default.
    ''' </summary>
    Public ReadOnly Property BackPay As Boolean Implements ILKTeacherPayClaimViewModel.BackPay
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return False
            End If
            Return LKTeacherPayClaimModel.BackPay
        End Get
    End Property

    Public ReadOnly Property BackPay_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("BackPay", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("BackPay", "Back Pay")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property BackPay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BackPay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable pay scale reference. Nothing from a held model hides the field by default, while
    ''' the designer's literal Guid keeps it visible.
    ''' </summary>
    Public ReadOnly Property PayScale As Guid? Implements ILKTeacherPayClaimViewModel.PayScale
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(LKTeacherPayClaimModel?.PayScale, Nothing)
        End Get
    End Property

    Public ReadOnly Property PayScale_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PayScale", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayScale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If PayScale Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte point on the pay scale. Unlike SessionNo, a zero here does not hide the field, because
    ''' PayScalePoint_Visible shows it whenever no user setting exists.
    ''' </summary>
    Public ReadOnly Property PayScalePoint As Byte Implements ILKTeacherPayClaimViewModel.PayScalePoint
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1
            End If
            Return LKTeacherPayClaimModel.PayScalePoint
        End Get
    End Property

    Public ReadOnly Property PayScalePoint_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("PayScalePoint", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property PayScalePoint_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScalePoint")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer duration read directly from the model. The code states no unit.
    ''' </summary>
    Public ReadOnly Property Duration As Integer Implements ILKTeacherPayClaimViewModel.Duration
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1
            End If
            Return LKTeacherPayClaimModel.Duration
        End Get
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("Duration", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero duration hides the field without a user setting; negative values
                    ' still show.
                    If Duration = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference. It follows the same Nothing-hides rule as the other Guid? fields.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear As Guid? Implements ILKTeacherPayClaimViewModel.ActivityPlanYear
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(LKTeacherPayClaimModel?.ActivityPlanYear, Nothing)
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("ActivityPlanYear", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ActivityPlanYear Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable diary reference, read separately from SourceType. This code does not tie a diary
    ''' link to a SourceType of 0.
    ''' </summary>
    Public ReadOnly Property DiaryID As Guid? Implements ILKTeacherPayClaimViewModel.DiaryID
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(LKTeacherPayClaimModel?.DiaryID, Nothing)
        End Get
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("DiaryID", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DiaryID Is Nothing Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal income value. Like the other amounts, it uses a 1.0 placeholder when no model is
    ''' held.
    ''' </summary>
    Public ReadOnly Property Income As Decimal Implements ILKTeacherPayClaimViewModel.Income
        Get
            ' Check for design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherPayClaimModel Is Nothing Then
                Return 1.0
            End If
            Return LKTeacherPayClaimModel.Income
        End Get
    End Property

    Public ReadOnly Property Income_Formatted As String
        Get
            Dim _result As String = ""
            If UserGetFormattedValue("Income", _result) = False Then
                ' Current-culture currency formatting, consistent with PayAmount and TravelAmount.
                _result = String.Format("{0:c}", Income)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property Income_Label As String
        Get
            Dim _result As String = ""
            If UserGetLabelDsc("Income", _result) = False Then
                _result = XperiosLanguage.GetLanguageString("Income", "Income")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property Income_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero income hides the field unless the user setting says Show.
                    If Income = 0 Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the base helper on every read; nothing here caches the name.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property


    ''' <summary>
    ''' Loads the claim with the given ID into this view model at most once. If a model is already
    ''' held, it returns a new default reply at once, without contacting the server and without
    ''' checking that the held model matches ID. Otherwise it awaits the proxy lookup. On failure,
    ''' the proxy's reply is converted and returned, the model stays Nothing, and a later call will
    ''' retry. On success, the model is assigned through the property, which raises its change
    ''' notice before the default reply is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Get the loaded model.
        Dim _lkModelReply As ServerLKModelReplyContext(Of LKTeacherPayClaimModel)

        ' Check for existing model (must check in viewmodel).
        If Me.LKTeacherPayClaimModel IsNot Nothing Then
            Return New ServerReplyContext()
        End If

        ' A new proxy instance is created for each lookup. The await resumes on the captured
        ' synchronization context, if there is one, before the result is examined.
        _lkModelReply = Await New TeacherPayClaimProxy().TeacherPayClaimLookupItemAsync(ID)
        If _lkModelReply.Success = False Then
            ' Hands the failure details back converted to the plain reply type; nothing is stored,
            ' so the placeholders keep showing.
            Return _lkModelReply.ToServerReplyContext()
        End If
        ' Assigning through the property rather than the base storage directly is what raises the
        ' LKTeacherPayClaimModel change notice.
        Me.LKTeacherPayClaimModel = _lkModelReply.Model

        ' Return the result.
        Return New ServerReplyContext

    End Function

End Class
