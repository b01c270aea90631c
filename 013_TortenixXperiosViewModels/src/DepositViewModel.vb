' Presents one deposit row as a bindable item for a deposit list: an editable transaction date,
' identifier and value, plus read-only details of a linked refund card transaction. Each field has
' companion _Label, _Visible, _ToolTip or _Formatted properties, and each of these first asks a
' user hook for an override before falling back to XperiosLanguage text or a built-in format.
' Editable getters read from ItemModel when it is present, otherwise from the LKDepositViewModel
' lookup, and return sample values in design mode. Setters write through ChangePropertyValue,
' raise change notifications, then flag the model, the parent collection (when attached) and this
' item as modified before reporting the old value to PropertyModified. Refund fields are read on
' every access from RefundCardTransaction_CardTransactionLK.
Option Explicit On

Imports System.Threading
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DepositViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Sets the parent, the model, the lookup view model and the attach flag before
    ''' InitialiseViewModel runs, so initialisation already sees all of them.
    ''' </summary>
    Public Sub New(
        ParentCollection As DepositViewModelCollection,
        Attach As Boolean,
        ItemModel As IBaseModel,
        Optional LKViewModel As ILKBaseViewModel = Nothing,
        Optional ComplexViewModel As Boolean = False
    )
        ParentListCollection = ParentCollection
        ' The ?. operator means a Nothing collection leaves ParentViewModel as Nothing instead of
        ' throwing.
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        ' The cast makes the assignment bind to ComplexViewModel as declared on
        ' ListItemBaseViewModel.
        CType(Me, ListItemBaseViewModel).ComplexViewModel = ComplexViewModel
        ' Only attached items join the collection's VmList. This branch dereferences
        ' ParentCollection, so it must not be Nothing when Attach is True.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel, so it is already set during
        ' initialisation.
        ItemTypeDsc = "Deposits"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a new LKDepositViewModel that wraps an empty LKDepositModel. The
    ''' LKDepositViewModel property casts LKViewModel to this type, so any lookup view model passed
    ''' to the constructor must also be an LKDepositViewModel or Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As New LKDepositViewModel With {
            .LKDepositModel = New LKDepositModel
        }
        Me.LKViewModel = LKVM
    End Sub

#Region "Deposit_TransDate"
    ''' <summary>
    ''' Reads in this order: the design-mode sample, then ItemModel, then the lookup's TransDate
    ''' column, and finally Nothing. For a Date, Nothing is the default value, which
    ''' TransDate_Visible treats as unset.
    ''' </summary>
    <VSEditor("tblDeposit", "TransDate")>
    Public Property TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' Visual Basic's implicit conversion turns the string literal into a Date, so the
                ' designer shows a fixed sample.
                Return "01-Jan-2000"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            End If
            If Me.LKDepositViewModel IsNot Nothing Then
                ' Reached only when ItemModel is Nothing, so a lookup-only item shows the lookup's
                ' column value.
                Return Me.LKDepositViewModel.GetValue(Of Date)("TransDate")
            End If
            Return Nothing
        End Get
        Set(value As Date)
            ' Writes are dropped when no ItemModel exists, so a lookup-only item cannot be edited
            ' through this property.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue overwrites the model field,
                ' because PropertyModified is given the prior value.
                Dim ExistingValue = ItemModel.TransDate
                ' ChangePropertyValue receives the model property by reference and returns whether
                ' it changed. Only on a change are TransDate and TransDate_Formatted notified, so
                ' the bound text refreshes together with the value.
                If ChangePropertyValue(ItemModel.TransDate, value, "TransDate") Then
                    RaisePropertyChanged("TransDate")
                    RaisePropertyChanged("TransDate_Formatted")
                End If

                ' This bookkeeping runs after the comparison whatever its result, so assigning an
                ' equal date still marks the model, the collection (when attached) and this item
                ' as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' ParentCollection is touched only when Attached is True, so a detached item
                    ' never dereferences it here.
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Called last, after every modified flag is set, so anything it triggers sees the
                ' item already marked as modified.
                PropertyModified("TransDate", ExistingValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills Result and returns True when an override exists. Otherwise the
    ''' language string keyed TransDate is used, with Trans Date as its fallback text.
    ''' </summary>
    Public ReadOnly Property TransDate_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TransDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            ' An explicit Hide or Show from UserCodeCheckVisibility wins. Notspecified falls
            ' through to the view-mode default, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' TransDate = Nothing compares against Date's default value. So in
                            ' Create mode a row with no date from either the model or the lookup
                            ' is hidden, while any set date, or any other view mode, shows it.
                            If TransDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate_ToolTip As String
        Get
            ' Visual Basic's = treats Nothing as equal to an empty string, so a hook returning
            ' either one falls back to the language string keyed TransDate_ToolTip.
            Dim Result = UserDefinedToolTip("TransDate")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TransDate_ToolTip", "Enter Trans Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("TransDate", Result) Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year, with the month name taken from the current UI culture. An unset date
                ' formats as the default Date value, not as blank text.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Deposit_TransID"
    <VSEditor("tblDeposit", "TransID")>
    Public Property TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TransID
            End If
            If Me.LKDepositViewModel IsNot Nothing Then
                ' Without ItemModel the value comes from the lookup's ID column, not a TransID
                ' column. With neither source, Nothing yields the default Guid.
                Return Me.LKDepositViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim ExistingValue = ItemModel.TransID
                ' Only TransID is notified on a change, because nothing in this class derives
                ' formatted text from it.
                If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransID", ExistingValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TransID", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified shows TransID in every view mode, so unlike TransDate and
                ' TransValue it is not hidden on create when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("TransID")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Deposit_TransValue"
    ''' <summary>
    ''' Same fallback chain as TransDate. The design sample 1.0 converts to Decimal, and Nothing
    ''' becomes 0, which TransValue_Visible reads as unset.
    ''' </summary>
    <VSEditor("tblDeposit", "TransValue")>
    Public Property TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            End If
            If Me.LKDepositViewModel IsNot Nothing Then
                Return Me.LKDepositViewModel.GetValue(Of Decimal)("TransValue")
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim ExistingValue = ItemModel.TransValue
                ' A real change notifies both TransValue and TransValue_Formatted, so the currency
                ' text stays in step with the number.
                If ChangePropertyValue(ItemModel.TransValue, value, "TransValue") Then
                    RaisePropertyChanged("TransValue")
                    RaisePropertyChanged("TransValue_Formatted")
                End If

                ItemModel.MarkAsModified()
                ' Same attached-only collection flag as TransDate, followed by the same modified
                ' bookkeeping whether or not the value changed.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransValue", ExistingValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("TransValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return Result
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
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' On create a zero amount hides the field until a non-zero value is
                            ' set. A negative amount is not zero, so it still shows.
                            If TransValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("TransValue")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Enter Trans Value")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("TransValue", Result) Then
                ' String.Format without a provider uses the thread's current culture, not the UI
                ' culture used for the dates. For example, 1234.5 becomes £1,234.50 under en-GB
                ' and $1,234.50 under en-US.
                Result = String.Format("{0:c}", TransValue)
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "Deposit_SourceType"
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            ' Notspecified shows SourceType in every view mode; only an explicit Hide or an
            ' unrecognised enum value hides it.
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("SourceType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
            End If
            Return Result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Typed view of LKViewModel. CType returns Nothing when LKViewModel is Nothing and throws
    ''' InvalidCastException when it holds another type, and every getter that falls back to the
    ''' lookup goes through this property.
    ''' </summary>
    Public ReadOnly Property LKDepositViewModel As LKDepositViewModel
        Get
            Return CType(Me.LKViewModel, LKDepositViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Resolved through the parent collection on every read, so an item with no ParentCollection
    ''' has no root and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

#Region "DepositRefundTransaction_CardTransaction"
#Region "DepositRefundTransaction_CardTransaction_TransDate"
    ''' <summary>
    ''' Read-only mirror of the linked card transaction's date. When
    ''' RefundCardTransaction_CardTransactionLK is Nothing, returning Nothing gives the Date
    ''' default.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property RefundCardTransaction_TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' The lookup is read once into a local, so the null check and the field read see the
            ' same object rather than evaluating the property twice.
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.TransDate
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_TransDate_Label As String
        Get
            Dim Result = ""
            ' The override is keyed by the prefixed name, while the language fallback reuses the
            ' plain TransDate key. The two date labels therefore share one translation but can be
            ' overridden separately.
            If Not UserGetLabelDsc("RefundCardTransaction_TransDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' With no linked card transaction the getter returns the Date default,
                            ' which equals Nothing here and hides the field on create.
                            If RefundCardTransaction_TransDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_TransDate_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("RefundCardTransaction_TransDate", Result) Then
                ' Uses the same UI-culture date pattern as TransDate_Formatted, under its own
                ' override key.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RefundCardTransaction_TransDate)
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_TransValue"
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property RefundCardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                ' Returning Nothing from a Decimal property yields 0, so a missing card
                ' transaction and a zero-value one look the same to the visibility check.
                Return Nothing
            End If
            Return CardTransactionLK.TransValue
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_TransValue_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_TransValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Each read in Create mode calls the value getter, and with it
    ''' RefundCardTransaction_CardTransactionLK, again.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' For a Decimal, = Nothing is a numeric comparison with 0, so on
                            ' create a zero refund is hidden just like a missing one.
                            If RefundCardTransaction_TransValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_TransValue_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("RefundCardTransaction_TransValue", Result) Then
                ' Currency text follows the thread's current culture, as TransValue_Formatted
                ' does.
                Result = String.Format("{0:c}", RefundCardTransaction_TransValue)
            End If
            Return Result
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_InvoiceTransID"
    ''' <summary>
    ''' The property type is a nullable Guid, so Nothing stays a real null rather than a default
    ''' Guid.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property RefundCardTransaction_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_InvoiceTransID_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_InvoiceTransID", Result) Then
                Result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' Is Nothing is used because the value is nullable; on create a null
                            ' identifier hides the field.
                            If RefundCardTransaction_InvoiceTransID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_PaymentScheduleLine"
    ''' <summary>
    ''' Same nullable pattern as InvoiceTransID: no linked card transaction gives a null, and the
    ''' field is hidden in Create mode.
    ''' </summary>
    <VSEditor("tblCardTransaction", "PaymentScheduleLine")>
    Public ReadOnly Property RefundCardTransaction_PaymentScheduleLine As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.PaymentScheduleLine
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_PaymentScheduleLine_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_PaymentScheduleLine", Result) Then
                Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            If RefundCardTransaction_PaymentScheduleLine Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_CardTransRef"
    ''' <summary>
    ''' The stored string is passed through as is; this getter does not enforce the MaxLength of 100
    ''' named in the attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property RefundCardTransaction_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardTransRef Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.CardTransRef
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_CardTransRef_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_CardTransRef", Result) Then
                Result = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' Visual Basic's string = treats Nothing as equal to "", so a missing
                            ' card transaction and an empty reference both hide the field on
                            ' create.
                            If RefundCardTransaction_CardTransRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_AuthorisationCode"
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property RefundCardTransaction_AuthorisationCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuthorisationCode Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.AuthorisationCode
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_AuthorisationCode_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_AuthorisationCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' The same Nothing-or-empty test applies, so an authorisation code
                            ' appears on create only once it has text.
                            If RefundCardTransaction_AuthorisationCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_SecurityKey"
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property RefundCardTransaction_SecurityKey As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SecurityKey Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.SecurityKey
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_SecurityKey_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_SecurityKey", Result) Then
                Result = XperiosLanguage.GetLanguageString("SecurityKey", "Security Key")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        ' If the designer runs in Create mode with no override, the non-empty
                        ' design-mode placeholder passes this test and keeps the field visible.
                        Case ViewModes.Create
                            If RefundCardTransaction_SecurityKey = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_CustomerRef"
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property RefundCardTransaction_CustomerRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerRef Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.CustomerRef
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_CustomerRef_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_CustomerRef", Result) Then
                Result = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            If RefundCardTransaction_CustomerRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_Last4Digits"
    ''' <summary>
    ''' Returned as stored; nothing here masks, pads or checks the value against the four-character
    ''' limit in the attribute.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property RefundCardTransaction_Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Last4Digits Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.Last4Digits
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Last4Digits_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_Last4Digits", Result) Then
                Result = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            If RefundCardTransaction_Last4Digits = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_CardType"
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property RefundCardTransaction_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardType Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.CardType
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_CardType_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_CardType", Result) Then
                Result = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            If RefundCardTransaction_CardType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_Expires"
    ''' <summary>
    ''' Kept as text of up to five characters and returned unparsed, so the emptiness test in
    ''' Expires_Visible is a string test, not a date test.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property RefundCardTransaction_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Expires Value)"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.Expires
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Expires_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_Expires", Result) Then
                Result = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            If RefundCardTransaction_Expires = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DepositRefundTransaction_CardTransaction_Status"
    ''' <summary>
    ''' A one-character status code. The design-mode value C makes the designer's formatted text
    ''' read Creating.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property RefundCardTransaction_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If
            Dim CardTransactionLK = Me.RefundCardTransaction_CardTransactionLK
            If CardTransactionLK Is Nothing Then
                Return Nothing
            End If
            Return CardTransactionLK.Status
        End Get
    End Property

    ''' <summary>
    ''' A user formatting override wins. Otherwise C, F and S map to Creating, Failed and Success,
    ''' and Nothing or any other code gives an empty string. These words are fixed text, not looked
    ''' up through XperiosLanguage as the labels are.
    ''' </summary>
    Public ReadOnly Property RefundCardTransaction_Status_Formatted As String
        Get
            Dim Result = ""
            If Not UserGetFormattedValue("RefundCardTransaction_Status", Result) Then
                If RefundCardTransaction_Status Is Nothing Then
                    Result = ""
                Else
                    Select Case RefundCardTransaction_Status
                        Case "C"
                            Result = "Creating"
                        Case "F"
                            Result = "Failed"
                        Case "S"
                            Result = "Success"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Status_Label As String
        Get
            Dim Result = ""
            If Not UserGetLabelDsc("RefundCardTransaction_Status", Result) Then
                Result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RefundCardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefundCardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Add User Specified logic for Default visibility
                    Select Case ViewMode
                        Case ViewModes.Create
                            ' Nothing and "" compare equal under Visual Basic string rules, so on
                            ' create the status stays hidden until the linked card transaction has
                            ' a code.
                            If RefundCardTransaction_Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

End Class
