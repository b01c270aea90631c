' Extends the debtor-ledger refund view model with read-only display properties for the
' authorising and creating users, and with the mode switch, toolbar and invoice-derived summaries
' that the refund screens bind to. Each user field is a set of properties: a value read through
' AuthorisedBy_UserLK or CreatedBy_UserLK, a _Label that prefers a user-defined caption over the
' language string, and a _Visible flag. The _Visible flag is decided first by
' UserCodeCheckVisibility and then by ViewMode. The mode passed to the constructor through UseAs
' sets the window description and decides whether DefineMenuToolBar adds the authorisation
' buttons. The refund summaries read from LinkedDLInvoiceViewModel, and every command from the
' toolbar goes unchanged to the shared ProcessCommandAsync(Me, Param) overload.
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Utilities

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

    ' The ledger code of a refund.
    Public Const DLTransType As Integer = XperiosEnums.TransTypeEnum.DebtorLedgerRefund

    ''' <summary>
    ''' Visibility is decided in three steps. A user-code rule of Hide or Show wins outright. With
    ''' no rule, in EditFields mode the field is shown only when it holds a value, and in every
    ''' other view mode it is always shown.
    ''' </summary>
    Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' VB's string = operator treats Nothing as equal to "", so a Mobile1 of
                        ' Nothing hides the field as well. For example, Nothing = "" is True, so
                        ' this returns False.
                        If AuthorisedBy_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases, and the field is then hidden.
            Return False
        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AuthorisedBy_ZendevioContactID As Guid?
        Get
            ' In design mode the user lookup is skipped and a fixed non-null Guid is returned, so
            ' the designer never reads AuthorisedBy_UserLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional gives Nothing when AuthorisedBy_UserLK is not set, and the
            ' matching _Visible getter treats that as an empty value.
            Return AuthorisedBy_UserLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label As String
        Get
            Dim LabelString = ""
            ' UserGetLabelDsc fills LabelString through its ByRef argument and returns True when a
            ' user-defined caption exists for this field key. Only when it returns False is the
            ' shared language key used, with the English text as fallback.
            If UserGetLabelDsc("AuthorisedBy_ZendevioContactID", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' A Guid? has no empty-string form, so emptiness is tested with Is Nothing
                        ' rather than a comparison with "".
                        If AuthorisedBy_ZendevioContactID Is Nothing Then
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
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
        Get
            ' Design mode returns a fixed False so the designer has a value without needing a user
            ' record.
            If Bootstrapper.IsDesignMode Then Return False
            Return AuthorisedBy_UserLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("AuthorisedBy_BlockAllCommunication", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state to hide, so with no user-code rule the field
                    ' shows in EditFields and in every other mode alike. Only an explicit Hide
                    ' rule removes it.
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_Archive_Label As String
        Get
            Dim LabelString = ""
            ' The user-caption key is field-specific (AuthorisedBy_Archive), but the fallback
            ' language key Archive is shared with CreatedBy_Archive_Label. A user caption
            ' therefore changes only this label, while a language-string change affects both.
            If UserGetLabelDsc("AuthorisedBy_Archive", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property AuthorisedBy_Archive_Visible As Boolean
        Get
            ' Same Boolean-style rule as BlockAllCommunication: with no user-code rule the field
            ' is shown regardless of ViewMode.
            Select Case UserCodeCheckVisibility("AuthorisedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' From here the CreatedBy_ properties repeat the AuthorisedBy_ pattern, reading through
    ''' CreatedBy_UserLK and keying user captions and visibility rules by the CreatedBy_ prefix.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            ' Design mode returns a bracketed text naming the column. Because it is non-empty, the
            ' EditFields check in CreatedBy_EmailSignature_Visible does not hide the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            Return CreatedBy_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_EmailSignature", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' With no user rule in EditFields, a signature of Nothing or "" hides the
                        ' field. For example, Nothing = "" is True, so the field is hidden, while
                        ' the same record in any other view mode still shows the field.
                        If CreatedBy_EmailSignature = "" Then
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
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean lookup: design mode gives False, and otherwise the value comes from
            ' CreatedBy_UserLK through the null-conditional.
            Return CreatedBy_UserLK?.LicenceAllocated
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_LicenceAllocated", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' No emptiness test applies to a Boolean, so both branches show the field
                        ' and only an explicit Hide rule removes it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            Return CreatedBy_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_Theme", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("Theme", "Theme")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' A Theme of Nothing or "" hides the field only in EditFields mode and
                        ' only when no user-code rule is set.
                        If CreatedBy_Theme = "" Then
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
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' The value is read from CreatedBy_UserLK, like the other CreatedBy_ fields, even
            ' though the editor attribute names tblContact.
            Return CreatedBy_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_WorkEmail", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' The same EditFields emptiness rule applies, so a blank work email is
                        ' hidden while editing but shown in other view modes.
                        If CreatedBy_WorkEmail = "" Then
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
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return CreatedBy_UserLK?.Email
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_Email", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' A blank Email hides the field only in EditFields with no user-code rule.
                        ' A Show rule keeps it visible even when empty.
                        If CreatedBy_Email = "" Then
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
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return CreatedBy_UserLK?.Title
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_Title", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' Title, FirstName, LastName and Mobile1 below all use the same string
                        ' emptiness test, with Nothing compared equal to "".
                        If CreatedBy_Title = "" Then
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
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return CreatedBy_UserLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_FirstName", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        If CreatedBy_FirstName = "" Then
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
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property CreatedBy_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return CreatedBy_UserLK?.LastName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_LastName", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' For example, with Notspecified, ViewMode = EditFields and LastName
                        ' "Smith", the comparison is False and the field is shown. With LastName
                        ' Nothing it is hidden.
                        If CreatedBy_LastName = "" Then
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
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CreatedBy_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return CreatedBy_UserLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_Mobile1", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        If CreatedBy_Mobile1 = "" Then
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
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
        Get
            ' A fixed non-null Guid in design mode makes CreatedBy_ZendevioContactID_Visible show
            ' the field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CreatedBy_UserLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_ZendevioContactID", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        ' Emptiness for the nullable Guid is Is Nothing, which covers both an
                        ' unset CreatedBy_UserLK and a user with no ID.
                        If CreatedBy_ZendevioContactID Is Nothing Then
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
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CreatedBy_UserLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim LabelString = ""
            If UserGetLabelDsc("CreatedBy_BlockAllCommunication", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always True under Notspecified, as for the other Boolean fields.
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim LabelString = ""
            ' Uses its own user-caption key but shares the Archive language key with
            ' AuthorisedBy_Archive_Label.
            If UserGetLabelDsc("CreatedBy_Archive", LabelString) Then Return LabelString
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelViewModeEnum.EditFields Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The two screens this view model serves. Entry is the default and leaves the window
    ''' description and toolbar unchanged, while Authorise sets its own description and adds the
    ''' decision buttons.
    ''' </summary>
    Public Enum UseAsEnum
        DLRefundEntry
        DLRefundAuthorise
    End Enum


    ''' <summary>
    ''' Because the field starts as DLRefundEntry, constructing with DLRefundEntry produces no
    ''' change in the UseAs setter and therefore no description update.
    ''' </summary>
    Private m_UseAs As UseAsEnum = UseAsEnum.DLRefundEntry
    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' ChangePropertyValue is given an empty property name, and UseAs is announced by the
            ' RaisePropertyChanged call that follows. That call happens only when
            ' ChangePropertyValue reports a change, so assigning the same mode twice raises
            ' nothing the second time.
            If ChangePropertyValue(Of UseAsEnum)(m_UseAs, value, "") Then
                RaisePropertyChanged("UseAs")
                ' Only DLRefundAuthorise sets ViewModelUseDsc. Any other mode leaves whatever
                ' description is already held.
                Select Case value
                    Case UseAsEnum.DLRefundAuthorise
                        ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseRefundRequest", "Authorise Refund Request")
                    Case Else
                End Select
            End If
        End Set
    End Property

    Public Property CommonTaskViewModel As TaskViewModel = Nothing


    ''' <summary>
    ''' Both figures come straight from the linked invoice's formatted strings. The account balance
    ''' shown here is that invoice's Outstanding_Formatted.
    ''' </summary>
    Public ReadOnly Property DebtorBalance_Formatted() As String
        Get
            Return LinkedDLInvoiceViewModel.Outstanding_Formatted
        End Get
    End Property
    Public ReadOnly Property AvailableRefundType() As String
        Get
            ' A missing card collection means no card payment can be refunded, so only a manual
            ' refund is offered.
            If LinkedDLInvoiceViewModel.CardTransactionViewModelCollection Is Nothing Then
                Return "Manual Only"
            End If
            ' Returns on the first qualifying card. For example, cards with TransValue 0 and ref
            ' "A", then 25 and ref "", then 10 and ref "B" give "Via Card or Manual" at the third
            ' card. An empty list falls through to "Manual Only".
            For Each card In LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList
                ' Both conditions are required: a positive value and a non-empty card reference. A
                ' CardTransRef of Nothing counts as empty under VB string comparison.
                If card.TransValue > 0 AndAlso card.CardTransRef <> "" Then
                    Return "Via Card or Manual"
                End If
            Next
            Return "Manual Only"
        End Get
    End Property
    ''' <summary>
    ''' Taken from the invoice's Payments_Formatted, which the matching tooltip describes as
    ''' receipts, refunds and journals applied to the invoice.
    ''' </summary>
    Public ReadOnly Property TotalReceiptValue_Formatted() As String
        Get
            Return LinkedDLInvoiceViewModel.Payments_Formatted
        End Get
    End Property

    ''' <summary>
    ''' These captions use fixed language keys only and do not consult UserGetLabelDsc, so user
    ''' captions cannot override them.
    ''' </summary>
    Public ReadOnly Property Receipts_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Receipts_Label", "Receipts")
        End Get
    End Property
    Public ReadOnly Property RefundNo_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundNo_Label", "Refund No")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransDate_Label", "Invoice Date")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransNo_Label", "Invoice No")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransCost_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost")
        End Get
    End Property
    Public ReadOnly Property RefundDue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundDue_Label", "Refund Required")
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalReceiptValue_Label", "Total Receipts")
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalReceiptValue_ToolTip", "Total value of receipts, refunds and journals applied to this invoice")
        End Get
    End Property
    ''' <summary>
    ''' Several of these defaults end in " : " so the caption can sit directly before its value. The
    ''' key string is used exactly as written when looking up translations.
    ''' </summary>
    Public ReadOnly Property DebtorBalance_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AccoountBalance", "Account Balance : ")
        End Get
    End Property
    Public ReadOnly Property ScheduledPayments_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledPayments_Label", "Schedule Pmts : ")
        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_Label", "Last Sch'd Pm't Status : ")
        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_ToolTip", "Status of the last scheduled payment attempted")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundType", "Refund Type : ")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableRefundType_ToolTip", "If the original invoice was paid by Card this will show the available refund type as being Card or Manual else just Manual")
        End Get
    End Property

    Public ReadOnly Property RefundDue_ToolTip() As String
        Get
            ' This tooltip and RefundRequired_ToolTip below share the same language key. A stored
            ' translation therefore serves both, and their differing English defaults show only
            ' when no translation exists.
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
        End Get
    End Property


    Public ReadOnly Property OrgTransValue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_Label", "Orginal Value : ")
        End Get
    End Property

    Public ReadOnly Property OrgTransValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_ToolTip", "Value of the original invoice ")
        End Get
    End Property
    Public ReadOnly Property RefundRequired_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "The value of the refund required after applying the credit to the account")
        End Get
    End Property

    ''' <summary>
    ''' Starts False on every new instance.
    ''' </summary>
    Public Property DLRefundLinesLoaded() As Boolean = False

    Public ReadOnly Property PeriodDsc As String
        Get
            ' The null-conditional returns Nothing when no linked invoice is held, unlike the
            ' summary properties above, which read LinkedDLInvoiceViewModel directly.
            Return LinkedDLInvoiceViewModel?.AcademicYear_AcademicYearDsc
        End Get
    End Property

    Private Property ApplySiblingDiscount As Boolean = False

    ''' <summary>
    ''' UseAs is set before InitialiseViewModel runs, so anything that reads UseAs during
    ''' initialisation sees the requested mode rather than the field default.
    ''' </summary>
    Public Sub New(ByVal UseAs As UseAsEnum)
        Me.UseAs = UseAs
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The refund is fetched only when no item model is held yet.
    ''' </summary>
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Delegates the ledger-level load request to the general item loader and returns its
        ' server reply unchanged.
        Return Await EnsureItemLoadedAsync()
    End Function

    ''' <summary>
    ''' A new refund starts with Status "N" and CreatedBy set to the signed-in user's ID. CreatedBy
    ''' is what the CreatedBy_ display properties are meant to reflect.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        Status = "N"
        CreatedBy = CurrentUserModel.UserID
        Return True
    End Function

    ''' <summary>
    ''' Every Param, including the toolbar keys, goes to the refund's standard command processing
    ''' (ProcessCommandAsync(Me, Param)), which handles Reject, Authorise and Accept.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

        ' The Select has only a Case Else, so every Param takes the same path. A Case placed
        ' before it would intercept that key ahead of the shared handler.
        Select Case Param
            Case Else
                ' This calls the two-argument overload, passing this view model, and is not a
                ' recursive call to this override.
                Return Await ProcessCommandAsync(Me, Param)
        End Select

    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Only the Authorise mode adds buttons. In Entry mode the list is returned exactly as it
        ' already stands.
        Select Case UseAs
            Case UseAsEnum.DLRefundAuthorise
                ' The item key ExitWindow differs from the visibility name Exit passed to
                ' ShowToolBarTool. Each lambda is stored and evaluated later, so visibility
                ' follows the state at display time rather than at creation.
                ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitRefundWindow", "Exit Credit Authorise without confirming"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
                ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Authorise", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Authorise", "Authorise Request and issue Card Refund"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Authorise")})
                ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Accept", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Accept", "Accept request and assume refund manually provided"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Accept")})
                ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Reject", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Reject", "Reject Request"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Reject")})
        End Select
        ' The same ToolBarItems collection is appended to and returned, so repeated calls add to
        ' what it already holds.
        Return ToolBarItems
    End Function

End Class
