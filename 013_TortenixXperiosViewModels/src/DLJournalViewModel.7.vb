' Exposes, for a journal view over contact ledgers, data-bound properties that read through two
' lookup view models: the debtor lookup, and the invoice lookup loaded by
' EnsureInvoiceTransID_DLInvoiceLKLoadedAsync. Each lookup-backed value has a getter, and many
' also have _Label, _Visible and sometimes _Formatted companions keyed by the value property's
' name. Labels and formatted text ask the user hooks UserGetLabelDsc and UserGetFormattedValue
' first, and use language strings or built-in formats only when a hook returns False. Visibility
' asks UserCodeCheckVisibility first; when the answer is neither Hide nor Show, many fields hide
' empty values in View mode and stay visible in every other mode. In design mode the value getters
' return fixed values without reading any lookup.
Imports Tortenix.Xperios.Core

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "Hide - Fields"
    ''' <summary>
    ''' Decides whether the contact id field is shown. The hook's Hide or Show answer always wins,
    ''' and only an undecided answer falls through to the mode check.
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            ' The visibility hook is keyed by the property name through NameOf, so renaming
            ' Debtor_ZendevioContactID also changes the key the hook receives. Any result other
            ' than Hide or Show takes the Case Else path.
            Select Case UserCodeCheckVisibility(NameOf(Debtor_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an id with no value hides the field. In any other mode the
                        ' field is shown even when it is empty.
                        Return If(Me.Debtor_ZendevioContactID.HasValue = False, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the flag from the debtor lookup held in Debtor_DebtorLK. Returning Nothing from a
    ''' Boolean getter yields False, so design mode and a missing lookup both report False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim qViewModel As LKDebtorViewModel
                qViewModel = Debtor_DebtorLK

                If qViewModel Is Nothing Then Return False
                Return qViewModel.BlockAllCommunication
            End If
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text it placed in sLabel is returned unchanged.
    ''' Otherwise the language string keyed by the property name is used, with "Block All
    ''' Communication" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(Debtor_BlockAllCommunication), sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString(NameOf(Debtor_BlockAllCommunication), "Block All Communication")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Both branches under Case Else return True, so this field is hidden only when the hook
    ''' answers Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The label is keyed by Debtor_Archive's name and follows the same hook-then-language-string
    ''' order as the other labels.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(Debtor_Archive), sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString(NameOf(Debtor_Archive), "Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' ViewMode is not consulted here, so the archive field is visible in every mode unless the
    ''' hook answers Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The load runs only while the lookup is Nothing, so repeated calls reuse the loaded invoice.
    ''' If the load itself yields Nothing, the next call tries again. Until it completes, every
    ''' InvoiceTransID_ getter falls back to its empty value. The held lookup is read from its
    ''' field: the property's getter starts this method while it is Nothing.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        If m_InvoiceTransID_DLInvoiceLK Is Nothing Then
            ' Two calls that overlap before the await completes both see a Nothing field, and both
            ' start a load. Each assigns its result when it finishes, so the result of the load
            ' that completes last is the one kept.
            Me.InvoiceTransID_DLInvoiceLK = Await Me.EnsureLookupDetailLoadedAsync(Of LKDLInvoiceViewModel)(NameOf(InvoiceTransID_DLInvoiceLK))
        End If
    End Function
    ''' <summary>
    ''' Gives the invoice's transaction number from the invoice lookup. It returns 1 in design mode
    ''' and 0 while the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1  '(TransNo Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                ' The 0 returned here is indistinguishable from a real transaction number of 0,
                ' and both hide the field in View mode through the _Visible check below.
                If qViewModel Is Nothing Then Return 0
                Return qViewModel.TransNo
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_TransNo), sLabel) = False Then
                ' The label fallback text is "Trans No" when no user label is supplied.
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_TransNo), "Trans No")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a transaction number of 0 hides the field. For example,
                        ' before the invoice lookup has loaded, the getter returns 0, so the field
                        ' stays hidden until a load assigns the lookup.
                        Return If(Me.InvoiceTransID_TransNo = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives the invoice's transaction date. While the lookup is Nothing it returns Nothing, which
    ''' for a Date is Date.MinValue rather than a null.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is converted to Date by Visual Basic's implicit conversion
                ' before it is returned.
                Return "01-Jan-2000"  '(TransDate Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            ' The custom pattern gives a two-digit day, an abbreviated month name and a two-digit
            ' year.
            Const sFor As String = "dd-MMM-yy"
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(InvoiceTransID_TransDate), sFormatted) = False Then
                ' Formats with CurrentUICulture, so month abbreviations follow the UI language.
                ' For example, while the lookup is Nothing the value is Date.MinValue, which
                ' renders as "01-Jan-01" under an English UI culture.
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & sFor & "}", Me.InvoiceTransID_TransDate)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_TransDate), sLabel) = False Then
                ' The label fallback text is "Trans Date".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_TransDate), "Trans Date")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue. An
                        ' unloaded lookup therefore hides the date in View mode, and so does a
                        ' stored value equal to Date.MinValue.
                        Return If(Me.InvoiceTransID_TransDate = Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor is a non-nullable Guid, so a missing lookup yields the type's default value rather
    ''' than a null. That is why the matching _Visible property has no emptiness test.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(Debtor Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_Debtor), sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_Debtor), "Debtor")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' The debtor field ignores ViewMode and is visible unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives the invoice's transaction value. Returning Nothing from a Decimal getter gives 0D when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1 '(TransValue Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            ' "c" is the standard .NET currency format specifier.
            Const sFor As String = "c" '"currency"
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(InvoiceTransID_TransValue), sFormatted) = False Then
                ' With no provider argument, String.Format formats using the current culture, not
                ' the UI culture used for the transaction date above. For example, 1234.5 formats
                ' as "$1,234.50" under en-US.
                sFormatted = String.Format("{0:" & sFor & "}", Me.InvoiceTransID_TransValue)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_TransValue), sLabel) = False Then
                ' The label fallback text is "Trans Value".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_TransValue), "Trans Value")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Decimal, = Nothing means = 0. A genuine zero transaction value is
                        ' therefore hidden in View mode, just like a value from an unloaded
                        ' lookup.
                        Return If(Me.InvoiceTransID_TransValue = Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives the amount paid on the invoice. It reads from the same lookup and has the same
    ''' design-mode and missing-lookup results as the transaction value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1 '(PaidValue Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Const sFor As String = "c" '"currency"
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(InvoiceTransID_PaidValue), sFormatted) = False Then
                ' Uses the same current-culture currency formatting as the transaction value.
                sFormatted = String.Format("{0:" & sFor & "}", Me.InvoiceTransID_PaidValue)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_PaidValue), sLabel) = False Then
                ' The label fallback text is "Paid Value".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_PaidValue), "Paid Value")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_PaidValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An invoice with nothing paid yet has a PaidValue of 0, so its paid
                        ' amount is hidden in View mode and shown in every other mode.
                        Return If(Me.InvoiceTransID_PaidValue = Nothing, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status is a single-character code, limited by MaxLength 1. The getter returns Nothing when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D" '(Status Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.Status
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(InvoiceTransID_Status), sFormatted) = False Then
                ' A Nothing status gives an empty string without going through the Select Case.
                If Me.InvoiceTransID_Status Is Nothing Then
                    sFormatted = ""
                Else
                    ' Maps each known code straight to display text. For example, "P" returns
                    ' "Pending", while any code outside D, N, P and R returns an empty string.
                    Select Case Me.InvoiceTransID_Status
                        Case "D" : Return "Disputed"
                        Case "N" : Return "Normal"
                        Case "P" : Return "Pending"
                        Case "R" : Return "Review"
                        Case Else : Return ""
                    End Select
                End If
            End If
            ' This line is reached only when the hook supplied the text, or when the status is
            ' Nothing and sFormatted is still empty.
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_Status), sLabel) = False Then
                ' The label fallback text is "Status".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_Status), "Status")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic's string = treats Nothing as equal to "", so a missing
                        ' status and an empty one both hide the field in View mode.
                        Return If(Me.InvoiceTransID_Status = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#Region "Binding Visibility - Status Colourise"
    ''' <summary>
    ''' The colourise visibility properties pass fixed string keys to the hook rather than NameOf,
    ''' because no property carries those names. Neither the status value nor ViewMode is consulted,
    ''' so each property is True unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This one uses the key "InvoiceTransID_Status_Normal" and has the same
    ''' always-True-unless-hidden result.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here is "InvoiceTransID_Status_Pending".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here is "InvoiceTransID_Status_Review". Since none of these four depends on the
    ''' current status, any choice between them is left to the hook.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The order number is limited to 50 characters by the editor attribute, and the getter returns
    ''' Nothing when the lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.OrderNo
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_OrderNo), sLabel) = False Then
                ' The label fallback text is "Order No".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_OrderNo), "Order No")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_OrderNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with Status, both Nothing and "" hide the order number in View mode.
                        Return If(Me.InvoiceTransID_OrderNo = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The invoice heading is limited to 255 characters and reads from the same lookup as the other
    ''' invoice values.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.InvoiceHeading
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_InvoiceHeading), sLabel) = False Then
                ' The label fallback text is "Invoice Heading".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_InvoiceHeading), "Invoice Heading")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceHeading))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unloaded lookup or a blank heading hides this field in View mode.
                        Return If(Me.InvoiceTransID_InvoiceHeading = "", False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear is a non-nullable Guid, so a missing lookup gives the type's default value and
    ''' not a null.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(AcademicYear Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_AcademicYear), sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_AcademicYear), "Academic Year")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' There is no View-mode emptiness test, so the academic year is visible unless
                    ' the hook answers Hide.
                    Return True 'Visible
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AcademicYearTerm is nullable, so Return Nothing here yields a Guid? without a value rather
    ''' than a default Guid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(AcademicYearTerm Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.AcademicYearTerm
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_AcademicYearTerm), sLabel) = False Then
                ' The label fallback text is "Academic Year Term".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_AcademicYearTerm), "Academic Year Term")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_AcademicYearTerm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a term without a value is hidden. This covers both an
                        ' invoice with no term and an unloaded lookup.
                        Return If(Me.InvoiceTransID_AcademicYearTerm.HasValue = False, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' InvoiceType is a Byte code that returns 1 in design mode. Returning Nothing gives 0 when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.InvoiceType
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(InvoiceTransID_InvoiceType), sFormatted) = False Then
                ' Maps the known codes 1, 2, 11, 12, 13, 15 and 16 to display text. Any other
                ' value, such as 14 or the 0 returned while the lookup is missing, falls to Case
                ' Else and gives an empty string.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1 : Return "Yearly Invoice"
                    Case 11 : Return "Audition"
                    Case 12 : Return "Event"
                    Case 13 : Return "Study"
                    Case 15 : Return "Exams Sessions"
                    Case 16 : Return "Resource Purchase"
                    Case 2 : Return "Termly Invoice"
                    Case Else : Return ""
                End Select
            End If
            ' This line is reached only when UserGetFormattedValue returned True, since every
            ' branch of the Select Case returns directly.
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_InvoiceType), sLabel) = False Then
                ' The label fallback text is "Invoice Type".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_InvoiceType), "Invoice Type")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' The invoice type is visible in every mode unless the hook answers Hide, even when its
    ''' formatted text is empty.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_InvoiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
#Region "Binding Visibility - Invoice Type Colourise"
    ''' <summary>
    ''' Like the status colourise set, these pass fixed string keys to the hook and ignore both the
    ''' invoice type value and ViewMode. The keys are string literals, so renaming a property here
    ''' does not change the key the hook receives.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here is "InvoiceTransID_InvoiceType_AuditionInvoice", which is matched as an exact
    ''' string by the hook.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here is "InvoiceTransID_InvoiceType_ExamSessionInvoice", and the result is True
    ''' unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_InvoiceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key here is "InvoiceTransID_InvoiceType_TermlyInvoice", for the type shown as "Termly
    ''' Invoice" by the _Formatted property.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' PaymentSchedule is nullable, so a missing lookup gives a Guid? without a value, and its
    ''' _Visible property can test HasValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(PaymentSchedule Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.PaymentSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc(NameOf(InvoiceTransID_PaymentSchedule), sLabel) = False Then
                ' The label fallback text is "Payment Schedule".
                sLabel = XperiosLanguage.GetLanguageString(NameOf(InvoiceTransID_PaymentSchedule), "Payment Schedule")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_PaymentSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an invoice with no payment schedule hides the field, and so
                        ' does an unloaded lookup.
                        Return If(Me.InvoiceTransID_PaymentSchedule.HasValue = False, False, True)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CreatedBy is read from the invoice lookup as a non-nullable Guid, so a missing lookup gives
    ''' the type's default value rather than a null.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") '(CreatedBy Value)
            Else
                Dim qViewModel As LKDLInvoiceViewModel
                qViewModel = InvoiceTransID_DLInvoiceLK

                If qViewModel Is Nothing Then Return Nothing
                Return qViewModel.CreatedBy
            End If
        End Get
    End Property
#End Region

End Class
