' Exposes one receipt ledger record to a bound view by turning each model field into a raw value,
' a display label and a visibility flag, with a formatted string for some fields. Every raw value
' is read from LKDLReceiptModel, which is stored in the inherited LKBaseModel, and falls back to a
' fixed placeholder in design mode or while no model is set. Labels try a provider through
' UserGetLabelDsc before falling back to XperiosLanguage, and formatted values try
' UserGetFormattedValue before a local format. Visibility asks UserCodeCheckVisibility first and,
' when that answers Notspecified, decides from the field's own data. EnsureItemLoadedAsync fetches
' the model through DLReceiptProxy when none is held, and from then on the properties return
' server data instead of placeholders.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.ViewModels.ViewModelUtility
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

''' <summary>
''' Declares no fields of its own, so all state lives in the inherited LKBaseModel and replacing the
''' model changes what every property below returns.
''' </summary>
Public Class LKDLReceiptViewModel
    Inherits LKLedgerTransactionViewModel
    Implements ILKDLReceiptViewModel

    ''' <summary>
    ''' Creates a blank RecordType ViewModel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The base constructor leaves the model unset, so until a model is assigned or loaded the
        ' getters return placeholders, for example TransNo 1 and ChequeNo "(ChequeNo Value)".
        MyBase.New()
    End Sub
#Region "Raw Values"

    'the holder of the model
    Public Property LKDLReceiptModel As LKDLReceiptModel Implements ILKDLReceiptViewModel.LKDLReceiptModel
        Get
            ' Reads go straight to the inherited storage, so a model placed in LKBaseModel by
            ' other code is seen here as well.
            Return LKBaseModel
        End Get
        Set(value As LKDLReceiptModel)
            LKBaseModel = value
            ' The change notice names only this property; the computed properties below are not
            ' named here and give new results on their next read.
            RaisePropertyChanged("LKDLReceiptModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' A missing model yields a fixed placeholder Guid rather than a dereference of
            ' Nothing, so reading ID before loading does not throw.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKDLReceiptModel.ID
        End Get
    End Property


    Public ReadOnly Property TransNo As Integer Implements ILKDLReceiptViewModel.TransNo
        Get
            ' The placeholder 1 is non-zero, so TransNo_Visible shows the field in design mode
            ' when no rule is set.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return 1 Else Return LKDLReceiptModel.TransNo
        End Get
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            ' Label pattern shared by every _Label property: when the provider call returns True,
            ' whatever strResult then holds is returned unchanged, which is why the True branch is
            ' empty.
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("TransNo", strResult) = True Then
                'return result
            Else
                ' The field name is the lookup key and the second argument is the English text
                ' used when no translation is found.
                strResult = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            ' Visibility pattern shared by every _Visible property: Hide gives False, Show gives
            ' True, Notspecified defers to a data test, and any other enum value gives False.
            Select Case UserCodeCheckVisibility("TransNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' For example, a TransNo of 0 hides the field, and any other number shows it.
                    If TransNo = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements ILKDLReceiptViewModel.TransValue
        Get
            ' The placeholder 1 keeps TransValue_Visible True and gives the currency format a
            ' visible sample.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return 1 Else Return LKDLReceiptModel.TransValue
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetFormattedValue("TransValue", strResult) = True Then
                'return result
            Else
                ' "{0:c}" formats with the thread's current culture, so 12.5 becomes "£12.50"
                ' under en-GB.
                strResult = String.Format("{0:c}", TransValue)
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("TransValue", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only an exact zero hides the value, so negative amounts are still shown.
                    If TransValue = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType As Byte Implements ILKDLReceiptViewModel.ReceiptType
        Get
            ' The placeholder 0 maps to "Cash" in ReceiptType_Formatted.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return 0 Else Return LKDLReceiptModel.ReceiptType
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Formatted As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetFormattedValue("ReceiptType", strResult) = True Then
                'return result
            Else
                ' The fallback returns directly from each Case instead of through strResult. Code
                ' 7 and every code above 9 give an empty string.
                Select Case ReceiptType
                    Case 0 : Return "Cash"
                    Case 1 : Return "Cheque"
                    Case 2 : Return "DirectDebit"
                    Case 3 : Return "Card"
                    Case 4 : Return "Online"
                    Case 5 : Return "Other"
                    Case 6 : Return "Transfer"
                    Case 8 : Return "Returned"
                    Case 9 : Return "None"
                    Case Else : Return ""
                End Select
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("ReceiptType", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Unlike TransNo, the receipt type is shown under Notspecified even when its
                    ' value is 0, because 0 is a real code ("Cash").
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ReceiptType_Cash_Visible As Boolean
        Get
            ' Per-option flags, keyed as "ReceiptType_" plus the option name, let user code hide
            ' individual receipt type choices. None of them looks at the current ReceiptType, and
            ' each is shown by default.
            Select Case UserCodeCheckVisibility("ReceiptType_Cash")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Cheque_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Cheque")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_DirectDebit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_DirectDebit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Card_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Card")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Online_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Online")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Other_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Other")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Transfer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Transfer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReceiptType_Returned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_Returned")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option flags cover the same codes that ReceiptType_Formatted names, and there is none
    ''' for the unnamed code 7.
    ''' </summary>
    Public ReadOnly Property ReceiptType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReceiptType_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChequeNo As String Implements ILKDLReceiptViewModel.ChequeNo
        Get
            ' The non-empty placeholder makes ChequeNo_Visible True in design mode.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return "(ChequeNo Value)" Else Return LKDLReceiptModel.ChequeNo
        End Get
    End Property

    Public ReadOnly Property ChequeNo_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("ChequeNo", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("ChequeNo", "Cheque No")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ChequeNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChequeNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so a ChequeNo of Nothing
                    ' hides the field instead of throwing.
                    If ChequeNo = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor As Guid Implements ILKDLReceiptViewModel.Debtor
        Get
            ' Debtor is a non-nullable Guid, so a missing model is covered by a placeholder and
            ' never by Nothing.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKDLReceiptModel.Debtor
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("Debtor", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Debtor is shown under Notspecified no matter what it holds, so no data test
                    ' is applied here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID As Guid Implements ILKDLReceiptViewModel.InvoiceTransID
        Get
            ' Same placeholder rule as Debtor. InvoiceTransID_Visible below also never tests the
            ' value.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKDLReceiptModel.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("InvoiceTransID", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction As Guid? Implements ILKDLReceiptViewModel.CardTransaction
        Get
            ' Without a model this returns a placeholder value, not Nothing, so
            ' CardTransaction_Visible is True before loading. Nothing can only come from the
            ' model's own field.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(LKDLReceiptModel Is Nothing, Nothing, LKDLReceiptModel.CardTransaction)
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("CardTransaction", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' When no rule is set, the field is visible only if the loaded model actually
                    ' carries a card transaction reference.
                    If CardTransaction Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PaySlipNo As String Implements ILKDLReceiptViewModel.PaySlipNo
        Get
            ' The non-empty placeholder keeps PaySlipNo_Visible True in design mode.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return "(PaySlipNo Value)" Else Return LKDLReceiptModel.PaySlipNo
        End Get
    End Property

    Public ReadOnly Property PaySlipNo_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("PaySlipNo", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("PaySlipNo", "Pay Slip No")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PaySlipNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaySlipNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with ChequeNo, a PaySlipNo of Nothing compares equal to "" and hides the
                    ' field.
                    If PaySlipNo = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaySlipDate As Date? Implements ILKDLReceiptViewModel.PaySlipDate
        Get
            ' The placeholder date gives PaySlipDate a value, so the formatted text and visibility
            ' have something to show in design mode.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return CDate("01-Jan-2000") Else Return If(LKDLReceiptModel Is Nothing, Nothing, LKDLReceiptModel.PaySlipDate)
        End Get
    End Property

    Public ReadOnly Property PaySlipDate_Formatted As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetFormattedValue("PaySlipDate", strResult) = True Then
                'return result
            Else
                ' With no date, strResult stays "", so the view shows empty text and never formats
                ' Nothing.
                If PaySlipDate.HasValue = True Then
                    ' This uses the UI culture for month names, while TransValue's currency format
                    ' uses the current culture. For example, 5 March 2024 becomes "05-Mar-24" in
                    ' English cultures.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaySlipDate)
                End If
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PaySlipDate_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("PaySlipDate", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("PaySlipDate", "Pay Slip Date")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property PaySlipDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaySlipDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A nullable date with no value hides the field unless a rule says Show.
                    If PaySlipDate Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid? Implements ILKDLReceiptViewModel.AcademicYear
        Get
            ' Same shape as CardTransaction: without a model, a placeholder Guid is returned
            ' instead of Nothing.
            If Bootstrapper.IsDesignMode OrElse LKDLReceiptModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(LKDLReceiptModel Is Nothing, Nothing, LKDLReceiptModel.AcademicYear)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strResult As String = ""
            'attempt to resolve this through providers
            If UserGetLabelDsc("AcademicYear", strResult) = True Then
                'return result
            Else
                strResult = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            'return result
            Return strResult
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' An unset academic year hides the field unless user code forces it to show.
                    If AcademicYear Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Commands"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Loads only while no model is held. If a model is already present, the ID argument is not
    ''' used and no server call is made, so calling this with a different ID does not replace the
    ''' current record.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKDLReceiptModel Is Nothing Then
            ' A new proxy is created for each call, and the lookup is awaited before the model is
            ' touched.
            Dim reply = Await New DLReceiptProxy().DLReceiptLookupItemAsync(ID)
            ' On failure the model stays Nothing, so the properties keep returning placeholders,
            ' and the caller receives the failure converted to a ServerReplyContext.
            If reply.Success = False Then Return reply.ToServerReplyContext
            ' Assigning through the property rather than LKBaseModel raises the LKDLReceiptModel
            ' change notice for bound views.
            LKDLReceiptModel = reply.Model
        End If
        ' The same fresh ServerReplyContext is returned after a load and when nothing needed
        ' loading, so callers cannot tell the two cases apart from this result.
        Return New ServerReplyContext
    End Function

#End Region

End Class
