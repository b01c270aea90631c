' Exposes the fields of a receipt record to bound editors as properties, each with label,
' visibility, tooltip and sometimes checkbox or formatted-text companions. Every value getter
' reads in a fixed order: a fixed value in design mode, then the typed ItemModel, then the
' LKDLReceiptViewModel lookup by field name, and finally Nothing. Every value setter works only
' when ItemModel exists. It saves the old value, lets ChangePropertyValue apply the new one,
' raises change notifications for the value and the companions that depend on it, and then marks
' the model, the view model and, when attached, the parent collection as modified. The companion
' properties read back through the value getters, so they follow whichever source is active.
Imports System.Threading
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models.DLReceiptModel

Partial Public Class DLReceiptViewModel
    ''' <summary>
    ''' Builds the list again on each read from CoreFunctions.GetEnumList, as enum/text pairs sorted
    ''' by their text rather than by enum value, so a bound list shows the entries alphabetically.
    ''' </summary>
    Public ReadOnly Property ReceiptTypeEnums As IEnumerable(Of KeyValuePair(Of ReceiptTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of ReceiptTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property
    ''' <summary>
    ''' Finds the pair whose key equals ReceiptType. If no pair matches, FirstOrDefault returns the
    ''' default KeyValuePair, whose text is Nothing, so callers must not assume a non-empty caption.
    ''' </summary>
    Public ReadOnly Property SelectedReceiptType As KeyValuePair(Of ReceiptTypeEnum, String)
        Get
            Return ReceiptTypeEnums.Where(Function(x) x.Key = Me.ReceiptType).FirstOrDefault
        End Get
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase. Reading or writing this property reads or writes the same
    ''' storage, so every field property below depends on ItemModelBase being set.
    ''' </summary>
    Public Property ItemModel As Models.DLReceiptModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Models.DLReceiptModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' In the getter, ItemModel takes priority over LKDLReceiptViewModel. A lookup value is used
    ''' only when no model is loaded, and with neither source present the result is Nothing.
    ''' </summary>
    <VSEditor("tblDLReceipt", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AcademicYear.HasValue Then
                    result = ItemModel.AcademicYear
                Else
                    result = Nothing
                End If
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                ' Reads by the literal field name, so the string must stay in step with the
                ' property name if either is renamed.
                result = Me.LKDLReceiptViewModel.GetValue(Of Guid?)("AcademicYear")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is silently dropped. Values that came only from
            ' LKDLReceiptViewModel cannot be written back through this property.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified receives the
                ' value that was replaced, not the new one.
                Dim oldValue As Guid? = ItemModel.AcademicYear
                ' The notifications go out only when ChangePropertyValue returns True. The Visible
                ' and lookup companions are refreshed here because both are computed from
                ' AcademicYear.
                If Me.ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_Visible")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These modified flags are set even when ChangePropertyValue reported no change,
                ' so assigning the same value still marks the record, the view model and the
                ' parent collection as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True, which keeps a detached
                ' view model from reaching a collection it is not part of.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid?)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills result and returns True when a user-defined label exists. Otherwise
    ''' the language resource keyed "AcademicYear" is used, with "Academic Year" as its default
    ''' text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived entirely from whether AcademicYear has a value. No separate
    ''' flag is stored.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' Read before any change so that PropertyModified gets the checkbox state as it was.
            Dim wasChecked As Boolean = AcademicYear.HasValue
            If Not value Then
                AcademicYear = Nothing
            ElseIf AvailableAcademicYearLK.Count = 0 Then
                DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
            Else
                ' Ticking the box picks the first available year. With entries A, B and C it
                ' assigns A, even when another year was already selected, because nothing checks
                ' the current value first.
                AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
                RaisePropertyChanged("AcademicYear_AcademicYearLK")
            End If
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            ' The notifications and the PropertyModified call run on every path, including the
            ' no-years message path where nothing changed.
            PropertyModified(Of Boolean)("AcademicYear_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden always gives False and Visible always gives True. Normal gives True while editing,
    ''' and in View mode only when AcademicYear has a value, so empty fields disappear from
    ''' read-only views. Any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AcademicYear.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever UserDefinedToolTip gives for the field. There is no language-resource
    ''' fallback here, unlike InvoiceTransID_ToolTip.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AcademicYear")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read order and the same setter sequence as AcademicYear, and also refreshes
    ''' CardTransaction_CardTransactionLK after a change.
    ''' </summary>
    <VSEditor("tblDLReceipt", "CardTransaction")>
    Public Property CardTransaction As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.CardTransaction.HasValue Then
                    result = ItemModel.CardTransaction
                Else
                    result = Nothing
                End If
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of Guid?)("CardTransaction")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.CardTransaction
                If Me.ChangePropertyValue(ItemModel.CardTransaction, value, "CardTransaction") Then
                    RaisePropertyChanged("CardTransaction")
                    RaisePropertyChanged("CardTransaction_Visible")
                    RaisePropertyChanged("CardTransaction_CardTransactionLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid?)("CardTransaction", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction", result) Then
                result = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Only unticking has an effect on the value. Ticking the box assigns nothing, so the getter
    ''' stays False until CardTransaction is set some other way.
    ''' </summary>
    Public Property CardTransaction_IsChecked As Boolean
        Get
            Return CardTransaction.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = CardTransaction.HasValue
            If Not value Then
                ' Assigning Nothing goes through the CardTransaction setter, which updates the
                ' model and the modified flags only when ItemModel exists.
                CardTransaction = Nothing
            End If
            RaisePropertyChanged("CardTransaction_IsChecked")
            RaisePropertyChanged("CardTransaction_Visible")
            PropertyModified(Of Boolean)("CardTransaction_IsChecked", wasChecked, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not CardTransaction.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CardTransaction")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column ChequeNo of tblDLReceipt with MaxLength 8. The
    ''' setter below does not check the length itself.
    ''' </summary>
    <VSEditor("tblDLReceipt", "ChequeNo", MaxLength:=8)>
    Public Property ChequeNo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ChequeNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ChequeNo
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of String)("ChequeNo")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so ChequeNo cannot be cleared to Nothing
            ' through this setter; an empty string is accepted instead.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ChequeNo
                If Me.ChangePropertyValue(ItemModel.ChequeNo, value, "ChequeNo") Then
                    RaisePropertyChanged("ChequeNo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("ChequeNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ChequeNo_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ChequeNo", result) Then
                result = XperiosLanguage.GetLanguageString("ChequeNo", "Cheque No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ChequeNo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("ChequeNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing Nothing with "" is True, so in View mode the
                        ' field is hidden both when ChequeNo is Nothing and when it is empty.
                        If ChequeNo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ChequeNo_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ChequeNo")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Debtor property. Because the type is a non-nullable Guid, the final
    ''' Nothing in the getter yields the default Guid rather than a null.
    ''' </summary>
    Public Overrides Property Debtor As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Debtor
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of Guid)("Debtor")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Debtor
                ' After a change, the Debtor_DebtorLK companion is refreshed together with Debtor.
                ' Debtor_Visible is not refreshed because it does not depend on the value.
                If Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor", result) Then
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under Normal both View and edit modes give True, so unlike the nullable fields Debtor stays
    ''' visible even when unset. Only Hidden or an unrecognised result hides it.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Debtor")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same read order and setter sequence as Debtor, but only InvoiceTransID itself is
    ''' re-notified, since no lookup or visibility companion depends on its value.
    ''' </summary>
    Public Overrides Property InvoiceTransID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.InvoiceTransID
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of Guid)("InvoiceTransID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.InvoiceTransID
                If Me.ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    RaisePropertyChanged("InvoiceTransID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("InvoiceTransID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with Debtor, the Normal case gives True in every view mode.
    ''' </summary>
    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("InvoiceTransID")
            ' When no user tooltip exists, this falls back to the language resource
            ' "InvoiceTransID_ToolTip" with an empty default, so the result is empty unless that
            ' resource is defined.
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' String field with the same read order as ChequeNo. It overrides the base Narrative property,
    ''' so base-class code reading Narrative gets the ItemModel or lookup value.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Narrative
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of String)("Narrative")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' As with ChequeNo, Nothing is discarded, so clearing the narrative requires assigning
            ' an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Narrative
                If Me.ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                    RaisePropertyChanged("Narrative")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("Narrative", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Narrative", result) Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" compare equal in Visual Basic, so a missing or blank
                        ' narrative is hidden in View mode.
                        If Narrative = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Narrative")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply custom text and return True. Otherwise a set date is
    ''' rendered with the current UI culture as a two-digit day, abbreviated month name and
    ''' two-digit year. An unset date gives "".
    ''' </summary>
    Public ReadOnly Property PaySlipDate_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("PaySlipDate", result) Then
                If PaySlipDate.HasValue Then
                    ' CurrentUICulture decides the month abbreviation, so the same date can show
                    ' different month text on machines with different UI languages.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaySlipDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date field. The setter re-notifies PaySlipDate_Formatted and PaySlipDate_Visible
    ''' because both are computed from this value.
    ''' </summary>
    <VSEditor("tblDLReceipt", "PaySlipDate")>
    Public Property PaySlipDate As DateTime?
        Get
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PaySlipDate.HasValue Then
                    result = ItemModel.PaySlipDate
                Else
                    result = Nothing
                End If
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of DateTime?)("PaySlipDate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.PaySlipDate
                If Me.ChangePropertyValue(ItemModel.PaySlipDate, value, "PaySlipDate") Then
                    RaisePropertyChanged("PaySlipDate")
                    ' Without this notification a bound text showing the formatted date would keep
                    ' the previous text after the date changes.
                    RaisePropertyChanged("PaySlipDate_Formatted")
                    RaisePropertyChanged("PaySlipDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of DateTime?)("PaySlipDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaySlipDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PaySlipDate", result) Then
                result = XperiosLanguage.GetLanguageString("PaySlipDate", "Pay Slip Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The checkbox reports True exactly when PaySlipDate has a value.
    ''' </summary>
    Public Property PaySlipDate_IsChecked As Boolean
        Get
            Return PaySlipDate.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = PaySlipDate.HasValue
            ' Ticking assigns today's date with the time part removed, replacing any date already
            ' present. Unticking assigns Nothing. Both go through the PaySlipDate setter, so they
            ' need ItemModel to have any effect.
            PaySlipDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
            RaisePropertyChanged("PaySlipDate_IsChecked")
            RaisePropertyChanged("PaySlipDate_Visible")
            ' wasChecked was taken before the assignment, so PropertyModified receives the
            ' checkbox state from before the change.
            PropertyModified(Of Boolean)("PaySlipDate_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule as AcademicYear_Visible. In View mode under Normal, an unset date
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property PaySlipDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("PaySlipDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PaySlipDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaySlipDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("PaySlipDate")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column PaySlipNo of tblDLReceipt with MaxLength 16. The
    ''' getter uses the same order as the other fields: design mode, then ItemModel, then the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblDLReceipt", "PaySlipNo", MaxLength:=16)>
    Public Property PaySlipNo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(PaySlipNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.PaySlipNo
            ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                result = Me.LKDLReceiptViewModel.GetValue(Of String)("PaySlipNo")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is ignored here as well, and the modified flags are set even when
            ' ChangePropertyValue reports the value as unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PaySlipNo
                If Me.ChangePropertyValue(ItemModel.PaySlipNo, value, "PaySlipNo") Then
                    RaisePropertyChanged("PaySlipNo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("PaySlipNo", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins. Otherwise the resource "PaySlipNo" is used, with the default text
    ''' "Pay Slip No".
    ''' </summary>
    Public ReadOnly Property PaySlipNo_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PaySlipNo", result) Then
                result = XperiosLanguage.GetLanguageString("PaySlipNo", "Pay Slip No")
            End If
            Return result
        End Get
    End Property

End Class
