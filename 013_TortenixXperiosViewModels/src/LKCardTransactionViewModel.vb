' Exposes one card transaction record to a view as bindable properties, where each field has a
' value getter plus a Label, a Visible and sometimes a Formatted companion. The record lives in
' the base class's LKBaseModel slot and is reached through the typed LKCardTransactionModel
' property. Every value getter returns a fixed placeholder in designer mode or while that slot is
' empty, so bindings can be evaluated before any load. Labels, formats and visibility first ask
' the base class's per-field hooks, keyed by the field name, and fall back to language lookups,
' default formats or value-based rules. EnsureItemLoadedAsync fills the slot from the server only
' while it is empty, and assigning the model raises the change notification.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


''' <summary>
''' Derives from LKBaseViewModel, which supplies the LKBaseModel storage, RaisePropertyChanged and
''' the UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility hooks used throughout.
''' ILKCardTransactionViewModel covers the raw value properties, while the _Label, _Visible and
''' _Formatted companions are public on the class only.
''' </summary>
Public Class LKCardTransactionViewModel
    Inherits LKBaseViewModel
    Implements ILKCardTransactionViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel. Reads return the stored object converted to
    ''' LKCardTransactionModel, so whatever is stored there has to be of this type, or Nothing, for
    ''' the getters below to work.
    ''' </summary>
    Public Property LKCardTransactionModel As LKCardTransactionModel Implements ILKCardTransactionViewModel.LKCardTransactionModel
        Get
            Return LKBaseModel
        End Get

        Set(ByVal value As LKCardTransactionModel)
            LKBaseModel = value
            ' Only this one property name is announced. The value getters such as TransDate or
            ' Status read through this property on each call, so they report the new model's data
            ' whenever a view re-reads them.
            RaisePropertyChanged("LKCardTransactionModel")
        End Set
    End Property

    ' The ID of current LK 
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in designer mode the model is not touched at all. With no
            ' model, the ID comes from parsing a fixed GUID string rather than from a record.
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKCardTransactionModel.ID
            End If
        End Get
    End Property

#Region "INVOICETRANS"

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim strResult As String = ""
            ' The base hook gets the first say. Only when it returns False is the text looked up
            ' in XperiosLanguage under the key "CardTransaction", with "Card Transaction" as the
            ' fallback. When it returns True, strResult is returned as it stands after the call.
            ' Every _Label property below repeats this pattern with its own field name.
            If UserGetLabelDsc("CardTransaction", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            ' Unlike the per-field _Visible properties, Notspecified here means shown without
            ' looking at any value. Only an explicit Hide, or an enum value outside the three
            ' listed cases, hides the section.
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate As Date Implements ILKCardTransactionViewModel.TransDate
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' The string literal is converted to Date by Visual Basic's implicit conversion,
                ' giving a fixed placeholder date for design time or when no model is loaded.
                Return "01-Jan-2000"
            Else
                Return LKCardTransactionModel.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' A True result from the hook means strResult already holds the text to show; the
            ' default format below is used only when the hook declines.
            If UserGetFormattedValue("TransDate", strResult) = False Then
                ' Without a hook override, the date is formatted with the thread's UI culture
                ' (CurrentUICulture, not CurrentCulture) as a two-digit day, an abbreviated month
                ' name and a two-digit year. For example, the 7th of March in a year ending in 24
                ' prints as "07-Mar-24" under an English UI culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TransDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            ' Each _Visible property maps the hook's answer the same way: Hide gives False, Show
            ' gives True, any unlisted enum value gives False, and only Notspecified looks at the
            ' field's own value.
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date with Nothing compares it against the default Date value
                    ' (midnight, 1 January of year 1). A record whose TransDate was never set is
                    ' therefore hidden unless the hook says Show. The designer placeholder is
                    ' never equal to that default, so the field shows at design time.
                    If (TransDate = Nothing) Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements ILKCardTransactionViewModel.TransValue
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' With this placeholder of 1, the value test in TransValue_Visible passes, so the
                ' field shows at design time and when no model is loaded.
                Return 1.0
            Else
                Return LKCardTransactionModel.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("TransValue", strResult) = False Then
                ' With no provider argument, "{0:c}" uses the current culture's currency format.
                ' For example, 12.5 becomes "£12.50" under en-GB and "$12.50" under en-US. This
                ' differs from TransDate_Formatted, which uses the UI culture.
                Return String.Format("{0:c}", TransValue)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("TransValue", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Decimal with Nothing means comparing it with 0. A transaction of
                    ' exactly 0.00 is hidden under Notspecified, while a negative value such as -5
                    ' still shows.
                    If (TransValue = Nothing) Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKCardTransactionViewModel.InvoiceTransID
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' The placeholder is a parsed GUID, not Nothing. InvoiceTransID_Visible's Is
                ' Nothing test therefore treats it as present and shows the field in designer mode
                ' and when no model is loaded.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Passes the model's nullable value through, so a record without an InvoiceTransID
                ' yields Nothing.
                If (LKCardTransactionModel IsNot Nothing AndAlso LKCardTransactionModel.InvoiceTransID IsNot Nothing) Then
                    Return LKCardTransactionModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("InvoiceTransID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nullable GUIDs are tested with Is Nothing rather than =. Only a missing
                    ' value hides the field under Notspecified; any GUID held, including the
                    ' placeholder, counts as present.
                    If (InvoiceTransID Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as InvoiceTransID: a parsed placeholder GUID when no record is available,
    ''' otherwise the model's nullable PaymentScheduleLine, which may be Nothing.
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine As Guid? Implements ILKCardTransactionViewModel.PaymentScheduleLine
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (LKCardTransactionModel IsNot Nothing AndAlso LKCardTransactionModel.PaymentScheduleLine IsNot Nothing) Then
                    Return LKCardTransactionModel.PaymentScheduleLine
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLine_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PaymentScheduleLine", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when the record carries no payment schedule
                    ' line.
                    If (PaymentScheduleLine Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransRef As String Implements ILKCardTransactionViewModel.CardTransRef
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' The bracketed placeholder names the field, so a designer preview shows which
                ' binding is which. Being non-empty, it also passes CardTransRef_Visible's
                ' empty-string test.
                Return "(CardTransRef Value)"
            Else
                Return LKCardTransactionModel.CardTransRef
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransRef_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("CardTransRef", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's = on strings treats Nothing as equal to "". This hides the
                    ' field under Notspecified both when the model's CardTransRef is Nothing and
                    ' when it is empty, and the same holds for each string field below.
                    If (CardTransRef = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode As String Implements ILKCardTransactionViewModel.AuthorisationCode
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' Design-time and no-model placeholder. Because it is non-empty,
                ' AuthorisationCode_Visible shows the field in previews.
                Return "(AuthorisationCode Value)"
            Else
                Return LKCardTransactionModel.AuthorisationCode
            End If
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("AuthorisationCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A whitespace-only code such as " " is not equal to "", so it still shows
                    ' under Notspecified.
                    If (AuthorisationCode = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SecurityKey As String Implements ILKCardTransactionViewModel.SecurityKey
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(SecurityKey Value)"
            Else
                ' Once a record is loaded, the model's SecurityKey is passed through unchanged.
                Return LKCardTransactionModel.SecurityKey
            End If
        End Get
    End Property

    Public ReadOnly Property SecurityKey_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("SecurityKey", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other string fields, a Nothing or empty key hides this field
                    ' unless the hook returns Show.
                    If (SecurityKey = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerRef As String Implements ILKCardTransactionViewModel.CustomerRef
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(CustomerRef Value)"
            Else
                ' Returned exactly as the model holds it; no trimming or case change happens here.
                Return LKCardTransactionModel.CustomerRef
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerRef_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("CustomerRef", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the model's CustomerRef is Nothing or "".
                    If (CustomerRef = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Last4Digits As String Implements ILKCardTransactionViewModel.Last4Digits
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(Last4Digits Value)"
            Else
                ' Passed through as a string without any check on its length or content, so
                ' bindings see exactly what the record stores.
                Return LKCardTransactionModel.Last4Digits
            End If
        End Get
    End Property

    Public ReadOnly Property Last4Digits_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Last4Digits", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when the record has no digits stored.
                    If (Last4Digits = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardType As String Implements ILKCardTransactionViewModel.CardType
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(CardType Value)"
            Else
                ' The card type stays free text here; this getter does no mapping to any list of
                ' known types.
                Return LKCardTransactionModel.CardType
            End If
        End Get
    End Property

    Public ReadOnly Property CardType_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("CardType", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or empty card type hides the field unless the hook returns Show.
                    If (CardType = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Expires As String Implements ILKCardTransactionViewModel.Expires
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(Expires Value)"
            Else
                ' Expires is a string rather than a Date, so unlike TransDate it has no _Formatted
                ' companion, and its visibility rests on the empty-string test.
                Return LKCardTransactionModel.Expires
            End If
        End Get
    End Property

    Public ReadOnly Property Expires_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Expires", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any non-empty text shows under Notspecified, whatever its format.
                    If (Expires = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKCardTransactionViewModel.Status
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(Status Value)"
            Else
                ' Status is passed through as text; the view model does not interpret it.
                Return LKCardTransactionModel.Status
            End If
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Status", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing status hides the field under Notspecified.
                    If (Status = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StatusDetail As String Implements ILKCardTransactionViewModel.StatusDetail
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                Return "(StatusDetail Value)"
            Else
                ' Passed through as the model holds it, independent of Status.
                Return LKCardTransactionModel.StatusDetail
            End If
        End Get
    End Property

    Public ReadOnly Property StatusDetail_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("StatusDetail", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("StatusDetail", "Status Detail")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified when there is no detail text, even if Status
                    ' itself is shown.
                    If (StatusDetail = "") Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ParentCardTransaction As Guid? Implements ILKCardTransactionViewModel.ParentCardTransaction
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' Same placeholder rule as the other nullable GUIDs. ParentCardTransaction_Visible
                ' therefore counts the field as present in designer mode and with no model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Yields Nothing when the record has no parent transaction, which hides the field
                ' under Notspecified.
                If (LKCardTransactionModel IsNot Nothing AndAlso LKCardTransactionModel.ParentCardTransaction IsNot Nothing) Then
                    Return LKCardTransactionModel.ParentCardTransaction
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ParentCardTransaction_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ParentCardTransaction", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (ParentCardTransaction Is Nothing) Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundedValue As Decimal Implements ILKCardTransactionViewModel.RefundedValue
        Get
            If (Bootstrapper.IsDesignMode OrElse LKCardTransactionModel Is Nothing) Then
                ' A placeholder of 1 rather than 0 makes RefundedValue_Visible show the field at
                ' design time.
                Return 1.0
            Else
                Return LKCardTransactionModel.RefundedValue
            End If
        End Get
    End Property

    Public ReadOnly Property RefundedValue_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("RefundedValue", strResult) = False Then
                ' Uses the same currency fallback as TransValue_Formatted. Each amount asks the
                ' hook under its own field name, so a hook result for one does not apply to the
                ' other.
                Return String.Format("{0:c}", RefundedValue)
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property RefundedValue_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("RefundedValue", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A refunded value of 0 hides the field under Notspecified, so a transaction
                    ' with nothing refunded shows no refund line unless the hook returns Show.
                    If (RefundedValue = Nothing) Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Loading"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Built by the base class's GetDisplayName on every read; nothing is cached here.
            Return GetDisplayName()
        End Get
    End Property

    ' Ensures the model defined by the ID is loaded into memory.
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' The ID parameter shadows the class's ID property inside this method. When a model is
        ' already held, the call returns a fresh ServerReplyContext without contacting the server
        ' and without checking that the held record matches ID. Loading a different record
        ' therefore needs LKCardTransactionModel set to Nothing first.
        If (Me.LKCardTransactionModel Is Nothing) Then
            ' We shall make a call to the server.
            Dim Reply = Await (New CardTransactionProxy).CardTransactionLookupItemAsync(ID)
            ' On failure, the proxy reply is converted and returned, and the model stays Nothing,
            ' so a later call tries the server again.
            If (Reply.Success = False) Then
                Return Reply.ToServerReplyContext()
            End If
            ' Assigning through the property stores into LKBaseModel and raises PropertyChanged
            ' for LKCardTransactionModel. If Reply.Model is Nothing, the slot stays empty and the
            ' next call goes back to the server.
            Me.LKCardTransactionModel = Reply.Model
        End If
        ' Both a successful load and the already-loaded case end here with a newly constructed
        ' ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
