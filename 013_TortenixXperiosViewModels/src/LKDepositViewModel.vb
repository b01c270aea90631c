' Wraps one deposit record for display. It exposes each field of the LKDepositModel held in the
' base class as a read-only value, and most fields also get a label, a visibility flag and
' sometimes formatted text. Every value getter returns fixed values when Bootstrapper.IsDesignMode
' is set or no model is loaded, and otherwise the model's own value. Labels, formatting and
' visibility first ask base-class user hooks keyed by the field name, and use built-in rules only
' when those hooks give no answer. EnsureItemLoadedAsync fills the model from DepositProxy on
' first use, and setting the model raises PropertyChanged.
Imports Tortenix.Xperios.Models
Imports System.Threading
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

''' <summary>
''' Keeps no state of its own: the deposit record lives in the base class's LKBaseModel, so this
''' class and the base code see the same object.
''' </summary>
Public Class LKDepositViewModel : Inherits LKBaseViewModel : Implements ILKDepositViewModel
    Public Sub New()
        MyBase.New()
    End Sub

    ' Properties
    Public Property LKDepositModel As LKDepositModel Implements ILKDepositViewModel.LKDepositModel
        Get
            ' The base holds the model as LKBaseModel, and this getter returns it converted to
            ' LKDepositModel, so every value property below reads that one base-held instance.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKDepositModel)
            MyBase.LKBaseModel = value
            ' Notification is raised under the name LKDepositModel only; this setter raises no
            ' separate change event for TransDate, Narrative or the other derived properties.
            RaisePropertyChanged("LKDepositModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID so that it comes from the deposit record when one is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so the designer gets fixed values even when a model is
            ' set, and a missing model takes the same branch instead of throwing.
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDepositModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim l As String = ""
            ' UserGetLabelDsc is consulted first with the field key. When it returns True, l is
            ' returned as that call left it, and only on False is the language lookup used with
            ' the key and fallback text; every other _Label property follows this same order.
            If UserGetLabelDsc("TransID", l) = False Then
                l = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            ' Maps the user visibility setting: Hide gives False, Show gives True, and any value
            ' not matched below also gives False. For TransID, Notspecified shows the field
            ' unconditionally.
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate As Date Implements ILKDepositViewModel.TransDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                ' CDate parses this string by the current culture's rules, giving the fixed date
                ' used in design mode or when no model is loaded.
                Return CDate("01-Jan-2000")
            Else
                Return LKDepositModel.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim l As String = ""
            ' A formatted value supplied by the user hook wins, and the built-in pattern applies
            ' only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("TransDate", l) = False Then
                ' The fallback gives a two-digit day, an abbreviated month name and a two-digit
                ' year joined by hyphens, with the month name taken from CurrentUICulture.
                l = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("TransDate", l) = False Then
                l = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the date is hidden when it equals Nothing, which
                    ' for a Date is the default value Date.MinValue; the fixed design-mode date is
                    ' not that value, so the designer shows it.
                    If TransDate = Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements ILKDepositViewModel.TransValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                ' This design value is non-zero, so TransValue_Visible shows the field in the
                ' designer when visibility is not specified.
                Return 1
            Else
                Return LKDepositModel.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("TransValue", l) = False Then
                ' No format provider is passed, so the "c" currency format takes symbol,
                ' separators and decimals from the current thread culture, not the UI culture used
                ' for dates.
                l = String.Format("{0:c}", TransValue)
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("TransValue", l) = False Then
                l = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero amounts are hidden unless a Show setting overrides; a negative amount
                    ' is non-zero and is shown.
                    If TransValue = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType As Byte Implements ILKDepositViewModel.ReceiptType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                ' ReceiptType_Formatted turns this design value 0 into "Cash".
                Return 0
            Else
                Return LKDepositModel.ReceiptType
            End If
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("ReceiptType", l) = False Then
                ' Only 0, 1 and 4 have built-in text, so any other byte, e.g. 2 or 3, yields an
                ' empty string. A formatted value from the user hook bypasses this mapping
                ' entirely.
                Select Case ReceiptType
                    Case 0
                        l = "Cash"
                    Case 1
                        l = "Cheque"
                    Case 4
                        l = "Online"
                    Case Else
                        l = ""
                End Select
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ReceiptType", l) = False Then
                l = XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each receipt option has its own visibility key (ReceiptType_Cash, ReceiptType_Cheque,
    ''' ReceiptType_Online), so one option can be hidden while the ReceiptType field stays visible;
    ''' each option is shown when unspecified.
    ''' </summary>
    Public ReadOnly Property ReceiptType_Cash_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Cash")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Cheque_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Cheque")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Online_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Online")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Narrative As String Implements ILKDepositViewModel.Narrative
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return "(Narrative Value)"
            Else
                Return LKDepositModel.Narrative
            End If
        End Get
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("Narrative", l) = False Then
                l = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's = on strings treats Nothing as equal to "", so a null Narrative is
                    ' hidden just like an empty one, while the non-empty design-mode text is
                    ' shown.
                    If Narrative = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor As Guid Implements ILKDepositViewModel.Debtor
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                ' Debtor, SourceID, CardTransaction and RefundCardTransaction all return this same
                ' fixed Guid in design mode or without a model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDepositModel.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("Debtor", l) = False Then
                l = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType As Byte Implements ILKDepositViewModel.SourceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return 1
            Else
                Return LKDepositModel.SourceType
            End If
        End Get
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("SourceType", l) = False Then
                l = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceID As Guid? Implements ILKDepositViewModel.SourceID
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When the model's SourceID has no value, Nothing is returned, giving a Guid? with
                ' HasValue False that SourceID_Visible hides under Notspecified. The design-mode
                ' branch returns a value with HasValue True, so the field shows in the designer.
                If LKDepositModel IsNot Nothing AndAlso LKDepositModel.SourceID.HasValue = True Then Return LKDepositModel.SourceID Else Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("SourceID", l) = False Then
                l = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SourceID.HasValue = False Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction As Guid? Implements ILKDepositViewModel.CardTransaction
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' An absent CardTransaction stays Nothing rather than becoming a Guid, so
                ' CardTransaction_Visible can hide it by default.
                If LKDepositModel IsNot Nothing AndAlso LKDepositModel.CardTransaction.HasValue = True Then Return LKDepositModel.CardTransaction Else Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("CardTransaction", l) = False Then
                l = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CardTransaction.HasValue = False Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundDate As Date? Implements ILKDepositViewModel.RefundDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                ' An absent refund date is returned as Nothing, which RefundDate_Formatted renders
                ' as an empty string and RefundDate_Visible hides unless Show is set.
                If LKDepositModel IsNot Nothing AndAlso LKDepositModel.RefundDate.HasValue = True Then Return LKDepositModel.RefundDate Else Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RefundDate_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("RefundDate", l) = False Then
                ' Without a value, l stays empty. With one, String.Format formats the underlying
                ' Date, so the same dd-MMM-yy pattern and UI culture as TransDate_Formatted apply.
                If RefundDate.HasValue Then
                    l = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RefundDate)
                End If
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property RefundDate_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("RefundDate", l) = False Then
                l = XperiosLanguage.GetLanguageString("RefundDate", "Refund Date")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property RefundDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If RefundDate.HasValue = False Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction As Guid? Implements ILKDepositViewModel.RefundCardTransaction
        Get
            If Bootstrapper.IsDesignMode OrElse LKDepositModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Follows the same pattern as CardTransaction: a missing refund card transaction
                ' yields Nothing, and RefundCardTransaction_Visible hides it when visibility is
                ' not specified.
                If LKDepositModel IsNot Nothing AndAlso LKDepositModel.RefundCardTransaction.HasValue = True Then Return LKDepositModel.RefundCardTransaction Else Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("RefundCardTransaction", l) = False Then
                l = XperiosLanguage.GetLanguageString("RefundCardTransaction", "Refund Card Transaction")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If RefundCardTransaction.HasValue = False Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display text comes entirely from the base class's GetDisplayName, with nothing
            ' deposit-specific added here.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the deposit only when no model is present. If one is already set, the ID argument is
    ''' ignored and no server call is made. Inside this function the parameter ID hides the ID
    ''' property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKDepositModel Is Nothing Then
            Dim d As ServerLKModelReplyContext(Of LKDepositModel) = Await (New DepositProxy).DepositLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned and the model is left
            ' Nothing, so a later call tries the lookup again.
            If d.Success = False Then Return d.ToServerReplyContext
            ' Assigning through the property stores the model in LKBaseModel and raises
            ' PropertyChanged for LKDepositModel, so bound views refresh.
            Me.LKDepositModel = d.Model
        End If
        ' A freshly constructed ServerReplyContext is returned both after a successful load and
        ' when the model was already present.
        Return New ServerReplyContext
    End Function

End Class
