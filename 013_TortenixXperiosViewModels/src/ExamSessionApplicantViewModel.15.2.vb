' Exposes read-only fields from two linked records on the exam session applicant: a discount code,
' read through DiscountCodeID_DiscountCodeLK, and an invoice, read through
' InvoiceTransID_DLInvoiceLK. The invoice item is cached in m_InvoiceTransID_DLInvoiceLK and
' reloaded in the background whenever its ID no longer matches InvoiceTransID. Most fields come
' with a _Label and a _Visible companion, and some also with a _Formatted one. User code can
' override labels, formats and visibility through UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility before the defaults apply. In design mode every value property returns a
' fixed placeholder, so the lookups are never touched.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports TortenixCoreViewModels = Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamSessionApplicantViewModel

#Region "DiscountCodeID:LKDiscountCode"
    '-----------------------------------------------------------------------------
    '---
    '--- DiscountCodeID Properties
    '---
    '-----------------------------------------------------------------------------

#Region "DiscountCodeID_NoOfUses Properties"



#End Region

#Region "DiscountCodeID_NoUsed Properties"





#End Region

#Region "DiscountCodeID_Email Properties"





#End Region

#Region "DiscountCodeID_ServiceType Properties"





#End Region

#Region "DiscountCodeID_ActivitySection Properties"



    ''' <summary>
    ''' Visibility follows one pattern throughout this class part. Hidden and Visible from user code
    ''' win outright. On Auto, the Detailed view hides a field whose value is empty, and every other
    ''' view mode shows it. For example, Auto in Detailed view with no activity section gives False,
    ''' while the same state in any other view gives True.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            ' The key passed to the check is the property's own name, so renaming a property also
            ' means changing this string.
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        If DiscountCodeID_ActivitySection Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This line is reached only when the check returns a value other than the three cases
            ' handled above, and such a value hides the field.
            Return False
        End Get
    End Property


#End Region

#Region "DiscountCodeID_ActivityLevel Properties"

    ''' <summary>
    ''' The discount code Guid fields are nullable, so a missing discount code and an unset column
    ''' both read as Nothing rather than as an empty Guid.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            ' The design-mode placeholder is not Nothing, so under Auto the companion _Visible
            ' property shows the field in the designer.
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The lookup is read once into a local, so the null test and the member read below use
            ' the same item.
            Dim lItem = DiscountCodeID_DiscountCodeLK
            If lItem Is Nothing Then
                Return Nothing
            End If
            Return lItem.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills Result by reference and returns True when user code supplies the
    ''' label. Otherwise the language string is looked up by the column key, with the English text
    ''' passed as the second argument.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivityLevel", Result) Then
                Result = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' On Auto in Detailed view, the field is hidden both when no discount code is linked and when
    ''' the code has no activity level, because both cases give Nothing.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        ' This test is on the nullable Guid, so only Nothing counts as empty here.
                        ' Any non-null Guid shows the field.
                        If DiscountCodeID_ActivityLevel Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "DiscountCodeID_Audition Properties"

    ''' <summary>
    ''' Follows the same pattern as ActivityLevel: a placeholder in design mode, Nothing without a
    ''' discount code, and otherwise the lookup's Audition value.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lItem = DiscountCodeID_DiscountCodeLK
            If lItem Is Nothing Then
                Return Nothing
            End If
            ' The value is passed through unchanged, so a null Audition on the discount code also
            ' reads as Nothing.
            Return lItem.Audition
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim Result As String = ""
            ' The key is "DiscountCodeID_Audition", the property's full name, while the language
            ' fallback key is only the column name "Audition".
            If Not UserGetLabelDsc("DiscountCodeID_Audition", Result) Then
                Result = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        ' Both an unlinked discount code and a null Audition column hide the field
                        ' in the Detailed view under Auto.
                        If DiscountCodeID_Audition Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "DiscountCodeID_ExamSession Properties"

    ''' <summary>
    ''' Reads the discount code's ExamSession Guid. It is Nothing when no discount code is linked.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lItem = DiscountCodeID_DiscountCodeLK
            If lItem Is Nothing Then
                Return Nothing
            End If
            ' No check is made that this value matches the applicant's own exam session; the
            ' lookup's value is returned as it stands.
            Return lItem.ExamSession
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ExamSession", Result) Then
                ' The default label text differs from the key here ("Exam Session" against
                ' "ExamSession"), so the spacing comes from the second argument.
                Result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        If DiscountCodeID_ExamSession Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "DiscountCodeID_EventID Properties"

    ''' <summary>
    ''' Reads EventID from the discount code lookup, using the same null handling as the other Guid
    ''' fields in this region.
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lItem = DiscountCodeID_DiscountCodeLK
            If lItem Is Nothing Then
                Return Nothing
            End If
            Return lItem.EventID
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_EventID", Result) Then
                ' The default text "Event ID" is used only when user code supplies no label and
                ' the language lookup supplies its default.
                Result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        If DiscountCodeID_EventID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "DiscountCodeID_Archive Properties"

    ''' <summary>
    ''' Unlike the Guid fields, Archive is a plain Boolean. Both design mode and a missing discount
    ''' code therefore read as False, and neither can be told apart from a code that is simply not
    ''' archived.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lItem = DiscountCodeID_DiscountCodeLK
            If lItem Is Nothing Then
                ' Nothing converts to False here, so a missing discount code reads as not
                ' archived.
                Return Nothing
            End If
            ' This line is reached only with a linked discount code, so here the item's own
            ' Archive flag decides the value.
            Return lItem.Archive
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            ' Only user code can hide Archive. Without a Hidden result, the field is shown in
            ' every view mode.
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' A Boolean has no empty value to test, so on Auto the field is shown in every
                    ' view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detailed
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#End Region



    ''' <summary>
    ''' Invoice item behind InvoiceTransID. Setting it keeps InvoiceTransID in step with the item's
    ''' ID.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' InvoiceTransID is nullable. The getter's behaviour splits on whether an invoice is
            ' linked at all.
            If InvoiceTransID IsNot Nothing Then
                ' A reload is needed only when nothing is cached or the cached item belongs to a
                ' different invoice than InvoiceTransID.
                If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
                    ' Fire-and-forget: the getter returns the current cached item at once without
                    ' waiting, so callers can see the previous invoice's values until the refresh
                    ' finishes. Every InvoiceTransID_* property reads through this getter, and
                    ' each read made while the IDs differ starts another refresh.
                    Task.Run(
                    Async Function() As Task
                        ' The getter does not wait for the load to finish and does not look at its
                        ' outcome. Any update to the cached item happens inside
                        ' EnsureInvoiceTransID_DLInvoiceLKLoadedAsync.
                        Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
                    End Function)
                End If
            Else
                ' With no linked invoice the cache is dropped, so every InvoiceTransID_* property
                ' falls back to its empty value.
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If
            ' The returned value may be Nothing or a previous invoice's item while a load is
            ' pending. Callers treat Nothing as "no invoice".
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The item is stored before the ID is synced, so the following getter reads see a
            ' cached item whose ID already matches and start no reload.
            m_InvoiceTransID_DLInvoiceLK = value
            ' Assigning Nothing only clears the cache; InvoiceTransID and the modified flags stay
            ' as they are.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing with a null InvoiceTransID does
                ' not give True, so without it a first assignment would not copy the ID.
                ' Re-assigning an item with the same ID leaves the modified flags alone.
                If InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse InvoiceTransID Is Nothing Then
                    ' After this line, InvoiceTransID equals the item's ID, which is the condition
                    ' under which the getter reuses the cache.
                    InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                    ' When attached, the change is recorded on the owning collection rather than
                    ' on this item.
                    If Attached Then
                        ' Exactly one of the two modified flags is set per change, chosen by
                        ' Attached at the time of assignment.
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' In design mode the result is the literal "(DisplayName)". Outside design mode it is Nothing
    ''' until an invoice item is cached.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' Reads through the property rather than the field, so this read can start the
            ' background reload.
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                ' This returns a null String, not an empty one, when no invoice is available,
                ' including while a first load is still pending.
                Return Nothing
            End If
            Return lItem.DisplayName
        End Get
    End Property

#Region "InvoiceTransID Properties"

#Region "InvoiceTransID_TransNo Properties"

    ''' <summary>
    ''' TransNo is a non-nullable Integer, so a missing invoice reads as 0.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' The design placeholder of 1 is non-zero, so under Auto the field stays visible
                ' in the designer.
                Return 1
            End If
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                ' Nothing converts to 0 for an Integer, which is the value the visibility check
                ' below treats as empty.
                Return Nothing
            End If
            Return lItem.TransNo
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        ' The zero test covers two cases: a missing or still-loading invoice, and
                        ' an invoice whose real transaction number is 0. Both hide the field in
                        ' the Detailed view.
                        If InvoiceTransID_TransNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "InvoiceTransID_TransDate Properties"

    ''' <summary>
    ''' TransDate is a non-nullable Date, so "no invoice" is represented by Date.MinValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' The string is converted to a Date at run time by Visual Basic's culture-aware
                ' conversion.
                Return "01-Jan-2000"
            End If
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                ' Nothing converts to Date.MinValue here, not to a null date.
                Return Nothing
            End If
            ' While a reload is pending, this can be the previous invoice's date.
            Return lItem.TransDate
        End Get
    End Property

    ''' <summary>
    ''' The formatted text comes from the same TransDate read, so with no invoice it formats
    ''' Date.MinValue rather than returning an empty string.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-supplied format takes precedence over the default below.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", Result) Then
                ' Uses the UI culture: two-digit day, abbreviated month name in that culture,
                ' two-digit year. The amounts below use the current culture instead, which can
                ' differ from the UI culture.
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            ' A user-supplied format is returned exactly as UserGetFormattedValue placed it in
            ' Result.
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        ' Comparing a Date with Nothing tests for Date.MinValue, which is also
                        ' what TransDate returns when no invoice is linked, so a missing invoice
                        ' hides the field.
                        If InvoiceTransID_TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "InvoiceTransID_Debtor Properties"

    ''' <summary>
    ''' Debtor is a non-nullable Guid taken from the invoice, unlike the nullable Guids read from
    ''' the discount code.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                ' Debtor is a non-nullable Guid, so with no invoice it reads as Guid.Empty rather
                ' than null.
                Return Nothing
            End If
            ' The item's Debtor is returned as stored. This getter performs no lookup of the
            ' debtor record itself.
            Return lItem.Debtor
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", Result) Then
                ' The label fallback follows the same key-then-default pattern as the other
                ' invoice fields.
                Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' There is no empty test for Debtor, so on Auto it is always shown, even when
                    ' no invoice is linked.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detailed
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "InvoiceTransID_TransValue Properties"

    ''' <summary>
    ''' TransValue is a Decimal. The design placeholder is 1, and a missing invoice reads as 0.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                ' Nothing converts to 0D here, so a missing invoice and a zero-value invoice look
                ' the same to every caller.
                Return Nothing
            End If
            Return lItem.TransValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", Result) Then
                ' "c" formats with the current culture's currency symbol and decimals, e.g. 1234.5
                ' gives "$1,234.50" under en-US.
                Result = String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
            ' When no invoice is linked, the result is zero in currency format rather than an
            ' empty string, e.g. "$0.00" under en-US.
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", Result) Then
                ' The language key is the bare column name, shared with any other view model that
                ' looks up "TransValue".
                Result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        ' A genuine zero amount is hidden in the Detailed view, just like a
                        ' missing invoice.
                        If InvoiceTransID_TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "InvoiceTransID_PaidValue Properties"

    ''' <summary>
    ''' PaidValue follows the TransValue pattern: 1 in design mode, 0 with no invoice, and otherwise
    ''' the invoice's stored amount.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                Return Nothing
            End If
            Return lItem.PaidValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", Result) Then
                ' Formatted with the current culture's currency pattern, the same as TransValue,
                ' so the two amounts always share symbol and decimals unless user code overrides
                ' one of them.
                Result = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detailed Then
                        ' An invoice with nothing paid yet has PaidValue 0, so under Auto its paid
                        ' amount is hidden in the Detailed view while TransValue may still show.
                        If InvoiceTransID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "InvoiceTransID_Status Properties"

    ''' <summary>
    ''' Single-character status code.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' The design placeholder "D" fits the one-character limit declared in the attribute.
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return "D"
            End If
            Dim lItem = InvoiceTransID_DLInvoiceLK
            If lItem Is Nothing Then
                ' With no invoice this is a null String, not an empty one, so callers comparing
                ' against a status letter get no match.
                Return Nothing
            End If
            ' The value is returned as stored. The one-character MaxLength in the attribute is not
            ' enforced by this getter.
            Return lItem.Status
        End Get
    End Property


#End Region

#End Region


End Class
