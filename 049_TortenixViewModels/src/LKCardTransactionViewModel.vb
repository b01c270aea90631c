' Wraps one card transaction model for data binding and exposes each model field as a read-only
' value, with a matching label, a show-or-hide flag and, for dates and money, a display string.
' Every value getter returns a placeholder in design mode or when no model is loaded, so bound
' views still render. Labels, display strings and visibility first ask the base view model for
' user overrides and fall back to built-in text or formats. GetItem fills the model from the data
' proxy, and the getters read whatever model it last stored.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' All field members follow the same four-part pattern, so a new model column needs a value getter,
''' a _Label and a _Visible, plus a _Formatted when the display must differ from the raw value.
''' </summary>
Public Class LKCardTransactionViewModel
Inherits LKBaseViewModel
Implements ILKCardTransactionViewModel

''' <summary>
''' The only settable state in the class; every getter below reads through it, so replacing the
''' model changes what each property returns on its next read.
''' </summary>
Public Property LKCardTransactionModel As LKCardTransactionModel Implements ILKCardTransactionViewModel.LKCardTransactionModel

#Region " Model independent Fields and UI Methods "
''' <summary>
''' Overrides the base identity so that it tracks the wrapped model rather than anything stored in
''' the view model.
''' </summary>
Public Overrides ReadOnly Property ID As Guid
    Get
        ' The design-mode check comes before the model check so a designer surface gets the fixed
        ' placeholder even if a model happens to be assigned.
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' With no model loaded the same placeholder is returned instead of throwing on a null
        ' reference.
        If LKCardTransactionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return LKCardTransactionModel.ID
    End Get
End Property

''' <summary>
''' Label lookup: the override is tried first, and only when UserGetLabelDsc reports none does the
''' language table supply the text, keyed by the field name with the English default as its
''' fallback.
''' </summary>
Public ReadOnly Property CardTransaction_Label As String
    Get
        Dim rVal As String = ""
        ' rVal starts blank and keeps whatever the override call put in it when that call
        ' succeeds; otherwise it is replaced by the localized string.
        If Not UserGetLabelDsc("CardTransaction", rVal) Then rVal = Language.GetLanguageString("CardTransaction", "Card Transaction")
        Return rVal
    End Get
End Property
''' <summary>
''' Visibility maps the user rule onto a Boolean: HideField gives False, ShowField gives True, and
''' ShowRequired gives True here because this field has no emptiness test.
''' </summary>
Public ReadOnly Property CardTransaction_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CardTransaction")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                Return True
        End Select
        ' Any enum value not listed above, including one added later, lands here and hides the
        ' field.
        Return False
    End Get
End Property


''' <summary>
''' Debtor is exposed as the model's Guid with the same design-mode and no-model placeholder as ID.
''' </summary>
Public ReadOnly Property Debtor As Guid Implements ILKCardTransactionViewModel.Debtor
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        If LKCardTransactionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return LKCardTransactionModel.Debtor
    End Get
End Property

Public ReadOnly Property Debtor_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("Debtor", rVal) Then rVal = Language.GetLanguageString("Debtor", "Debtor")
        Return rVal
    End Get
End Property
Public ReadOnly Property Debtor_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Debtor")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            ' Like the other Guid fields, ShowRequired never hides Debtor, even when no model is
            ' loaded and the placeholder is returned.
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                Return True
        End Select
        Return False
    End Get
End Property


''' <summary>
''' The fallback is parsed from text by CDate, which reads it using the current culture's date
''' rules.
''' </summary>
Public ReadOnly Property TransDate As Date Implements ILKCardTransactionViewModel.TransDate
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
        If LKCardTransactionModel Is Nothing Then Return CDate("01-Jan-2000")
        Return LKCardTransactionModel.TransDate
    End Get
End Property

Public ReadOnly Property TransDate_Formatted As String
    Get
        Dim rVal As String = ""
        ' Without an override the date is shown as two-digit day, abbreviated month name and
        ' two-digit year in the UI culture, so the fallback value prints as 01-Jan-00 under an
        ' English UI culture.
        If Not UserGetFormattedValue("TransDate", rVal) Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
        Return rVal
    End Get
End Property
Public ReadOnly Property TransDate_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("TransDate", rVal) Then rVal = Language.GetLanguageString("TransDate", "Trans Date")
        Return rVal
    End Get
End Property
Public ReadOnly Property TransDate_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TransDate")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' Comparing a Date to Nothing in VB tests for the default Date value, so only an
                ' unset date hides the field; the design-mode and no-model fallback is a real date
                ' and stays visible.
                If TransDate = Nothing Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property TransValue As Decimal Implements ILKCardTransactionViewModel.TransValue
    Get
        ' A placeholder of 1 rather than 0 keeps the field visible under ShowRequired when no real
        ' data is present.
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
        If LKCardTransactionModel Is Nothing Then Return 1
        Return LKCardTransactionModel.TransValue
    End Get
End Property

Public ReadOnly Property TransValue_Formatted As String
    Get
        Dim rVal As String = ""
        ' The interpolated c format uses the current culture, not the UI culture used for
        ' TransDate, so the currency symbol and separators follow regional settings; a value of 1
        ' shows as 1.00 with that culture's symbol.
        If Not UserGetFormattedValue("TransValue", rVal) Then rVal = $"{TransValue:c}"
        Return rVal
    End Get
End Property
Public ReadOnly Property TransValue_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("TransValue", rVal) Then rVal = Language.GetLanguageString("TransValue", "Trans Value")
        Return rVal
    End Get
End Property
Public ReadOnly Property TransValue_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TransValue")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' Comparing a Decimal to Nothing tests for zero, so a transaction value of exactly
                ' 0 is treated as empty and hidden under ShowRequired.
                If TransValue = Nothing Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


''' <summary>
''' The invoice link is a plain Guid, so it can never be Nothing and always carries either the
''' model's value or the placeholder.
''' </summary>
Public ReadOnly Property InvoiceTransID As Guid Implements ILKCardTransactionViewModel.InvoiceTransID
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        If LKCardTransactionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return LKCardTransactionModel.InvoiceTransID
    End Get
End Property

Public ReadOnly Property InvoiceTransID_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("InvoiceTransID", rVal) Then rVal = Language.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        Return rVal
    End Get
End Property
Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("InvoiceTransID")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' ShowRequired keeps this field visible whatever Guid is stored.
                Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property CardTransRef As String Implements ILKCardTransactionViewModel.CardTransRef
    Get
        ' String fields return a bracketed text naming the field, so a designer shows which
        ' binding each control uses.
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(CardTransRef Value)"
        If LKCardTransactionModel Is Nothing Then Return "(CardTransRef Value)"
        Return LKCardTransactionModel.CardTransRef
    End Get
End Property

Public ReadOnly Property CardTransRef_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("CardTransRef", rVal) Then rVal = Language.GetLanguageString("CardTransRef", "Card Trans Ref")
        Return rVal
    End Get
End Property
Public ReadOnly Property CardTransRef_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CardTransRef")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' VB string equality treats Nothing and a zero-length string alike, so a missing
                ' or blank reference hides the field under ShowRequired; the bracketed placeholder
                ' is not blank and stays visible.
                If CardTransRef = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property AuthorisationCode As String Implements ILKCardTransactionViewModel.AuthorisationCode
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(AuthorisationCode Value)"
        If LKCardTransactionModel Is Nothing Then Return "(AuthorisationCode Value)"
        Return LKCardTransactionModel.AuthorisationCode
    End Get
End Property

Public ReadOnly Property AuthorisationCode_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("AuthorisationCode", rVal) Then rVal = Language.GetLanguageString("AuthorisationCode", "Authorisation Code")
        Return rVal
    End Get
End Property
Public ReadOnly Property AuthorisationCode_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("AuthorisationCode")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                If AuthorisationCode = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


''' <summary>
''' SecurityKey is passed through unchanged from the model, with the same bracketed placeholder when
''' there is no model.
''' </summary>
Public ReadOnly Property SecurityKey As String Implements ILKCardTransactionViewModel.SecurityKey
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(SecurityKey Value)"
        If LKCardTransactionModel Is Nothing Then Return "(SecurityKey Value)"
        Return LKCardTransactionModel.SecurityKey
    End Get
End Property

Public ReadOnly Property SecurityKey_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("SecurityKey", rVal) Then rVal = Language.GetLanguageString("SecurityKey", "Security Key")
        Return rVal
    End Get
End Property
Public ReadOnly Property SecurityKey_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("SecurityKey")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' Same blank test as the other string fields: only a Nothing or zero-length key
                ' hides it under ShowRequired.
                If SecurityKey = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property CustomerRef As String Implements ILKCardTransactionViewModel.CustomerRef
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(CustomerRef Value)"
        If LKCardTransactionModel Is Nothing Then Return "(CustomerRef Value)"
        Return LKCardTransactionModel.CustomerRef
    End Get
End Property

Public ReadOnly Property CustomerRef_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("CustomerRef", rVal) Then rVal = Language.GetLanguageString("CustomerRef", "Customer Ref")
        Return rVal
    End Get
End Property
Public ReadOnly Property CustomerRef_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CustomerRef")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                If CustomerRef = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property Last4Digits As String Implements ILKCardTransactionViewModel.Last4Digits
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Last4Digits Value)"
        If LKCardTransactionModel Is Nothing Then Return "(Last4Digits Value)"
        Return LKCardTransactionModel.Last4Digits
    End Get
End Property

Public ReadOnly Property Last4Digits_Label As String
    Get
        Dim rVal As String = ""
        ' The default text spaces only before capitals, so without a language entry this label
        ' reads as Last 4Digits.
        If Not UserGetLabelDsc("Last4Digits", rVal) Then rVal = Language.GetLanguageString("Last4Digits", "Last 4Digits")
        Return rVal
    End Get
End Property
Public ReadOnly Property Last4Digits_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Last4Digits")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' Only a missing or zero-length value hides the field; the code does not check
                ' that it really holds four characters.
                If Last4Digits = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property CardType As String Implements ILKCardTransactionViewModel.CardType
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(CardType Value)"
        If LKCardTransactionModel Is Nothing Then Return "(CardType Value)"
        Return LKCardTransactionModel.CardType
    End Get
End Property

Public ReadOnly Property CardType_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("CardType", rVal) Then rVal = Language.GetLanguageString("CardType", "Card Type")
        Return rVal
    End Get
End Property
Public ReadOnly Property CardType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CardType")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                If CardType = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


''' <summary>
''' Expires is carried as text, so no date formatting or date check applies to it.
''' </summary>
Public ReadOnly Property Expires As String Implements ILKCardTransactionViewModel.Expires
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Expires Value)"
        If LKCardTransactionModel Is Nothing Then Return "(Expires Value)"
        Return LKCardTransactionModel.Expires
    End Get
End Property

Public ReadOnly Property Expires_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("Expires", rVal) Then rVal = Language.GetLanguageString("Expires", "Expires")
        Return rVal
    End Get
End Property
Public ReadOnly Property Expires_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Expires")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' A blank expiry string hides the field under ShowRequired, the same rule as the
                ' other text fields.
                If Expires = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property Status As String Implements ILKCardTransactionViewModel.Status
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Status Value)"
        If LKCardTransactionModel Is Nothing Then Return "(Status Value)"
        Return LKCardTransactionModel.Status
    End Get
End Property

Public ReadOnly Property Status_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("Status", rVal) Then rVal = Language.GetLanguageString("Status", "Status")
        Return rVal
    End Get
End Property
Public ReadOnly Property Status_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Status")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                If Status = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property StatusDetail As String Implements ILKCardTransactionViewModel.StatusDetail
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(StatusDetail Value)"
        If LKCardTransactionModel Is Nothing Then Return "(StatusDetail Value)"
        Return LKCardTransactionModel.StatusDetail
    End Get
End Property

Public ReadOnly Property StatusDetail_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("StatusDetail", rVal) Then rVal = Language.GetLanguageString("StatusDetail", "Status Detail")
        Return rVal
    End Get
End Property
Public ReadOnly Property StatusDetail_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("StatusDetail")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                If StatusDetail = "" Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property TransType As Integer Implements ILKCardTransactionViewModel.TransType
    Get
        ' The Integer fields use 1 as their placeholder, which is non-zero and therefore visible
        ' under ShowRequired.
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
        If LKCardTransactionModel Is Nothing Then Return 1
        Return LKCardTransactionModel.TransType
    End Get
End Property

Public ReadOnly Property TransType_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("TransType", rVal) Then rVal = Language.GetLanguageString("TransType", "Trans Type")
        Return rVal
    End Get
End Property
Public ReadOnly Property TransType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TransType")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' Zero is the emptiness marker for TransType, so a model holding 0 hides the field
                ' under ShowRequired.
                If TransType = 0 Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property TransNo As Integer Implements ILKCardTransactionViewModel.TransNo
    Get
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
        If LKCardTransactionModel Is Nothing Then Return 1
        Return LKCardTransactionModel.TransNo
    End Get
End Property

Public ReadOnly Property TransNo_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("TransNo", rVal) Then rVal = Language.GetLanguageString("TransNo", "Trans No")
        Return rVal
    End Get
End Property
Public ReadOnly Property TransNo_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("TransNo")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' TransNo follows the same rule: 0 counts as unset.
                If TransNo = 0 Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


''' <summary>
''' Unlike the other Guid fields this one is nullable, so the view can tell an unlinked transaction
''' apart from a linked one.
''' </summary>
Public ReadOnly Property ParentCardTransaction As Guid? Implements ILKCardTransactionViewModel.ParentCardTransaction
    Get
        ' In design mode and with no model, the placeholder is a non-null Guid, so ShowRequired
        ' keeps the field visible in those cases.
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        If LKCardTransactionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' A loaded model with a parent passes its value through unchanged.
        If LKCardTransactionModel.ParentCardTransaction IsNot Nothing Then
            Return LKCardTransactionModel.ParentCardTransaction
        Else
            ' A loaded model without a parent yields Nothing, which is the only case that hides
            ' the field under ShowRequired.
            Return Nothing
        End If
    End Get
End Property

Public ReadOnly Property ParentCardTransaction_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("ParentCardTransaction", rVal) Then rVal = Language.GetLanguageString("ParentCardTransaction", "Parent Card Transaction")
        Return rVal
    End Get
End Property
Public ReadOnly Property ParentCardTransaction_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ParentCardTransaction")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' The Is Nothing test works on the nullable Guid, so any stored value, the
                ' placeholder included, counts as present.
                If ParentCardTransaction Is Nothing Then Return False Else Return True
        End Select
        Return False
    End Get
End Property


Public ReadOnly Property RefundedValue As Decimal Implements ILKCardTransactionViewModel.RefundedValue
    Get
        ' As with TransValue, the placeholder 1 keeps the refunded amount visible under
        ' ShowRequired when there is no data.
        If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
        If LKCardTransactionModel Is Nothing Then Return 1
        Return LKCardTransactionModel.RefundedValue
    End Get
End Property

Public ReadOnly Property RefundedValue_Formatted As String
    Get
        Dim rVal As String = ""
        ' Formatted like TransValue with the current culture's currency pattern unless an override
        ' supplies the text.
        If Not UserGetFormattedValue("RefundedValue", rVal) Then rVal = $"{RefundedValue:c}"
        Return rVal
    End Get
End Property
Public ReadOnly Property RefundedValue_Label As String
    Get
        Dim rVal As String = ""
        If Not UserGetLabelDsc("RefundedValue", rVal) Then rVal = Language.GetLanguageString("RefundedValue", "Refunded Value")
        Return rVal
    End Get
End Property
Public ReadOnly Property RefundedValue_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("RefundedValue")
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideField
                Return False
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowField
                Return True
            Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowRequired
                ' A refunded value of zero is treated as empty, so a transaction with nothing
                ' refunded hides this field under ShowRequired.
                If RefundedValue = Nothing Then Return False Else Return True
        End Select
        Return False
    End Get
End Property

''' <summary>
''' The abbreviation comes from GetAbbrv when that yields text; otherwise it is derived from
''' DisplayName, so it changes whenever the display name does.
''' </summary>
Public Overrides ReadOnly Property AbbrvDsc() As String
    Get
        Dim rVal As String = GetAbbrv()
        ' The blank test also catches Nothing, so either result from GetAbbrv falls through to the
        ' derived abbreviation.
        If rVal = "" Then rVal = CoreFunctions.GetAbbreviation(DisplayName)
        Return rVal
    End Get
End Property

''' <summary>
''' The display name is taken entirely from the base class's GetDisplayName; nothing in this class
''' adds model fields to it.
''' </summary>
Public Overrides ReadOnly Property DisplayName As String
    Get
        Dim rVal As String

        rVal = GetDisplayName()

        Return rVal
    End Get
End Property

#End Region

    ''' <summary>
    ''' Loads one transaction by its Guid and stores it as the wrapped model; callers should inspect
    ''' the returned reply context before relying on the new values.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' A new proxy is created on every call, so no proxy state is shared between loads.
        Dim dp As New DataProxy.CardTransactionProxy
        Dim context As ServerLKModelReplyContext(Of LKCardTransactionModel)

        ' The second argument is passed as False on every call from here; its meaning lies with
        ' the proxy method.
        context = Await dp.CardTransactionLookupItemAsync(ID, False)

        ' On failure the proxy's reply is converted and returned, and the current model is left
        ' unchanged because the assignment below is skipped.
        If Not context.Success Then Return context.ToServerReplyContext

        ' This auto-property's setter raises no change notification of its own, so bound views
        ' pick up the new values only when something else prompts a refresh.
        Me.LKCardTransactionModel = context.Model

        ' Success is reported with a newly built reply context rather than the proxy's own reply,
        ' so details carried on the proxy's successful reply are not passed back.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function

End Class
