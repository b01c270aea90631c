' Presents one card transaction record to a bound view and writes edits back to it. Each field
' getter reads the wrapped CardTransactionModel when one is set, falls back to the
' LKCardTransactionViewModel lookup when it is not, and otherwise returns the type's default. Each
' setter stores into the model and then raises the model, item and, when attached,
' parent-collection modified flags before reporting the old value through PropertyModified.
' Companion _Label, _Visible, _ToolTip and _Formatted properties ask user hooks first and use
' built-in defaults only when a hook supplies nothing. Setters read ItemModel without a check, so
' a model must be assigned before any field is written.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class CardTransactionViewModel
    Inherits ListModifyItemBaseViewModel

#Region " ViewModel Properties "

    ''' <summary>
    ''' Typed backing store for ParentCollection. The setter copies it into the base class's
    ''' ParentListCollection so both references name the same collection.
    ''' </summary>
    Private m_ParentCollection As CardTransactionViewModelCollection
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_ParentCardTransaction_CardTransactionLK As LKCardTransactionViewModel

    ''' <summary>
    ''' Overloads hides the base member by name, giving callers a CardTransactionViewModelCollection
    ''' instead of the base collection type.
    ''' </summary>
    Public Overloads Property ParentCollection As CardTransactionViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As CardTransactionViewModelCollection)
            ' The empty name tells ChangePropertyValue not to raise a notification itself. The
            ' explicit RaisePropertyChanged below does that, and only when the helper reports that
            ' the reference changed.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' Keeps the base class's untyped parent reference in step. Without it, base logic
                ' that works on ParentListCollection would still see the previous collection. It
                ' is assigned only on a real change.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' No field of its own. The model lives in the base's ItemModelBase, and this property only
    ''' narrows its type.
    ''' </summary>
    Public Overloads Property ItemModel As CardTransactionModel
        Get
            ' The base value is returned as CardTransactionModel through an implicit conversion,
            ' so it fails at run time if the base holds a model of another type.
            Return MyBase.ItemModelBase
        End Get
        Set(value As CardTransactionModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

End Class

Partial Public Class CardTransactionViewModel

#Region " Model Properties "

#Region " CardTransaction "
    ''' <summary>
    ''' Metadata pairing this property with the CardTransaction column of tblCardTransaction for the
    ''' editor.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransaction")>
    Public Property CardTransaction() As Guid
        Get
            ' In design mode a fixed placeholder is returned before the model is touched, so a
            ' designer can render the view with no data loaded.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Source precedence is the loaded model first, then the lookup row, then the default.
            ' A view model built only from a lookup can still display values.
            If ItemModel IsNot Nothing Then
                Return ItemModel.CardTransaction
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                ' In lookup mode this value comes from the lookup's "ID" column. The other fields
                ' each read a column named after themselves.
                Return LKCardTransactionViewModel.GetValue(Of System.Guid)("ID")
            Else
                ' Nothing converts to the default Guid here, because the property type is a value
                ' type.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue writes the new one. After that
            ' call the model already holds the new value, and PropertyModified would get the wrong
            ' old value.
            Dim oldVal As Guid = ItemModel.CardTransaction
            ' The notification is raised only when the helper reports that the stored value
            ' differed. Assigning the same Guid again raises no PropertyChanged.
            If ChangePropertyValue(ItemModel.CardTransaction, value, "CardTransaction") Then
                RaisePropertyChanged("CardTransaction")
            End If
            ' This step and the flags below run whether or not the value changed, so even an
            ' identical assignment marks the model, the item and the parent as modified.
            DirectCast(ItemModel, BaseModel).MarkAsModified()
            ' The dirty state reaches the parent collection only while this item is attached.
            ' Attached therefore requires ParentCollection to be non-null.
            If Attached Then
                ParentCollection.Modified = True
            End If
            ' The item-level flag is set after the model and parent flags, so all three are set by
            ' the time PropertyModified runs.
            Modified = True
            ' Called last, with the field name and the value before the edit. Any handler behind
            ' it sees the model already updated.
            PropertyModified("CardTransaction", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Caption text for the field. A user hook fills ReturnValue by reference; if it returns False,
    ''' the text is looked up by key with "Card Transaction" as the fallback.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Label() As String
        Get
            Dim ReturnValue As String = ""
            ' UserGetLabelDsc returns True when it has supplied a label. Only False leads to the
            ' default lookup.
            If Not UserGetLabelDsc("CardTransaction", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("CardTransaction", "Card Transaction")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The user hook decides visibility. VisibleAuto falls through to the built-in rule, which for
    ''' this field shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Visible() As Boolean
        Get
            ' Any hook result other than the three handled values leaves the Select without a
            ' Return, so the getter yields the Boolean default, False.
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    ' Both branches return True, so under VisibleAuto this field is shown whatever
                    ' the ViewMode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins. An empty result falls back to a generic prompt.
    ''' </summary>
    Public ReadOnly Property CardTransaction_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("CardTransaction")
            ' VB's = treats Nothing and "" as equal, so a hook that returns Nothing also gets the
            ' default prompt.
            If ReturnValue = "" Then
                Return "Enter CardTransaction"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " Debtor "
    ''' <summary>
    ''' Column metadata for Debtor in tblCardTransaction.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Debtor")>
    Public Property Debtor() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                ' The lookup fallback reads the "Debtor" column of the card transaction lookup.
                Return LKCardTransactionViewModel.GetValue(Of System.Guid)("Debtor")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' As with CardTransaction, ItemModel must be non-null here because it is read before
            ' anything is checked.
            Dim oldVal As Guid = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
            End If
            DirectCast(ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Debtor", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label uses the "Debtor" key, with the same text as its fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Debtor", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The VisibleAuto rule shows Debtor in every view mode. A hook value outside the three cases
    ''' yields False.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter Debtor" when no user tooltip is supplied.
    ''' </summary>
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Debtor")
            If ReturnValue = "" Then
                Return "Enter Debtor"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " TransDate "
    ''' <summary>
    ''' Display string for TransDate. A user formatter may supply it; otherwise it is built from the
    ''' raw date.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("TransDate", ReturnValue) Then
                ' The format gives a two-digit day, the month abbreviation from the current UI
                ' culture and a two-digit year. The UI culture is passed explicitly, so month
                ' names follow the display language and not the formatting culture.
                ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Column metadata for TransDate.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public Property TransDate() As Date
        Get
            ' The design-time placeholder is a string converted implicitly to Date, so the parse
            ' depends on the current culture's date rules.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

            If ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of Date)("TransDate")
            Else
                ' With no model and no lookup, the default Date is returned. TransDate_Visible
                ' treats that value as empty.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            Dim oldVal As Date = ItemModel.TransDate
            If ChangePropertyValue(ItemModel.TransDate, value, "TransDate") Then
                RaisePropertyChanged("TransDate")
                ' TransDate_Formatted is derived from TransDate, so its notification is raised
                ' alongside it to keep bound text in sync.
                RaisePropertyChanged("TransDate_Formatted")
            End If
            DirectCast(ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TransDate", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label uses key "TransDate" with the fallback "Trans Date".
    ''' </summary>
    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TransDate", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Unlike the Guid fields, this VisibleAuto rule can hide the field.
    ''' </summary>
    Public ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' In Permissions mode a date equal to the default Date counts as unset and
                        ' hides the field. Any other date shows it.
                        If TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("TransDate")
            If ReturnValue = "" Then
                Return "Enter TransDate"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " TransValue "
    ''' <summary>
    ''' Display string for TransValue. A user formatter may supply it; otherwise it is built from
    ''' the raw value.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("TransValue", ReturnValue) Then
                ' No provider is passed, so the "c" currency format uses the thread's current
                ' culture and not the UI culture used for TransDate. For example, 1234.5 under
                ' en-GB gives "£1,234.50".
                ReturnValue = String.Format("{0:c}", TransValue)
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Column metadata for TransValue.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public Property TransValue() As Decimal
        Get
            ' The design-time placeholder value is 1, so the formatted currency shows a non-zero
            ' sample.
            If Bootstrapper.isDesignMode Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of Decimal)("TransValue")
            Else
                ' Nothing converts to 0 for Decimal, so a missing source reads as a zero amount.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            Dim oldVal As Decimal = ItemModel.TransValue
            If ChangePropertyValue(ItemModel.TransValue, value, "TransValue") Then
                RaisePropertyChanged("TransValue")
                ' TransValue_Formatted depends on this value, so it is notified in the same step.
                RaisePropertyChanged("TransValue_Formatted")
            End If
            DirectCast(ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TransValue", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property TransValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TransValue", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' In Permissions mode a zero amount hides the field under VisibleAuto.
    ''' </summary>
    Public ReadOnly Property TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' Nothing here compares as Decimal zero. A value of 0 returns False, while
                        ' 12.50 or -3 returns True.
                        If TransValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter TransValue" when the user hook returns an empty or Nothing tooltip.
    ''' </summary>
    Public ReadOnly Property TransValue_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("TransValue")
            If ReturnValue = "" Then
                Return "Enter TransValue"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " InvoiceTransID "
    ''' <summary>
    ''' Column metadata for InvoiceTransID.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public Property InvoiceTransID() As Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceTransID
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                ' The lookup fallback reads the "InvoiceTransID" column as a Guid.
                Return LKCardTransactionViewModel.GetValue(Of System.Guid)("InvoiceTransID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldVal As Guid = ItemModel.InvoiceTransID
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
            End If
            DirectCast(ItemModel, BaseModel).MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("InvoiceTransID", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label uses key "InvoiceTransID" with the fallback "Invoice Trans ID".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The VisibleAuto rule shows this field in every view mode. An unhandled hook value yields
    ''' False.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("InvoiceTransID")
            If ReturnValue = "" Then
                Return "Enter InvoiceTransID"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " CardTransRef "
    ''' <summary>
    ''' MaxLength is carried here only as editor metadata. The setter below does not check it.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public Property CardTransRef() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardTransRef Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.CardTransRef
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("CardTransRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored completely: no model write, no modified flags, no
            ' PropertyModified. An empty string is stored normally.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.CardTransRef
                If ChangePropertyValue(ItemModel.CardTransRef, value, "CardTransRef") Then
                    RaisePropertyChanged("CardTransRef")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("CardTransRef", oldVal, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label uses key "CardTransRef" with the fallback "Card Trans Ref".
    ''' </summary>
    Public ReadOnly Property CardTransRef_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("CardTransRef", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' In Permissions mode the VisibleAuto rule hides the field when it holds no text.
    ''' </summary>
    Public ReadOnly Property CardTransRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' VB string = treats Nothing and "" alike, so both a null and an empty
                        ' reference hide the field.
                        If CardTransRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter CardTransRef" when no user tooltip is supplied.
    ''' </summary>
    Public ReadOnly Property CardTransRef_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("CardTransRef")
            If ReturnValue = "" Then
                Return "Enter CardTransRef"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " AuthorisationCode "
    ''' <summary>
    ''' Column metadata with a MaxLength of 50, which the setter does not enforce.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public Property AuthorisationCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AuthorisationCode Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.AuthorisationCode
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("AuthorisationCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so bindings that push Nothing leave the stored code and all
            ' modified flags untouched.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.AuthorisationCode
                If ChangePropertyValue(ItemModel.AuthorisationCode, value, "AuthorisationCode") Then
                    RaisePropertyChanged("AuthorisationCode")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AuthorisationCode", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuthorisationCode_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AuthorisationCode", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Shown unless, in Permissions mode under VisibleAuto, the code is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property AuthorisationCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' The empty check uses VB's string equality, so Nothing also counts as
                        ' empty.
                        If AuthorisationCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property AuthorisationCode_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("AuthorisationCode")
            If ReturnValue = "" Then
                Return "Enter AuthorisationCode"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " SecurityKey "
    ''' <summary>
    ''' Column metadata for SecurityKey with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public Property SecurityKey() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SecurityKey Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.SecurityKey
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("SecurityKey")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other string fields, only non-Nothing values reach the model and trigger
            ' the modified chain.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.SecurityKey
                If ChangePropertyValue(ItemModel.SecurityKey, value, "SecurityKey") Then
                    RaisePropertyChanged("SecurityKey")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("SecurityKey", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SecurityKey_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("SecurityKey", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property SecurityKey_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' Under VisibleAuto in Permissions mode, an empty or Nothing key hides the
                        ' field.
                        If SecurityKey = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property SecurityKey_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("SecurityKey")
            If ReturnValue = "" Then
                Return "Enter SecurityKey"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " CustomerRef "
    ''' <summary>
    ''' Column metadata for CustomerRef with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public Property CustomerRef() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CustomerRef Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.CustomerRef
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("CustomerRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here, so clearing the field needs an empty string, not Nothing.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.CustomerRef
                If ChangePropertyValue(ItemModel.CustomerRef, value, "CustomerRef") Then
                    RaisePropertyChanged("CustomerRef")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("CustomerRef", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerRef_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("CustomerRef", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property CustomerRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' Under VisibleAuto in Permissions mode, an empty or Nothing reference
                        ' hides the field.
                        If CustomerRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property CustomerRef_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("CustomerRef")
            If ReturnValue = "" Then
                Return "Enter CustomerRef"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " Last4Digits "
    ''' <summary>
    ''' Column metadata with a MaxLength of 4. The setter does not trim or check length, so longer
    ''' text reaches the model as given.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public Property Last4Digits() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.Last4Digits
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("Last4Digits")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, and any other string, including an empty one, is stored
            ' and flagged as modified.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.Last4Digits
                If ChangePropertyValue(ItemModel.Last4Digits, value, "Last4Digits") Then
                    RaisePropertyChanged("Last4Digits")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Last4Digits", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Last4Digits_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Last4Digits", ReturnValue) Then
                ' The fallback caption is the literal "Last 4Digits", used when the user hook
                ' supplies no label.
                ReturnValue = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property Last4Digits_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAuto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Permissions Then
                        ' Under VisibleAuto in Permissions mode, empty or Nothing digits hide the
                        ' field.
                        If Last4Digits = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property Last4Digits_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Last4Digits")
            If ReturnValue = "" Then
                Return "Enter Last4Digits"
            Else
                Return ReturnValue
            End If
        End Get
    End Property
#End Region

#Region " CardType "
    ''' <summary>
    ''' Column metadata for CardType with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public Property CardType() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardType Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.CardType
            ElseIf LKCardTransactionViewModel IsNot Nothing Then
                Return LKCardTransactionViewModel.GetValue(Of String)("CardType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Only non-Nothing values are written, following the same modified chain as the other
            ' string fields.
            If value IsNot Nothing Then
                Dim oldVal As String = ItemModel.CardType
                If ChangePropertyValue(ItemModel.CardType, value, "CardType") Then
                    RaisePropertyChanged("CardType")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("CardType", oldVal, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label uses key "CardType" with the fallback "Card Type".
    ''' </summary>
    Public ReadOnly Property CardType_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("CardType", ReturnValue) Then
                ReturnValue = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#End Region

End Class
