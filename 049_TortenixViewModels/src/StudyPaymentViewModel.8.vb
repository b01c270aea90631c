' Exposes columns of the linked card-transaction and card-schedule records as read-only,
' display-ready properties of the study payment view model. Each column comes as a group: a value
' getter that reads through a lookup view model, a _Label getter, a _Visible getter, and for
' money, date and coded values a _Formatted getter. Labels, formatting and visibility each ask a
' user-code hook first and fall back to built-in text, format or rules only when the hook
' declines. The schedule lookup is cached in a field, and the cache is refreshed by a background
' load whenever the CardSchedule key no longer matches it.
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Partial Public Class StudyPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "LK to CardTransaction"

    ''' <summary>
    ''' Three-way visibility rule shared by every _Visible property: the user hook for the column
    ''' key can force Hide or Show. Determine applies the built-in rule, which in Report view hides
    ''' a column with no value and otherwise shows it.
    ''' </summary>
    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            ' The key passed here is the column's property name. It must match the key used by the
            ' label and formatting hooks so one user setting covers the whole column group.
            Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_AuthorisationCode
                        ' VB's string = operator treats Nothing as equal to "". A missing
                        ' transaction lookup, which makes the value getter return Nothing,
                        ' therefore hides the column in a report just like an empty code does.
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            ' Reached only if the hook returns a value outside the three handled members. The
            ' column is then hidden rather than shown.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads straight through the transaction lookup on each call. The value is not cached here, so
    ''' it follows whatever lookup instance is current at the time of the read.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", maxlength:=50)>
    Public ReadOnly Property CardTransaction_SecurityKey As String
        Get
            ' In the designer, a fixed placeholder is returned so layouts can be previewed without
            ' touching the lookup or any data.
            If Bootstrapper.isDesignMode Then Return "(SecurityKey Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            ' When there is no linked transaction, or it is not loaded yet, Nothing is returned
            ' instead of throwing. Callers and the _Visible rule treat that as an empty value.
            If oLK Is Nothing Then Return Nothing
            Return oLK.SecurityKey
        End Get
    End Property

    ''' <summary>
    ''' The user hook's label text is kept only when the hook reports True. Otherwise the text
    ''' service is asked for the short key, with the literal English caption as the default.
    ''' </summary>
    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_SecurityKey", strLabel) Then
                ' The text key is the bare column name, not the prefixed property name. Both
                ' lookups share one text entry for Status, so a CardSchedule status column gets
                ' the same fallback label.
                strLabel = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_SecurityKey
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same read-through pattern as the other transaction columns. A hook-specific label or
    ''' visibility for this column must use the "CardTransaction_CustomerRef" key.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", maxlength:=50)>
    Public ReadOnly Property CardTransaction_CustomerRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CustomerRef Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.CustomerRef
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_CustomerRef", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_CustomerRef
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps this column at 4 characters. Values come from the lookup
    ''' unchanged, so the getter does no trimming or masking of its own.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", maxlength:=4)>
    Public ReadOnly Property CardTransaction_Last4Digits As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.Last4Digits
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_Last4Digits", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' For this column, Determine in Report view hides both Nothing and "", which covers a missing
    ''' lookup and a stored empty string.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_Last4Digits
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The card type is passed through as stored text. Nothing here maps it to a display name,
    ''' unlike the schedule status further down.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", maxlength:=50)>
    Public ReadOnly Property CardTransaction_CardType As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardType Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.CardType
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_CardType", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_CardType
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Kept as a string of up to 5 characters rather than a Date, so it gets no _Formatted property
    ''' and no date parsing.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", maxlength:=5)>
    Public ReadOnly Property CardTransaction_Expires As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Expires Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.Expires
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_Expires", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Expires", "Expires")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Expires")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_Expires
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A single-character code shown raw. Only the schedule status below has a code-to-text
    ''' mapping.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", maxlength:=1)>
    Public ReadOnly Property CardTransaction_Status As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Status Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.Status
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_Status", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_Status
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The longest transaction text column, at 250 characters. It follows the same
    ''' Nothing-on-missing-lookup and hide-when-empty-in-report rules.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", maxlength:=250)>
    Public ReadOnly Property CardTransaction_StatusDetail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StatusDetail Value)"
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.StatusDetail
        End Get
    End Property

    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_StatusDetail", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardTransaction_StatusDetail
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Value-typed column: the design-mode placeholder is 1, so the column stays visible in
    ''' designer previews of Report view.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public ReadOnly Property CardTransaction_TransType As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim oLK = CardTransaction_CardTransactionLK
            ' Return Nothing in an Integer property yields 0. A missing lookup is therefore
            ' indistinguishable from a stored TransType of 0.
            If oLK Is Nothing Then Return Nothing
            Return oLK.TransType
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransType_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransType", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("TransType", "Trans Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim ivalue = CardTransaction_TransType
                        ' Zero counts as empty here. With no lookup the getter returns 0, so
                        ' Report view hides the column; a real stored 0 is hidden the same way.
                        If ivalue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same numeric pattern as TransType: a missing lookup reads as 0, and the column is hidden in
    ''' reports whenever it is 0.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public ReadOnly Property CardTransaction_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim oLK = CardTransaction_CardTransactionLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.TransNo
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransNo_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransNo", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim ivalue = CardTransaction_TransNo
                        If ivalue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so a missing lookup and a transaction without a parent both come back as
    ''' Nothing rather than a default value.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oLK = CardTransaction_CardTransactionLK
            ' Because the return type is Guid?, Nothing here is a real null. This is what the Is
            ' Nothing test in the _Visible property relies on.
            If oLK Is Nothing Then Return Nothing
            Return oLK.ParentCardTransaction
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_ParentCardTransaction", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        ' Nullable check instead of the string or zero tests used elsewhere. In
                        ' Report view the column disappears when there is no lookup or the parent
                        ' reference is empty.
                        If CardTransaction_ParentCardTransaction Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim oLK = CardTransaction_CardTransactionLK
            ' Return Nothing in a Decimal property yields 0D. A missing lookup therefore shows as
            ' a zero refund in both the raw and the formatted value.
            If oLK Is Nothing Then Return Nothing
            Return oLK.RefundedValue
        End Get
    End Property

    ''' <summary>
    ''' The user formatting hook wins when it returns True. Otherwise the value is rendered as
    ''' currency under the current culture: 1234.5 under en-US becomes "$1,234.50", and a missing
    ''' lookup becomes "$0.00".
    ''' </summary>
    Public ReadOnly Property CardTransaction_RefundedValue_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CardTransaction_RefundedValue", strValue) Then
                strValue = String.Format("{0:c}", CardTransaction_RefundedValue)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardTransaction_RefundedValue", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        ' Compares the raw Decimal, not the formatted text. Only an exact 0 hides
                        ' the column, so a refund of 0.001 still shows even if it formats as zero
                        ' currency.
                        Dim dvalue = CardTransaction_RefundedValue
                        If dvalue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "LK to CardSchedule"
    ''' <summary>
    ''' Cached lookup for the CardSchedule key. Every CardSchedule_ value property reads through
    ''' this getter, so the first read after the key changes starts the refresh.
    ''' </summary>
    Public Property CardSchedule_CardScheduleLK As LKCardScheduleViewModel
        Get
            If CardSchedule IsNot Nothing Then
                ' A refresh is needed when nothing is cached or the cached lookup's ID differs
                ' from the current key, for example after the key moves from schedule X to
                ' schedule Y.
                If m_CardSchedule_CardScheduleLK Is Nothing OrElse m_CardSchedule_CardScheduleLK.ID <> CardSchedule Then
                    ' Started on a background task and not awaited, so this getter never blocks.
                    ' Any refresh happens after this read returns.
                    Task.Run(Function() EnsureCardSchedule_CardScheduleLKLoaded())
                End If
            End If
            ' Returns whatever is cached at this moment. That can be Nothing, or the lookup for
            ' the previous key, while the background load is still running.
            Return m_CardSchedule_CardScheduleLK
        End Get
        Set(value As LKCardScheduleViewModel)
            m_CardSchedule_CardScheduleLK = value
            ' Only a non-null lookup whose ID differs from the key is copied back. Assigning
            ' Nothing clears the cache but leaves the CardSchedule key unchanged, and re-assigning
            ' the lookup for the same key marks nothing as modified.
            If m_CardSchedule_CardScheduleLK IsNot Nothing AndAlso (CardSchedule Is Nothing OrElse m_CardSchedule_CardScheduleLK.ID <> CardSchedule) Then
                ' Copy key to entity
                CardSchedule = m_CardSchedule_CardScheduleLK.ID
                ' Explicitly set the parent collection to modified
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The display text of the linked schedule. It is Nothing until the lookup is available, like
    ''' the other schedule values.
    ''' </summary>
    Public ReadOnly Property CardSchedule_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim oLK = CardSchedule_CardScheduleLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid: when the lookup is missing, Return Nothing gives the type's default
    ''' value, not a null, so callers cannot test this property with Is Nothing.
    ''' </summary>
    <VSEditor("tblCardSchedule", "InvoiceTransID")>
    Public ReadOnly Property CardSchedule_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oLK = CardSchedule_CardScheduleLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property CardSchedule_InvoiceTransID_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardSchedule_InvoiceTransID", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Determine this property returns True in every view mode. Only the user hook's Hide
    ''' removes this column, even in reports.
    ''' </summary>
    Public ReadOnly Property CardSchedule_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal read-through. A missing or still-loading lookup reads as 0, which the _Visible rule
    ''' then hides in Report view.
    ''' </summary>
    <VSEditor("tblCardSchedule", "TotalDue")>
    Public ReadOnly Property CardSchedule_TotalDue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim oLK = CardSchedule_CardScheduleLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.TotalDue
        End Get
    End Property

    ''' <summary>
    ''' Same currency fallback as RefundedValue. While the background load is pending, this shows
    ''' zero currency rather than a blank.
    ''' </summary>
    Public ReadOnly Property CardSchedule_TotalDue_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CardSchedule_TotalDue", strValue) Then
                strValue = String.Format("{0:c}", CardSchedule_TotalDue)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardSchedule_TotalDue", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("TotalDue", "Total Due")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_TotalDue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim dvalue = CardSchedule_TotalDue
                        If dvalue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date read-through, with a fixed placeholder date when running in the designer.
    ''' </summary>
    <VSEditor("tblCardSchedule", "DueBy")>
    Public ReadOnly Property CardSchedule_DueBy As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim oLK = CardSchedule_CardScheduleLK
            ' Return Nothing in a Date property yields the default Date value, the first day of
            ' year 1 at midnight. The _Visible test below checks for exactly that value.
            If oLK Is Nothing Then Return Nothing
            Return oLK.DueBy
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CardSchedule_DueBy", strValue) Then
                ' Formats with the UI culture rather than the current culture, giving a two-digit
                ' day, the culture's abbreviated month name and a two-digit year, joined by
                ' hyphens.
                strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardSchedule_DueBy)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardSchedule_DueBy", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("DueBy", "Due By")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_DueBy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim dvalue = CardSchedule_DueBy
                        ' Comparing a Date with Nothing compares it with the default Date. Report
                        ' view therefore hides the column when there is no lookup or the stored
                        ' date is that default.
                        If dvalue = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text schedule notes of up to 255 characters. They follow the same Nothing/empty hiding
    ''' rule as the transaction strings.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Notes", maxlength:=255)>
    Public ReadOnly Property CardSchedule_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            Dim oLK = CardSchedule_CardScheduleLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.Notes
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Notes_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardSchedule_Notes", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardSchedule_Notes
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, like InvoiceTransID. A missing lookup returns the default Guid instead of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Debtor")>
    Public ReadOnly Property CardSchedule_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim oLK = CardSchedule_CardScheduleLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.Debtor
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Debtor_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardSchedule_Debtor", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Like InvoiceTransID, this column is never hidden by the Determine rule. Only the user hook
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The design-mode placeholder is a real status code, so the _Formatted property shows the
    ''' mapped text "Active" in the designer instead of a blank.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Status", maxlength:=1)>
    Public ReadOnly Property CardSchedule_Status As String
        Get
            If Bootstrapper.isDesignMode Then Return "A"
            Dim oLK = CardSchedule_CardScheduleLK
            If oLK Is Nothing Then Return Nothing
            Return oLK.Status
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter schedule code into display text, unless the user formatting hook
    ''' supplies its own.
    ''' </summary>
    Public ReadOnly Property CardSchedule_Status_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CardSchedule_Status", strValue) Then
                ' A Nothing status, from a missing or still-loading lookup, formats as "" without
                ' reaching the Select.
                If CardSchedule_Status Is Nothing Then
                    strValue = ""
                Else
                    Select Case CardSchedule_Status
                        Case "A"
                            strValue = "Active"
                        Case "C"
                            strValue = "Cancelled"
                        Case "E"
                            strValue = "End of SChedule"
                        Case "H"
                            strValue = "Hold"
                        Case "P"
                            strValue = "Processing"
                        ' Codes outside the five handled letters, including lower-case letters
                        ' since the match is case-sensitive, format as "".
                        Case Else
                            strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Status_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("CardSchedule_Status", strLabel) Then
                strLabel = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not the formatted text. In a report, an unmapped code such as "X" keeps
    ''' the column visible even though its formatted value is "".
    ''' </summary>
    Public ReadOnly Property CardSchedule_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule_Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Determine
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Report Then
                        Dim strValue = CardSchedule_Status
                        If strValue = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property


#End Region

End Class
