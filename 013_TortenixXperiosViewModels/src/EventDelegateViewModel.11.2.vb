' Exposes an event delegate's booker and debtor details as read-only view-model properties for
' binding. Most values come with _Label and _Visible companions, and coded values also have a
' _Formatted one. Booker values are read through Booker_ContactLK. Debtor values are read through
' Debtor_DebtorLK, which caches a looked-up debtor matched to the Debtor ID and starts a
' background load when that cache is empty or belongs to another ID. Labels, visibility and
' formatting first ask a user-code hook and use the built-in default only when the hook returns
' False. In design mode the value getters return placeholders, so a form can be laid out without
' data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel

#Region "Booker Properties"

#Region "PupilArchive"

    ''' <summary>
    ''' Archive flags come from the booking contact. They read as False when the contact is missing.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property Booker_PupilArchive As Boolean
        Get
            ' The design-mode check comes before Booker_ContactLK is touched, so the designer
            ' never evaluates the contact lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional read gives a Boolean? value, and If(..., False) turns Nothing
            ' into False so the property stays a plain Boolean for binding.
            Return If(Booker_ContactLK?.PupilArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' A user-code label wins. Otherwise the language resource keyed "PupilArchive" is used, with
    ''' "Pupil Archive" passed as the fallback text.
    ''' </summary>
    Public ReadOnly Property Booker_PupilArchive_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc returns True, label is returned as it stands after the call and
            ' the language lookup is skipped entirely.
            If Not UserGetLabelDsc("Booker_PupilArchive", label) Then
                label = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility has three ways to resolve. The user-code check can force Hidden or Visible, and
    ''' Default applies the built-in rule, which for this flag shows it in every view mode. Any
    ''' other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Booker_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim currentViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "RepairerArchive"

    ''' <summary>
    ''' The repairer-archive flag follows the same shape as the pupil one. It is read from the
    ''' booking contact and reads False in design mode or when there is no contact.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property Booker_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Booker_ContactLK?.RepairerArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' This uses the same override-then-language order as the other labels, keyed
    ''' "Booker_RepairerArchive" for the hook and "RepairerArchive" for the resource.
    ''' </summary>
    Public ReadOnly Property Booker_RepairerArchive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_RepairerArchive", label) Then
                label = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Default always shows this flag, whatever the view mode. Only an explicit Hidden or an
    ''' unexpected enum value hides it.
    ''' </summary>
    Public ReadOnly Property Booker_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim currentViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "CustomerArchive"

    ''' <summary>
    ''' The customer-archive flag is taken from the booking contact, and Nothing from a missing
    ''' contact collapses to False.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property Booker_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Booker_ContactLK?.CustomerArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' The hook key and the resource key differ: the hook gets the prefixed
    ''' "Booker_CustomerArchive", the resource lookup the bare "CustomerArchive".
    ''' </summary>
    Public ReadOnly Property Booker_CustomerArchive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_CustomerArchive", label) Then
                label = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The rule here is identical to the other archive flags: the flag is visible unless user code
    ''' says Hidden.
    ''' </summary>
    Public ReadOnly Property Booker_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim currentViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AccountNo"

    ''' <summary>
    ''' MaxLength 30 is carried as editor metadata. The value is passed through from the contact as
    ''' is and is Nothing when no contact is loaded.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Booker_AccountNo As String
        Get
            ' The design-time placeholder is a readable non-empty string, so the Editing-mode
            ' visibility rule below keeps the field shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return Booker_ContactLK?.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' If the hook declines, the label is the "AccountNo" resource with "Account No" as fallback.
    ''' The same resource key is shared with the debtor account number label.
    ''' </summary>
    Public ReadOnly Property Booker_AccountNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_AccountNo", label) Then
                label = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the archive flags, Default here depends on the value as well as the view mode.
    ''' </summary>
    Public ReadOnly Property Booker_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In Editing mode an empty account number is hidden. VB string equality treats
                    ' Nothing as equal to "", so a missing contact hides it too. In any other view
                    ' mode Default shows the field even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Booker_AccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "CustomerNo"

    ''' <summary>
    ''' The customer number is an Integer, so the missing-contact case has to be folded into a
    ''' number rather than Nothing.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property Booker_CustomerNo As Integer
        Get
            ' Design mode returns 1, which is non-zero and so stays visible in Editing mode. The
            ' runtime value for a missing contact is 0.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If(..., 0) turns the Integer? from the null-conditional into 0 when Booker_ContactLK
            ' is Nothing.
            Return If(Booker_ContactLK?.CustomerNo, 0)
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Booker_CustomerNo", label) Then
                ' The fallback label text is "Customer No", and it is used only when the user-code
                ' hook returns False.
                label = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Booker_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Zero counts as no value. With no contact the getter yields 0, so in Editing
                    ' mode the field is hidden, and a real customer number of 0 is hidden as well.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Booker_CustomerNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Debtor Properties"

#Region "Debtor_DebtorLK"

    ''' <summary>
    ''' This is the cached debtor lookup backing Debtor_DebtorLK. It is meaningful only while its ID
    ''' equals Debtor, and the getter clears it when Debtor is Nothing.
    ''' </summary>
    Private m_Debtor_DebtorLK As LKDebtorViewModel


    ''' <summary>
    ''' Gives a non-blocking lookup of the debtor record for the current Debtor ID. Every Debtor_*
    ''' value property reads through this getter, so reading any of them can start a load.
    ''' </summary>
    <VSEditor("tblDebtor", "Debtor")>
    Public Overloads Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' With no Debtor ID the cache is cleared and Nothing is returned. A stale record is
            ' therefore never kept across a cleared ID.
            If Me.Debtor Is Nothing Then
                m_Debtor_DebtorLK = Nothing
                Return m_Debtor_DebtorLK
            End If
            ' A load starts when nothing is cached or the cached record has another ID, for
            ' example cache ID 12 while Debtor is 15. Task.Run starts
            ' EnsureDebtor_DebtorLKLoadedAsync without waiting for it. This call therefore returns
            ' the current cache (Nothing or the old record). Each read made while the IDs still
            ' differ starts another Task.Run.
            If (m_Debtor_DebtorLK Is Nothing) OrElse (m_Debtor_DebtorLK.ID <> Me.Debtor) Then
                Task.Run(Function() EnsureDebtor_DebtorLKLoadedAsync())
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' The cache is replaced first. Assigning Nothing only clears the cache and leaves
            ' Debtor unchanged.
            m_Debtor_DebtorLK = value
            If Not m_Debtor_DebtorLK Is Nothing Then
                ' When Debtor is Nothing, a lifted <> comparison yields Nothing rather than True.
                ' The explicit Is Nothing test is therefore what makes the first assignment write
                ' the ID.
                If (Me.Debtor <> m_Debtor_DebtorLK.ID) OrElse (Me.Debtor Is Nothing) Then
                    Me.Debtor = m_Debtor_DebtorLK.ID
                    ' A real ID change is recorded on the parent collection when attached,
                    ' otherwise on this view model. Assigning a record whose ID already equals
                    ' Debtor marks nothing as modified.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "DisplayName"

    ''' <summary>
    ''' The display name comes from the cached lookup, so it reads Nothing while Debtor is unset or
    ''' its record is still loading.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property

#End Region

#Region "AccountNo"

    ''' <summary>
    ''' The debtor account number is read from the debtor lookup rather than the booking contact. It
    ''' has the same 30-character editor limit as the booker account number.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' The resource key "AccountNo" is shared with Booker_AccountNo_Label, so only the hook key
    ''' tells the two labels apart.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", label) Then
                label = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Editing mode the field hides while the debtor is unset or still loading, because the
    ''' value is then Nothing and compares equal to "".
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Debtor_AccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorStatus"

    ''' <summary>
    ''' The debtor status is a single-character code. Its display text comes from
    ''' Debtor_DebtorStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' Design mode returns "C", which the formatted property shows as "Closed".
            If Bootstrapper.IsDesignMode Then Return "C"
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    ''' <summary>
    ''' The built-in mapping is C to Closed, H to Held and N to Normal. Nothing and any other code
    ''' produce "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", formatted) Then
                ' Nothing is handled before the Select so that an unloaded debtor yields ""
                ' explicitly rather than through Case Else.
                If Debtor_DebtorStatus Is Nothing Then
                    formatted = ""
                Else
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            formatted = "Closed"
                        Case "H"
                            formatted = "Held"
                        Case "N"
                            formatted = "Normal"
                        Case Else
                            formatted = ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label resource is "DebtorStatus", with "Debtor Status" as the fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", label) Then
                label = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The field-level rule has the same shape as the other value fields: in Editing mode it is
    ''' hidden when the code is empty or the debtor is not loaded.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Debtor_DebtorStatus = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Closed choice. Default shows it in every view mode without
    ''' looking at the current status value.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the Held choice, and it uses the same value-independent rule as Closed.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Normal choice is shown by Default and hidden only when user code returns Hidden or an
    ''' unexpected enum value.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtAllowanceDate"

    ''' <summary>
    ''' A nullable Date. It is Nothing both when the debtor record has no date and when no record is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property

    ''' <summary>
    ''' A user-code formatted value wins. Otherwise the date is rendered, and an absent date leaves
    ''' "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", formatted) Then
                ' The dd-MMM-yy format gives a two-digit day, the abbreviated month name and a
                ' two-digit year, so day 7 prints as "07". CurrentUICulture is used, not
                ' CurrentCulture, so month names follow the display language.
                If Debtor_DebtAllowanceDate.HasValue Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The fallback label text is "Debt Allowance Date".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", label) Then
                label = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        ' This field uses Is Nothing rather than = "" because the value is a
                        ' Date?, and a missing date hides the field in Editing mode.
                        If Debtor_DebtAllowanceDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtAllowanceNotes"

    ''' <summary>
    ''' The notes may be up to 4000 characters according to the editor metadata, and they are passed
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    ''' <summary>
    ''' The label resource is "DebtAllowanceNotes", with "Debt Allowance Notes" as the fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", label) Then
                label = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Empty or missing notes are hidden only in Editing mode and shown in every other mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Debtor_DebtAllowanceNotes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "InstallmentOption"

    ''' <summary>
    ''' The installment option is a single-character code, and its display text comes from the
    ''' formatted property.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' Design mode returns "A", which formats as "On Application Or Offer".
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property

    ''' <summary>
    ''' The user-code formatting hook runs first, and the built-in code mapping is used only if it
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Debtor_InstallmentOption", formatted) Then
                If Debtor_InstallmentOption Is Nothing Then
                    formatted = ""
                Else
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            formatted = "On Application Or Offer"
                        Case "I"
                            formatted = "On Invoice"
                        Case "M"
                            formatted = "Monthly Installments"
                        Case "T"
                            formatted = "Termly Installments"
                        Case Else
                            formatted = ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label resource is "InstallmentOption", with "Installment Option" as the fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_InstallmentOption", label) Then
                label = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Editing mode the option is hidden when it is empty or the debtor is not yet loaded.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Debtor_InstallmentOption = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-choice visibility for code A. Default shows it regardless of view mode or the current
    ''' value.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for code I, using the same rule as the other choices.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for code M. Only an explicit Hidden or an unexpected enum value hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for code T, using the same rule as the other choices.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDSortCode"

    ''' <summary>
    ''' The direct-debit sort code is limited to 8 characters by the editor metadata and is read
    ''' from the debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", label) Then
                ' The fallback text is the literal "DDSort Code", used when neither the hook nor
                ' the language resource supplies a label.
                label = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Editing mode an empty or missing sort code is hidden. In any other mode it is shown.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Debtor_DDSortCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDAccountNo"

    ''' <summary>
    ''' The direct-debit account number is also limited to 8 characters by the editor metadata.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", label) Then
                ' The fallback label text is the literal "DDAccount No".
                label = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The same Editing-mode rule applies: a Nothing value compares equal to "" and hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Then
                        If Debtor_DDAccountNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DDAccountName"

    ''' <summary>
    ''' The direct-debit account name, up to 60 characters by the editor metadata, is read from the
    ''' debtor lookup. It is Nothing while the debtor is unset or still loading.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property


#End Region

#End Region

#End Region

End Class
