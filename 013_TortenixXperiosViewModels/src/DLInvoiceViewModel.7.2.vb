Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region " Validation "

#Region " Database - tblInvoiceBatch "

#End Region

#Region " Database - tblContact "
    ''' <summary>
    ''' Visibility is decided by the per-user code first. Only the default setting falls through to
    ''' the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                ' Under the default setting, an empty value is hidden while editing and shown in
                ' every other view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        ' VB string equality treats Nothing as equal to "", so this also hides the
                        ' field when no debtor lookup is loaded.
                        If Debtor_AddressLine2 = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only when the user code returns something other than the three handled
            ' values. The field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps to tblContact.Town with a 50-character limit for the editor. The property itself is
    ''' read-only and comes from the debtor lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get

            ' Design-time placeholder, so the designer shows text without a loaded debtor.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label takes precedence. Otherwise the language entry "Town" is used, with
    ''' "Town" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_Town", value) Then Return XperiosLanguage.GetLanguageString("Town", "Town")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_Town = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_County", value) Then Return XperiosLanguage.GetLanguageString("County", "County")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_County = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", value) Then Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_PostCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_Email", value) Then Return XperiosLanguage.GetLanguageString("Email", "Email")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_Email = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_FinanceEmail", value) Then Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_FinanceEmail = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", value) Then Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_Mobile1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", value) Then Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        If Debtor_LandLine1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get

            ' Design-time value is the all-zero Guid. It is not Nothing, so the field stays
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", value) Then Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.vmEditing Then
                        ' A Guid? cannot be compared with "", so here "empty" means no value at
                        ' all, including when no debtor is loaded.
                        If Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " Database - tblDebtor "
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", value) Then Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    ' Neither branch does anything, so the view mode has no effect and the default
                    ' setting always shows the field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.vmEditing
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", value) Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    ' The view mode has no effect here. The default setting always shows the
                    ' field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.vmEditing
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region


#Region " Database - tblPaymentSchedule "
    ''' <summary>
    ''' Resolves the schedule view model for the PaymentSchedule key and caches it in
    ''' m_PaymentSchedule_PaymentScheduleLK.
    ''' </summary>
    Public Property PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel
        Get
            'DO lookup to related data model record
            If PaymentSchedule IsNot Nothing Then
                ' Starts a load when nothing is cached or the cached record has a different ID
                ' than the key. The load runs on a background task and this getter does not wait
                ' for it.
                If m_PaymentSchedule_PaymentScheduleLK Is Nothing OrElse m_PaymentSchedule_PaymentScheduleLK.ID <> PaymentSchedule Then
                    Task.Run(AddressOf EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync)
                End If
            Else
                ' Clearing the key drops the cached record, so every PaymentSchedule_ property
                ' reads through an empty lookup.
                m_PaymentSchedule_PaymentScheduleLK = Nothing
            End If

            ' Until the background load assigns the new record, this may return Nothing or the
            ' schedule for the previous key.
            Return m_PaymentSchedule_PaymentScheduleLK
        End Get
        Set(value As LKPaymentScheduleViewModel)
            ' Assigning Nothing only clears the cache. The PaymentSchedule key keeps its value, so
            ' the next get starts a reload.
            m_PaymentSchedule_PaymentScheduleLK = value
            If m_PaymentSchedule_PaymentScheduleLK IsNot Nothing Then
                ' With a nullable key, <> against Nothing does not give True, so the Is Nothing
                ' test is needed to copy the ID into an empty key.
                If PaymentSchedule <> m_PaymentSchedule_PaymentScheduleLK.ID OrElse PaymentSchedule Is Nothing Then
                    PaymentSchedule = m_PaymentSchedule_PaymentScheduleLK.ID
                    ' An attached row flags its parent collection as modified; a detached row
                    ' flags itself. Nothing is flagged when the ID already matches.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentSchedule_DisplayName As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Reading this can start the background load, so the first read after a key change may
            ' be Nothing.
            Return PaymentSchedule_PaymentScheduleLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblPaymentSchedule", "Debtor")>
    Public ReadOnly Property PaymentSchedule_Debtor As Guid
        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Goes through the lazy lookup getter, so it depends on the background load having
            ' finished.
            Return PaymentSchedule_PaymentScheduleLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Debtor_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Debtor", value) Then Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return value
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Debtor_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.vmEditing
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPaymentSchedule", "InvoiceType")>
    Public ReadOnly Property PaymentSchedule_InvoiceType As Byte
        Get

            ' Design-time code 1 is shown as "Yearly Invoice" by the formatted property.
            If Bootstrapper.IsDesignMode Then Return 1
            Return PaymentSchedule_PaymentScheduleLK?.InvoiceType
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_Formatted As String
        Get
            Dim txt As String = ""
            ' A user-defined format takes precedence over the built-in code table.
            If UserGetFormattedValue("PaymentSchedule_InvoiceType", txt) Then Return txt
            ' Any code not listed here gives an empty string. Each case is a single value, so the
            ' order of the cases does not matter.
            Select Case PaymentSchedule_InvoiceType
                Case 1
                    Return "Yearly Invoice"
                Case 11
                    Return "Audition"
                Case 12
                    Return "Event"
                Case 13
                    Return "Study"
                Case 15
                    Return "Exams Sessions"
                Case 2
                    Return "Termly Invoice"
                Case 4
                    Return "School Invoice"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_InvoiceType", value) Then Return XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            Return value
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.vmEditing
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-type flags below ignore the view mode. Under the default setting they are always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_EventInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PaymentSchedule_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PaymentSchedule_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_SchoolInvoice_Visible As Boolean
        Get
            'Do visibility on user flag
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_SchoolInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cveNotVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cveVisibleDefault
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_InstallmentOption As String
        Get

            ' Design-time code "M" is shown as "Payment per Month".
            If Bootstrapper.IsDesignMode Then Return "M"
            ' Nothing when no schedule is loaded, which the formatted property turns into "".
            Return PaymentSchedule_PaymentScheduleLK?.InstallmentOption
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InstallmentOption_Formatted As String
        Get
            Dim txt As String = ""
            ' A user-defined format takes precedence over the built-in codes.
            If UserGetFormattedValue("PaymentSchedule_InstallmentOption", txt) Then Return txt
            Select Case PaymentSchedule_InstallmentOption
                ' Case Nothing also matches "", because VB compares Nothing and the empty string
                ' as equal. Lower-case or other codes fall to Case Else.
                Case Nothing
                    Return ""
                Case "M"
                    Return "Payment per Month"
                Case "T"
                    Return "Payment per Term"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InstallmentOption_Label As String
        Get
            Dim value As String = ""
            ' A user-defined label takes precedence. Otherwise the language entry
            ' "InstallmentOption" is used, with "Installment Option" as the fallback text.
            If Not UserGetLabelDsc("PaymentSchedule_InstallmentOption", value) Then Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            Return value
        End Get
    End Property


#End Region

#End Region

End Class
