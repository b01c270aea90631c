' Extends the payment view model with read-only columns taken from two related records, a card
' schedule and an invoice. Each column is exposed as a value property plus companion _Label and
' _Visible properties, and sometimes a _Formatted one, for binding. Value getters return a
' placeholder in design mode; otherwise they read the matching field from the lookup object, or
' return the type's default when no lookup is loaded. Label, format and visibility getters first
' ask a per-field hook keyed by the property name, then fall back to built-in text, code maps or
' empty-value rules. The invoice lookup is cached in a field and reloaded in the background
' whenever InvoiceTransID stops matching it, so invoice properties can show stale or empty data
' until that load finishes.
Partial Public Class EventPaymentViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region " Look Up objects "

#Region " Properties "

    ''' <summary>
    ''' Turns the one-letter card schedule status code into display text. A value supplied by the
    ''' formatting hook takes priority over the built-in map.
    ''' </summary>
    Public ReadOnly Property [CardSchedule_Status_Formatted] As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue returns True when it has filled result itself. Only a False
            ' return lets the built-in code map below run.
            If Not UserGetFormattedValue("CardSchedule_Status", result) Then
                ' The explicit Nothing test keeps a missing lookup out of the Select Case and
                ' gives an empty string rather than a null.
                If (CardSchedule_Status Is Nothing) Then
                    result = ""
                Else
                    ' For example, "H" maps to "Hold" and "P" to "Processing". Any code not listed
                    ' here, including an empty string, falls through to Case Else.
                    Select Case CardSchedule_Status
                        Case "A"
                            result = "Active"
                        Case "C"
                            result = "Cancelled"
                        Case "E"
                            result = "End of SChedule"
                        Case "H"
                            result = "Hold"
                        Case "P"
                            result = "Processing"
                        ' Unknown codes display as blank instead of showing the raw letter, so a
                        ' code added to the data later stays invisible until it is added here.
                        Case Else
                            result = ""

                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Declared Shadows, so it hides rather than overrides any base member with the same name; a
    ''' call made through the base type does not reach it. The hook is asked first, and the text
    ''' lookup is used only when the hook returns False.
    ''' </summary>
    Public Shadows ReadOnly Property [CardSchedule_Status_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardSchedule_Status", result) Then
                ' The first argument is the text key and the second is the default text. The key
                ' "Status" is shared with InvoiceTransID_Status_Label, so both labels resolve to
                ' the same text unless the hook tells them apart.
                result = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the status field is shown. The hook's verdict is final for VisibleFalse and
    ''' VisibleTrue, and VisibleModeEmpty hands the decision to the view mode and the field's value.
    ''' </summary>
    Public Shadows ReadOnly Property [CardSchedule_Status_Visible] As Boolean
        Get
            ' Reading the hook with the property's own key lets each field be hidden or shown on
            ' its own without touching this getter.
            Select Case UserCodeCheckVisibility("CardSchedule_Status")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                ' VisibleModeEmpty hides the field only when it is displayed read-only and has no
                ' value. In any other view mode it stays visible so it can still be filled in.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' VB string equality treats Nothing as equal to "", so a missing card
                        ' schedule lookup also hides the field here.
                        If (CardSchedule_Status = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not handled above, including ones added later, hides the field by
                ' default.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the CustomerRef column of tblCardSchedule and carries a
    ''' maximum length of 50. This getter itself does not enforce that length.
    ''' </summary>
    <Core.VSEditor("tblCardSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property [CardSchedule_CustomerRef] As String
        Get
            ' In design mode a labelled placeholder is returned, so no lookup is touched and the
            ' designer has visible text to lay out.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(CustomerRef Value)"
            End If
            ' The value comes from the CardSchedule_CardScheduleLK lookup. When that lookup is
            ' Nothing the getter returns Nothing instead of raising an exception.
            Dim result = CardSchedule_CardScheduleLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.CustomerRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the status label: hook text first, then the "CustomerRef" text key with
    ''' "Customer Ref" as the default.
    ''' </summary>
    Public Shadows ReadOnly Property [CardSchedule_CustomerRef_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardSchedule_CustomerRef", result) Then
                result = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Because the display-mode test below calls CardSchedule_CustomerRef, working out visibility
    ''' also reads the card schedule lookup.
    ''' </summary>
    Public Shadows ReadOnly Property [CardSchedule_CustomerRef_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_CustomerRef")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' Both a Nothing and an empty reference count as empty here, because VB
                        ' string comparison equates them.
                        If (CardSchedule_CustomerRef = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linked to column CardTransRef of tblCardSchedule with a maximum length of 100. Like the
    ''' other card schedule columns it is read-only here, with no setter.
    ''' </summary>
    <Core.VSEditor("tblCardSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property [CardSchedule_CardTransRef] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(CardTransRef Value)"
            End If
            Dim result = CardSchedule_CardScheduleLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.CardTransRef
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_CardTransRef_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardSchedule_CardTransRef", result) Then
                result = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_CardTransRef_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_CardTransRef")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        If (CardSchedule_CardTransRef = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 4 matches the column's name, but the getter returns whatever the lookup
    ''' holds without trimming or masking it.
    ''' </summary>
    <Core.VSEditor("tblCardSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property [CardSchedule_Last4Digits] As String
        Get
            ' The design-mode placeholder is longer than the declared MaxLength. Only design-time
            ' layout sees it.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Last4Digits Value)"
            End If
            Dim result = CardSchedule_CardScheduleLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.Last4Digits
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_Last4Digits_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardSchedule_Last4Digits", result) Then
                result = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_Last4Digits_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Last4Digits")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        If (CardSchedule_Last4Digits = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Card type is passed through as raw text; unlike the status field, there is no code-to-text
    ''' map for it.
    ''' </summary>
    <Core.VSEditor("tblCardSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property [CardSchedule_CardType] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(CardType Value)"
            End If
            Dim result = CardSchedule_CardScheduleLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.CardType
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_CardType_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardSchedule_CardType", result) Then
                result = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_CardType_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_CardType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        If (CardSchedule_CardType = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Expires is kept as a string with a maximum length of 5, so it is shown exactly as stored,
    ''' with no date parsing or formatting property.
    ''' </summary>
    <Core.VSEditor("tblCardSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property [CardSchedule_Expires] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Expires Value)"
            End If
            Dim result = CardSchedule_CardScheduleLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.Expires
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [CardSchedule_Expires_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardSchedule_Expires", result) Then
                result = EnsembleViewModel.GetTextString("Expires", "Expires")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same hook-then-empty-value rule as the other card schedule fields, comparing the
    ''' expiry text against "".
    ''' </summary>
    Public Shadows ReadOnly Property [CardSchedule_Expires_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Expires")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        If (CardSchedule_Expires = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region " Look Up objects "

#Region " Properties "

    ''' <summary>
    ''' Holds the cached invoice lookup for InvoiceTransID. The getter returns at once with whatever
    ''' is cached, and starts a background refresh whenever the cache is missing or belongs to
    ''' another invoice.
    ''' </summary>
    Public Property [InvoiceTransID_DLInvoiceLK] As LKDLInvoiceViewModel
        Get
            ' With no InvoiceTransID nothing is loaded, and whatever was cached before is still
            ' returned unchanged.
            If (InvoiceTransID.HasValue) Then
                ' The ID comparison catches a changed InvoiceTransID. For example, with 42 cached
                ' and InvoiceTransID now 57, a reload starts, and this call still returns the
                ' invoice for 42.
                If (m_InvoiceTransID_DLInvoiceLK Is Nothing) OrElse (m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
                    ' The task is not awaited and its result is dropped, so an exception from
                    ' the load never reaches the caller of this getter.
                    Threading.Tasks.Task.Run(
                        Async Function()
                            Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
                        End Function
                    )
                End If
            End If
            ' The caller may get Nothing or the old invoice on this call. Callers see the
            ' refreshed value only when they read the property again after
            ' EnsureInvoiceTransID_DLInvoiceLKLoaded has finished.
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The field is written before the key is synchronised. Assigning Nothing clears the
            ' cache but leaves InvoiceTransID untouched.
            m_InvoiceTransID_DLInvoiceLK = value
            ' Only a non-null invoice pushes its ID back into InvoiceTransID. Clearing the lookup
            ' never clears the foreign key.
            If Not (m_InvoiceTransID_DLInvoiceLK Is Nothing) Then
                ' When InvoiceTransID is Nothing, the lifted <> comparison yields Nothing, which
                ' If treats as not true. The explicit HasValue test is what makes a first
                ' assignment copy the ID across.
                If (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) OrElse (Not InvoiceTransID.HasValue) Then
                    InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                    ' An attached item reports the change on its parent collection, and a detached
                    ' item flags itself. The flag is set only when the ID actually changed, so
                    ' re-assigning the same invoice does not dirty anything.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through InvoiceTransID_DLInvoiceLK, so it can trigger the background load, and it
    ''' returns Nothing until an invoice is cached.
    ''' </summary>
    Public ReadOnly Property [InvoiceTransID_DisplayName] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' TransNo is an Integer, so a missing invoice cannot be told apart from a real invoice
    ''' numbered 0.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property [InvoiceTransID_TransNo] As Integer
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                ' Returning Nothing from an Integer getter yields 0, the type's default value, not
                ' a null.
                Return Nothing
            Else
                Return result.TransNo
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_TransNo_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", result) Then
                result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reading InvoiceTransID_TransNo here goes through the lookup getter, so checking visibility
    ''' can start the background invoice load.
    ''' </summary>
    Public Shadows ReadOnly Property [InvoiceTransID_TransNo_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' A missing invoice gives 0 from the getter above, so in display mode the
                        ' field is hidden both for no invoice and for an invoice whose number is
                        ' 0.
                        If (InvoiceTransID_TransNo = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode CDate parses a fixed date string; at run time the value comes from the
    ''' invoice lookup.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property [InvoiceTransID_TransDate] As DateTime
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                ' For a DateTime this becomes DateTime.MinValue, the first day of year 1, not a
                ' null date.
                Return Nothing
            Else
                Return result.TransDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a hook result the date is shown as day-month-year. For example, the design-mode date
    ''' gives "01-Jan-00" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property [InvoiceTransID_TransDate_Formatted] As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", result) Then
                ' The format uses CurrentUICulture for month names. With no invoice loaded,
                ' DateTime.MinValue formats as "01-Jan-01" in an English UI culture, unless the
                ' visibility rule hides it.
                result = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_TransDate_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", result) Then
                result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_TransDate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' Comparing with Nothing tests for DateTime.MinValue, the value the getter
                        ' returns when no invoice is loaded.
                        If (InvoiceTransID_TransDate = Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor is a non-nullable Guid, so a missing invoice comes back as the default Guid rather
    ''' than a null.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property [InvoiceTransID_Debtor] As Guid
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                ' Nothing converts to the Guid type's default value here.
                Return Nothing
            Else
                Return result.Debtor
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_Debtor_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", result) Then
                result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, the Debtor is never hidden for being empty.
    ''' </summary>
    Public Shadows ReadOnly Property [InvoiceTransID_Debtor_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    ' Both branches return True, so in VisibleModeEmpty the Debtor is shown in
                    ' every view mode whatever its value. Only VisibleFalse or an unlisted hook
                    ' result hides it.
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invoice total as a Decimal. Decimal.One is the design-mode sample, and a missing invoice
    ''' reads as 0.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property [InvoiceTransID_TransValue] As Decimal
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Decimal.One
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                ' Nothing becomes Decimal zero, so an unloaded invoice and a zero-value invoice
                ' look the same to callers.
                Return Nothing
            Else
                Return result.TransValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency formatting is used only when the hook supplies nothing. For example, 1 formats as
    ''' "£1.00" under an en-GB culture.
    ''' </summary>
    Public ReadOnly Property [InvoiceTransID_TransValue_Formatted] As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", result) Then
                ' This overload has no provider argument, so it uses CurrentCulture. The TransDate
                ' formatting above uses CurrentUICulture, so the two can follow different cultures
                ' when those settings differ.
                result = String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_TransValue_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", result) Then
                result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_TransValue_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' Comparing a Decimal with Nothing tests for zero, so a zero-value invoice
                        ' is hidden in display mode just like a missing one.
                        If (InvoiceTransID_TransValue = Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount paid against the invoice, read from the lookup the same way as TransValue, with zero
    ''' when no invoice is loaded.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property [InvoiceTransID_PaidValue] As Decimal
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Decimal.One
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.PaidValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same currency formatting and CurrentCulture rule as the TransValue formatted
    ''' property.
    ''' </summary>
    Public ReadOnly Property [InvoiceTransID_PaidValue_Formatted] As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", result) Then
                ' An unpaid invoice formats as a zero currency amount, for example "£0.00" under
                ' en-GB. The visibility rule below hides it in display mode.
                result = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_PaidValue_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", result) Then
                result = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_PaidValue_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' A PaidValue of 0, meaning nothing paid yet or no invoice loaded, hides
                        ' the field when the view is read-only.
                        If (InvoiceTransID_PaidValue = Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character invoice status code. In design mode "D" is returned so the formatted
    ''' property shows a mapped value.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property [InvoiceTransID_Status] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "D"
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.Status
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the invoice status code to text. For example, "N" becomes "Normal" and the design-mode
    ''' "D" becomes "Disputed".
    ''' </summary>
    Public ReadOnly Property [InvoiceTransID_Status_Formatted] As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", result) Then
                If (InvoiceTransID_Status Is Nothing) Then
                    result = ""
                Else
                    ' Only "D", "N" and "R" have text. The card schedule codes above ("A", "C",
                    ' "E", "H", "P") are not recognised here.
                    Select Case InvoiceTransID_Status
                        Case "D"
                            result = "Disputed"
                        Case "N"
                            result = "Normal"
                        Case "R"
                            result = "Review"
                        ' Unknown or empty codes format as "", matching the card schedule status
                        ' behaviour.
                        Case Else
                            result = ""

                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shares the "Status" text key with CardSchedule_Status_Label, so changing that text changes
    ''' both labels.
    ''' </summary>
    Public Shadows ReadOnly Property [InvoiceTransID_Status_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", result) Then
                result = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_Status_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' Tests the raw code, not the formatted text, so an unmapped code keeps
                        ' the field visible even though it formats as blank.
                        If (InvoiceTransID_Status = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Order number is passed through as raw text with a maximum length of 50, and like the other
    ''' invoice fields it is Nothing when no invoice is cached.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property [InvoiceTransID_OrderNo] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.OrderNo
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_OrderNo_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", result) Then
                result = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_OrderNo_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        If (InvoiceTransID_OrderNo = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text invoice heading of up to 255 characters, read through the same cached lookup and
    ''' hidden in display mode when blank.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property [InvoiceTransID_InvoiceHeading] As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                Return Nothing
            Else
                Return result.InvoiceHeading
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_InvoiceHeading_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", result) Then
                result = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_InvoiceHeading_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        If (InvoiceTransID_InvoiceHeading = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear is a Nullable(Of Guid), so unlike Debtor it can report a genuinely absent
    ''' value.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property [InvoiceTransID_AcademicYear] As System.Nullable(Of Guid)
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                ' For a nullable return type, Nothing gives an instance without a value, not a
                ' default Guid.
                Return Nothing
            Else
                Return result.AcademicYear
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_AcademicYear_Label] As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", result) Then
                result = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public Shadows ReadOnly Property [InvoiceTransID_AcademicYear_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleModeEmpty
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayMode) Then
                        ' Uses HasValue rather than an equality test, so both a missing invoice
                        ' and an invoice with no academic year hide the field in display mode.
                        If Not (InvoiceTransID_AcademicYear.HasValue) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable byte read from the lookup. In design mode the literal 1 is widened to a Byte?
    ''' with that value.
    ''' </summary>
    <Core.VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property [InvoiceTransID_InvoiceType] As System.Nullable(Of Byte)
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Dim result = InvoiceTransID_DLInvoiceLK
            If result Is Nothing Then
                Return Nothing
            Else
                ' Passes on the lookup's nullable value unchanged, so an invoice without a type
                ' and a missing invoice both yield a Byte? with no value.
                Return result.InvoiceType
            End If
        End Get
    End Property

#End Region

#End Region

End Class
