' Wraps one invoice model record for display, exposing each of its fields with a label, a
' visibility flag and, for some fields, a formatted text. Every value getter reads through the
' LKDLInvoiceModel property, which keeps the model in the inherited LKBaseModel. While the
' designer is active or no model has been assigned, each getter returns a fixed placeholder
' instead. Labels, formatted texts and visibility first ask the base class for a per-user setting
' keyed by the field name, and compute their own default only when none is given.
' EnsureItemLoadedAsync fills the model from the data proxy and must finish before the values
' reflect a real record.
Imports System.Threading
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The value properties carry Implements clauses, while the _Label, _Visible and _Formatted
''' companions do not. Each companion passes a field-name key string to the base helpers, so
''' renaming a key changes which user setting or language entry it finds.
''' </summary>
Public Class LKDLInvoiceViewModel
    Inherits LKBaseViewModel
    Implements ILKDLInvoiceViewModel

    ''' <summary>
    ''' There is no separate field here: the model is held in the inherited LKBaseModel, so reading
    ''' or writing through either name reaches the same object. The getter hands back that base
    ''' value as this model type.
    ''' </summary>
    Public Property LKDLInvoiceModel As LKDLInvoiceModel Implements ILKDLInvoiceViewModel.LKDLInvoiceModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKDLInvoiceModel)
            Me.LKBaseModel = value
            ' The notification is raised only after the base storage is updated, so a handler that
            ' reads the property back sees the new model.
            Me.RaisePropertyChanged("LKDLInvoiceModel")
        End Set
    End Property

    ''' <summary>
    '''     Return the ID of the model associated with this view model, so others can access
    '''     it nicely.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so a designer preview gets the placeholder even when a
            ' model is assigned. Outside the designer, the placeholder appears only while no model
            ' is loaded. The same two-part guard opens every value getter below.
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLInvoiceModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim result As String = ""
            ' The per-user label lookup is keyed by the field name. Only a False reply triggers
            ' the language-table lookup; on True, whatever result holds after the call is returned
            ' unchanged.
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("TransID", result)
            If bResult = False Then
                ' The language lookup takes the field key and an English default text. Every
                ' _Label property below repeats this two-step pattern with its own key and
                ' default.
                result = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            ' Visibility resolves in a fixed order: an explicit Hide or Show from the user
            ' configuration wins, Notspecified falls back to a per-field default, and any other
            ' enum value hides the field. TransID has no value getter in this class and defaults
            ' to visible.
            Select Case MyBase.UserCodeCheckVisibility("TransID")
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


    Public ReadOnly Property TransNo As Integer Implements ILKDLInvoiceViewModel.TransNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' The placeholder 1 is non-zero, which matters to TransNo_Visible below.
                Return 1
            Else
                Return LKDLInvoiceModel.TransNo
            End If
        End Get
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("TransNo", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, a transaction number of zero hides the field. Because
                    ' the getter returns 1 when no model is loaded, an unloaded view model shows
                    ' the field rather than hiding it.
                    If Me.TransNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property TransDate As Date Implements ILKDLInvoiceViewModel.TransDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' CDate parses this text using the current culture's date rules. The fixed
                ' placeholder keeps design-time bindings populated with a real date.
                Return CDate("01-Jan-2000")
            Else
                Return LKDLInvoiceModel.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim result As String = ""
            ' A formatted-value override from the user configuration replaces the built-in date
            ' pattern entirely when the base reports True.
            Dim bResult As Boolean = MyBase.UserGetFormattedValue("TransDate", result)
            If bResult = False Then
                ' The culture passed is CurrentUICulture, so the month abbreviation follows the UI
                ' language. For example, 1 Jan 2000 under an English UI culture gives "01-Jan-00"
                ' with the dd-MMM-yy pattern.
                result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("TransDate", result)
            If bResult = False Then
                Result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Date cannot be Nothing, so the test is against Date.MinValue, the language
                    ' default for an unassigned Date. An unloaded model returns the 2000
                    ' placeholder, so the field stays visible.
                    If Me.TransDate = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Debtor is exposed as the raw Guid. It has no _Formatted companion, so no text conversion
    ''' happens in this class.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid Implements ILKDLInvoiceViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLInvoiceModel.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("Debtor", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Debtor defaults to visible whatever its value, unlike the number and text
                    ' fields that hide on zero or empty.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property TransValue As Decimal Implements ILKDLInvoiceViewModel.TransValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' Returning 1 for a Decimal property widens the integer literal; the non-zero
                ' placeholder keeps TransValue_Visible true in the designer.
                Return 1
            Else
                Return LKDLInvoiceModel.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetFormattedValue("TransValue", result)
            If bResult = False Then
                ' With no culture argument, "{0:c}" formats using the thread's CurrentCulture
                ' rather than the UI culture used for dates, so the currency symbol and separators
                ' may not match the date language. For example, 1234.5 under an en-GB culture
                ' gives "£1,234.50".
                result = String.Format("{0:c}", Me.TransValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("TransValue", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A transaction value of exactly zero hides the field by default. The unloaded
                    ' placeholder of 1 keeps it visible.
                    If Me.TransValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PaidValue As Decimal Implements ILKDLInvoiceViewModel.PaidValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                Return 1
            Else
                Return LKDLInvoiceModel.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetFormattedValue("PaidValue", result)
            If bResult = False Then
                ' As with TransValue, the currency text follows CurrentCulture, not
                ' CurrentUICulture.
                result = String.Format("{0:c}", Me.PaidValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("PaidValue", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A paid value of exactly zero hides the field by default, so an invoice with
                    ' nothing paid shows no paid value unless the user configuration says Show.
                    If Me.PaidValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Status As String Implements ILKDLInvoiceViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' The design-time placeholder is the code "D", which Status_Formatted renders as
                ' "Disputed".
                Return "D"
            Else
                Return LKDLInvoiceModel.Status
            End If
        End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetFormattedValue("Status", result)
            If bResult = False Then
                ' The explicit Nothing test turns a missing status into an empty string before the
                ' Select is reached.
                If Me.Status Is Nothing Then
                    result = ""
                Else
                    ' Matching is exact and case-sensitive under Option Compare Binary, the Visual
                    ' Basic default. For example, "d" or "D " falls to Case Else and shows an
                    ' empty string.
                    Select Case Me.Status
                        Case "D"
                            result = "Disputed"
                        Case "N"
                            result = "Normal"
                        Case "P"
                            result = "Pending"
                        Case "R"
                            result = "Review"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("Status", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Visual Basic = operator on strings treats Nothing as equal to "". Both a
                    ' null status and an empty one therefore hide the field by default.
                    If Me.Status = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag and the next three give one visibility toggle per status code. Each is keyed on
    ''' "Status_" plus the code's name, and none of them reads the current Status value; each
    ''' defaults to visible.
    ''' </summary>
    Public ReadOnly Property Status_Disputed_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Disputed")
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


    Public ReadOnly Property Status_Normal_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Normal")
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


    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Pending")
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

    Public ReadOnly Property Status_Review_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Review")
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

    Public ReadOnly Property OrderNo As String Implements ILKDLInvoiceViewModel.OrderNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' A text field's design-time placeholder is its own name in parentheses, so a
                ' preview shows which value each bound control receives.
                Return "(OrderNo Value)"
            Else
                Return LKDLInvoiceModel.OrderNo
            End If
        End Get
    End Property

    Public ReadOnly Property OrderNo_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("OrderNo", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property OrderNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Status, an OrderNo of Nothing compares equal to "" and hides the
                    ' field by default.
                    If Me.OrderNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InvoiceHeading As String Implements ILKDLInvoiceViewModel.InvoiceHeading
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                Return "(InvoiceHeading Value)"
            Else
                Return LKDLInvoiceModel.InvoiceHeading
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("InvoiceHeading", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' InvoiceHeading follows the same rule: Nothing or "" hides it unless the user
                    ' configuration says Show.
                    If Me.InvoiceHeading = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' AcademicYear is a non-nullable Guid and defaults to visible whatever its value.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKDLInvoiceViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLInvoiceModel.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("AcademicYear", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AcademicYear")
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


    Public ReadOnly Property AcademicYearTerm As Nullable(Of Guid) Implements ILKDLInvoiceViewModel.AcademicYearTerm
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' The design-time value is a Guid widened into Nullable(Of Guid), so it has a
                ' value and AcademicYearTerm_Visible reports visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKDLInvoiceModel Is Nothing Then
                    If LKDLInvoiceModel.AcademicYearTerm.HasValue Then
                        Return LKDLInvoiceModel.AcademicYearTerm
                    End If
                End If
                ' Returning Nothing from a Nullable(Of Guid) property yields a Nullable whose
                ' HasValue is False, which is what the visibility default tests.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("AcademicYearTerm", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A term with no value hides the field by default; any assigned Guid shows it.
                    If Not Me.AcademicYearTerm.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property InvoiceType As Byte Implements ILKDLInvoiceViewModel.InvoiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' The placeholder type 1 renders as "Yearly Invoice" in InvoiceType_Formatted.
                Return 1
            Else
                Return LKDLInvoiceModel.InvoiceType
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Formatted As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetFormattedValue("InvoiceType", result)
            If bResult = False Then
                ' Codes are matched numerically, and the branch order has no effect. Code 14 has
                ' its own branch but produces the same empty text as any unlisted code; for
                ' example, types 3 and 14 both show blank.
                Select Case Me.InvoiceType
                    Case 1  ' Yearly Invoice
                        result = "Yearly Invoice"
                    Case 11     '  Audition
                        result = "Audition"
                    Case 12     '  Event
                        result = "Event"
                    Case 13     '  Study
                        result = "Study"
                    Case 15     '  Exams Session
                        result = "Exams Sessions"
                    Case 16     '  Resource Purchase
                        result = "Resource Purchase"
                    Case 2  ' Termly Invoice
                        result = "Termly Invoice"
                    Case 14
                        Result = ""
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("InvoiceType", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' InvoiceType defaults to visible even when its code has no text, which can
                    ' show a labelled but empty value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The per-type toggles use keys such as "InvoiceType_AuditionInvoice", which differ from the
    ''' display texts, so the user configuration must use these exact keys. None of them reads the
    ''' current InvoiceType.
    ''' </summary>
    Public ReadOnly Property InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_YearlyInvoice")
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


    Public ReadOnly Property InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_AuditionInvoice")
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


    Public ReadOnly Property InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_EventInvoice")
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


    Public ReadOnly Property InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_StudyInvoice")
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


    Public ReadOnly Property InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_ExamSessionInvoice")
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


    Public ReadOnly Property InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_ResourcePurchase")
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


    Public ReadOnly Property InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceType_TermlyInvoice")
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


    Public ReadOnly Property PaymentSchedule As Nullable(Of Guid) Implements ILKDLInvoiceViewModel.PaymentSchedule
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' As with AcademicYearTerm, the design-time Guid is a non-null Nullable, so
                ' PaymentSchedule_Visible is true in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not LKDLInvoiceModel Is Nothing Then
                    If LKDLInvoiceModel.PaymentSchedule.HasValue Then
                        Return LKDLInvoiceModel.PaymentSchedule
                    End If
                End If
                ' An absent schedule comes back as an empty Nullable(Of Guid), not as a Guid
                ' value.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("PaymentSchedule", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing payment schedule hides the field by default.
                    If Not Me.PaymentSchedule.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' CreatedBy is exposed as the raw Guid with no name lookup.
    ''' </summary>
    Public ReadOnly Property CreatedBy As Guid Implements ILKDLInvoiceViewModel.CreatedBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDLInvoiceModel.CreatedBy
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("CreatedBy", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' CreatedBy defaults to visible whatever Guid it holds.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Tags As String Implements ILKDLInvoiceViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' The design-time tag text is the field name in parentheses.
                Return "(Tags Value)"
            Else
                Return LKDLInvoiceModel.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("Tags", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" compare equal here, so a missing tag string hides the field
                    ' by default.
                    If Me.Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ExportedDate As Nullable(Of Date) Implements ILKDLInvoiceViewModel.ExportedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDLInvoiceModel Is Nothing Then
                ' CDate yields a Date that widens into Nullable(Of Date), so the design-time
                ' ExportedDate has a value.
                Return CDate("01-Jan-2000")
            Else
                If Not LKDLInvoiceModel Is Nothing Then
                    If LKDLInvoiceModel.ExportedDate.HasValue Then
                        Return LKDLInvoiceModel.ExportedDate
                    End If
                End If
                ' Nothing here produces an empty Nullable(Of Date). ExportedDate_Formatted and
                ' ExportedDate_Visible both test this through HasValue.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExportedDate_Formatted As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetFormattedValue("ExportedDate", result)
            If bResult = False Then
                ' Text is produced only when a date exists. With no exported date and no user
                ' override, the result stays "" rather than a formatted default date.
                If Me.ExportedDate.HasValue Then
                    ' String.Format receives the boxed underlying Date, so the dd-MMM-yy pattern
                    ' and the UI culture apply exactly as for TransDate.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExportedDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExportedDate_Label As String
        Get
            Dim result As String = ""
            Dim bResult As Boolean = MyBase.UserGetLabelDsc("ExportedDate", result)
            If bResult = False Then
                result = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ExportedDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExportedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An invoice with no exported date hides the field by default.
                    If Not Me.ExportedDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    '''     Return a 'preferred' display name here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text comes entirely from the inherited GetDisplayName; this override adds
            ' nothing specific to invoices.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    '''     Ensure that we have loaded the data item for this object. This should be called prior to
    '''     attempting to fetch out data for an item.
    ''' </summary>
    ''' <param name="ID">The item to load.</param>
    ''' <returns>Returns the server reply; unsuccessful if the item could not be loaded.</returns>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        ' Loading happens only when no model is held. If one is already present, the ID argument
        ' is ignored and the existing model is kept, even when it belongs to a different ID.
        If Me.LKDLInvoiceModel Is Nothing Then
            ' A new proxy is created for each load; none is shared with other calls.
            Dim proxy As New DLInvoiceProxy()
            Dim lpRes = Await proxy.DLInvoiceLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned while the model stays
            ' Nothing. The value getters keep returning placeholders, and a later call tries the
            ' lookup again.
            If Not lpRes.Success Then Return lpRes.ToServerReplyContext()
            ' Assigning through the property rather than LKBaseModel also raises the change
            ' notification for bound views.
            Me.LKDLInvoiceModel = lpRes.Model
        End If

        ' The same freshly built reply is returned after a successful load and when a model was
        ' already present, so a caller cannot tell these two cases apart.
        Return New Core.ServerReplyContext
    End Function

End Class
