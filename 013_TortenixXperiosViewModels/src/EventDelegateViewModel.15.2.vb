' Exposes fields of two related lookup records as read-only properties for the UI: an archive flag
' from the discount code lookup, and transaction number, date, debtor, amounts and status from the
' invoice lookup. Most fields come as a family of properties: the value, which reads through a
' lookup property and returns fixed placeholders in design mode; a _Label taken from a user
' override or the language table; for dates, amounts and status, a _Formatted text from a user
' override or a built-in format; and a _Visible flag chosen by UserCodeCheckVisibility and the
' view mode. The InvoiceTransID_DLInvoiceLK property keeps the cached invoice lookup and the
' InvoiceTransID key in step, and every invoice field reads through it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Visibility rule shared by every _Visible property here: the per-field setting from
    ''' UserCodeCheckVisibility wins when it is a plain No or Yes, and any value outside the three
    ''' known cases hides the field.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' In AutoShowIfHasValue mode, Edit view always shows the field; other views show
                ' it only when DiscountCodeID_EventID is not Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return If(Me.DiscountCodeID_EventID Is Nothing, False, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            ' Design mode returns a fixed value, so the designer needs no loaded lookup.
            If (Bootstrapper.IsDesignMode) Then Return False
            ' A missing discount code lookup yields False, not Nothing, so the Boolean never
            ' depends on the lookup being loaded.
            Return If(Me.DiscountCodeID_DiscountCodeLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc fills lbl through its ByRef argument and returns True when a
            ' user-defined label exists; otherwise the label comes from XperiosLanguage under a
            ' key, with default English text.
            If (UserGetLabelDsc("DiscountCodeID_Archive", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Both branches return True, so in AutoShowIfHasValue mode the archive flag is
                ' shown in every view mode, whatever its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cached invoice lookup for the InvoiceTransID key; every InvoiceTransID_ field below reads
    ''' through this property, so a stale or missing cache affects them all.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' The getter only clears the cache when the key is Nothing; otherwise it returns the
            ' cached object as it stands.
            If (InvoiceTransID IsNot Nothing) Then
                If (m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID)) = True Then

                    Task.Run(Async Function()
                                 With m_InvoiceTransID_DLInvoiceLK
                                 End With
                             End Function)
                End If
            Else
                ' With no key there is no invoice, so the cache is dropped and every dependent
                ' field sees Nothing.
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(ByVal value As LKDLInvoiceViewModel)
            ' The field is stored first, so a Nothing value clears the cache while leaving
            ' InvoiceTransID unchanged.
            m_InvoiceTransID_DLInvoiceLK = value
            ' The key is synced only when it differs or is unset: with InvoiceTransID = 5,
            ' assigning a lookup with ID 7 sets the key to 7 and flags a change, while a lookup
            ' with ID 5 changes nothing and flags nothing.
            If (m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso ((InvoiceTransID IsNot Nothing AndAlso (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID)) OrElse InvoiceTransID Is Nothing)) Then
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' An attached item reports the change on its parent collection; a detached one
                ' marks itself modified.
                If (Me.Attached) Then ParentCollection.Modified = True Else Me.Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            ' Design mode shows a fixed placeholder text instead of a real display name.
            If (Bootstrapper.IsDesignMode) Then Return "(DisplayName)"
            Return Me.InvoiceTransID_DLInvoiceLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            ' Design-mode placeholders here and in the following value properties give the
            ' designer sample data of the right type.
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return Me.InvoiceTransID_DLInvoiceLK?.TransNo
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("InvoiceTransID_TransNo", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' A transaction number of 0 counts as no value, so outside Edit view such an
                ' invoice hides this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return If(InvoiceTransID_TransNo = 0, False, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As DateTime
        Get
            ' The design-mode date is parsed from a fixed text form by CDate.
            If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")
            Return Me.InvoiceTransID_DLInvoiceLK?.TransDate
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("InvoiceTransID_TransDate", s)) Then Return s
            ' Unless the user supplies a format, the date shows as two-digit day, abbreviated
            ' month and two-digit year, with month names from the current UI culture.
            Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("InvoiceTransID_TransDate", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Comparing a DateTime to Nothing tests against its default value,
                ' DateTime.MinValue, so only that value counts as empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return If(InvoiceTransID_TransDate = Nothing, False, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            ' Design mode returns a fixed Guid parsed from text.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.InvoiceTransID_DLInvoiceLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("InvoiceTransID_Debtor", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' As with the archive flag, AutoShowIfHasValue shows the debtor in every view
                ' mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return Me.InvoiceTransID_DLInvoiceLK?.TransValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("InvoiceTransID_TransValue", s)) Then Return s
            ' With no user format, the amount uses the currency format of the current culture, not
            ' the UI culture used for the date; in an en-US culture 1234.5 becomes "$1,234.50".
            Return String.Format("{0:c}", InvoiceTransID_TransValue)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("InvoiceTransID_TransValue", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' An amount of exactly 0 counts as empty, so outside Edit view a zero-value
                ' invoice hides this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return If(InvoiceTransID_TransValue = 0, False, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1
            Return Me.InvoiceTransID_DLInvoiceLK?.PaidValue
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("InvoiceTransID_PaidValue", s)) Then Return s
            ' Same currency formatting as TransValue: user override first, then the culture's
            ' currency pattern.
            Return String.Format("{0:c}", InvoiceTransID_PaidValue)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("InvoiceTransID_PaidValue", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' A paid value of 0, as on an unpaid invoice, hides this field outside Edit view
                ' in AutoShowIfHasValue mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return If(InvoiceTransID_PaidValue = 0, False, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the one-letter status codes decoded in InvoiceTransID_Status_Formatted.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' "D" in design mode shows the Disputed text in the designer.
            If (Bootstrapper.IsDesignMode) Then Return "D"
            Return Me.InvoiceTransID_DLInvoiceLK?.Status
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("InvoiceTransID_Status", s)) Then Return s
            ' A missing lookup or status yields an empty string before the code lookup runs.
            If (InvoiceTransID_Status Is Nothing) Then Return ""
            ' Each known one-letter code maps to a fixed English word; matching is case-sensitive,
            ' so "d" or any other code yields an empty string.
            Select Case InvoiceTransID_Status
                Case "D" : Return "Disputed"
                Case "N" : Return "Normal"
                Case "P" : Return "Pending"
                Case "R" : Return "Review"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("InvoiceTransID_Status", lbl)) Then Return lbl
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' VB string equality treats Nothing as equal to "", so both a missing lookup and
                ' an empty status hide the field outside Edit view.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : If (MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then Return True Else Return If(InvoiceTransID_Status = "", False, True)
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Disputed option; the three option properties below follow the same shape,
    ''' each keyed by its own name.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' An option has no value of its own to check, so AutoShowIfHasValue shows it in
                ' every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Same rule as the Disputed option: AutoShowIfHasValue always shows Normal.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Same rule again for Pending, with its own visibility key.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                ' Review follows the same rule, so all four status options are shown unless their
                ' setting is No or unknown.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoShowIfHasValue : Return True
                Case Else : Return False
            End Select
        End Get
    End Property






End Class
