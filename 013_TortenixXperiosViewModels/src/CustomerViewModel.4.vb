' Extends the customer view model with the status flags, the customer's display name and
' abbreviation, decryption of the stored customer key and database password, and the payment
' provider settings. Reads come from the loaded ItemModel when there is one and otherwise from the
' lookup view model, LKViewModel. PropertyModified connects the pieces: a change of
' PaymentProvider refreshes the dependent labels, tooltips and field visibilities and tells the
' root configuration view model. Before an update is sent, BeforeUpdateUserCodeAsync fills in the
' endpoint URLs for one provider and blanks every stored provider detail that the selected
' provider's requirement list does not contain.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client

Partial Public Class CustomerViewModel
    Implements ViewModels.IContactTypeViewModel

#Region "Properties"

#Region "Constructors"
    ''' <summary>
    ''' Runs only the base constructor. It sets no root or parent, creates no contact view model and
    ''' does not call InitialiseViewModel, so those must be supplied separately.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fully wires the view model into a hierarchy. When IncludeContact is True, a ContactViewModel
    ''' is created alongside it and shares the same root, parent and complexity flag.
    ''' </summary>
    Public Sub New(ByVal IncludeContact As Boolean,
                   ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal ComplexViewModel As Boolean = True)

        ' Root, parent and flags are assigned before InitialiseViewModel runs, so the
        ' initialisation already sees the final hierarchy.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact

        If IncludeContact = True Then
            ' The contact view model receives the same root and parent as this one, so its updates
            ' reach the same owners. Without IncludeContact, ContactViewModel stays Nothing and
            ' DisplayName cannot fall back to ContactName.
            Me.ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        End If

        ' Called last, after every field it may depend on has been set.
        Me.InitialiseViewModel()

    End Sub
#End Region

#Region "Status"

    ''' <summary>
    ''' The getter tries its sources in order: design mode gives 0, then the loaded ItemModel, then
    ''' the lookup view model, and 0 when neither exists.
    ''' </summary>
    <VSEditor("tblCustomer", "Status")>
    Public Property Status As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 0
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Status
            ElseIf Me.LKCustomerViewModel IsNot Nothing Then
                ' A lookup-only instance has no ItemModel, so the value is read by field name from
                ' the lookup data.
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("Status")
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Writes are ignored when no ItemModel is loaded, so setting Status on a lookup-only
            ' instance has no effect.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Integer = Me.ItemModel.Status
                ' ChangePropertyValue reports whether the value really changed. Status_Formatted
                ' is notified alongside Status so any formatted display stays in step.
                If Me.ChangePropertyValue(Me.ItemModel.Status, Value, "Status") Then
                    Me.RaisePropertyChanged("Status")
                    Me.RaisePropertyChanged("Status_Formatted")
                End If
                ' Runs even when the value did not change. It receives the value captured before
                ' the write so that modification tracking sees the old state.
                Me.PropertyModified("Status", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc takes precedence. Only when it returns False is the
    ''' localised default used.
    ''' </summary>
    Public ReadOnly Property Status_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("Status", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Explicit Hide or Show from user code wins. Otherwise, in view mode a zero status is hidden,
    ''' for example Status 0 in ViewMode gives False while Status 0 in edit mode gives True. Any
    ''' unknown visibility value hides the field.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Status = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-flag visibility properties below share one rule: they are hidden only when user code
    ''' says Hide or returns an unrecognised value. Unlike Status_Visible, they do not depend on the
    ''' status value or the view mode.
    ''' </summary>
    Public ReadOnly Property Status_Unconfigured_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Unconfigured")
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

    Public ReadOnly Property Status_Configured_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_Configured")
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

    Public ReadOnly Property Status_MaintenanceMode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_MaintenanceMode")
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

    Public ReadOnly Property Status_DemoDatabase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_DemoDatabase")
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

    Public ReadOnly Property Status_TestDatabase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_TestDatabase")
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

    Public ReadOnly Property Status_EvaluationDatabase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status_EvaluationDatabase")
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
    ''' An empty user-defined tooltip means none was supplied, so the localised default is used
    ''' instead.
    ''' </summary>
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("Status")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return Result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Holds the contact part of the record. The constructor only assigns it when IncludeContact is
    ''' True, so callers must allow for Nothing.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel
        Get
            Return _ContactViewModel
        End Get
        Set(value As ContactViewModel)
            _ContactViewModel = value
        End Set
    End Property

    ''' <summary>Returns Abreviation of Customer Name If it is too long then it will Return Multiple Letters in the Abrreviation</summary>
    ''' <returns>String</returns>
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Design mode returns a fixed sample so designers render without data.
            If Bootstrapper.IsDesignMode = True Then
                Return "AB"
            Else
                ' A stored abbreviation wins. When it is empty, the code delegates to the lookup
                ' view model if there is one, and otherwise derives the abbreviation from
                ' DisplayName.
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    If Me.LKViewModel Is Nothing Then
                        Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        Abbrv = Me.LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If
        End Get
    End Property


    ''' <summary>
    ''' Property to return the procaessed Display Name
    ''' </summary>
    ''' <returns>Customers Name</returns>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Fallback order: the base display name, then the lookup's DisplayName, then the
            ' contact's name. A record that is still being added and has no name gets a
            ' placeholder text.
            Dim Name As String = Me.GetDisplayName()
            If Name = "" Then
                If Me.LKViewModel Is Nothing Then
                    ' Guards against both a missing contact view model and a Nothing name, so Name
                    ' is always a string before it is compared with "".
                    If Me.ContactViewModel Is Nothing OrElse Me.ContactViewModel.ContactName Is Nothing Then
                        Name = ""
                    Else
                        Name = Me.ContactViewModel.ContactName
                    End If

                    'If there is no display name then check if the record is not loaded and if it is not then return not loaded message
                    If Name = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded = True Then
                        Name = "Adding New Record"
                    End If
                Else
                    ' When a lookup view model exists, its name is used even if it is empty; the
                    ' contact and placeholder fallbacks are skipped.
                    Name = Me.LKViewModel.DisplayName
                End If
            End If
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Property controls if the a contact portion of the customer record is alsow being processed
    ''' </summary>
    ''' <returns>Boolean True-Yes, False-No</returns>
    Public Property IncludeContact As Boolean

    ''' <summary>Retyrns The Lookup View Model</summary>
    ''' <returns></returns>
    Public ReadOnly Property LKCustomerViewModel As LKCustomerViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing and throws an InvalidCastException
            ' if it holds another lookup type.
            Return CType(Me.LKViewModel, LKCustomerViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Set only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As CustomerViewModel

    ''' <summary>
    ''' Reports success without setting any lookup values for customers.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean

        Return True

    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The cast throws an InvalidCastException unless the supplied view model is a
        ' CustomerViewModel.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, CustomerViewModel)
    End Sub

    ''' <summary>
    ''' Customers keep no dependency lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' The record ID maps directly onto CustomerID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)

        Me.CustomerID = ID

    End Sub

    ''' <summary>
    ''' Fixed as Customer, so any code handling contact types treats every instance of this view
    ''' model as a customer.
    ''' </summary>
    Public ReadOnly Property ContactCategory As XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return Models.XperiosEnums.ContactCategoryEnum.Customer
        End Get
    End Property

#Region "User Change Password"

    ''' <summary>
    ''' Holder property for the Cryptography instance
    ''' </summary>
    ''' <returns></returns>
    Public Property Cryptography As Cryptography

    ''' <summary>
    ''' Enrciption property used to decrypt the database password on the user interface
    ''' </summary>
    ''' <returns>Boolean result of the check</returns>
    ''' <remarks>This property is not used to update any value in the database</remarks>
    Public Property ShowDecryptDatabasePassword As Boolean
        Get
            ' UI-only toggle. An empty property name is passed to ChangePropertyValue, and the
            ' notification is raised explicitly when the value changes.
            Return m_ShowDecryptDatabsePassword
        End Get
        Set(ByVal Value As Boolean)
            If Me.ChangePropertyValue(m_ShowDecryptDatabsePassword, Value, "") Then
                Me.RaisePropertyChanged("ShowDecryptDatabasePassword")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Enrciption property used to decrypt the customer key on the user interface
    ''' </summary>
    ''' <returns>Boolean result of the check</returns>
    ''' <remarks>This property is not used to update any value in the database</remarks>
    Public Property ShowDecryptedCustomerKey As Boolean
        Get
            ' Works the same way as ShowDecryptDatabasePassword, but for the customer key.
            Return m_ShowDecryptedCustomerKey
        End Get
        Set(ByVal Value As Boolean)
            If Me.ChangePropertyValue(m_ShowDecryptedCustomerKey, Value, "") Then
                Me.RaisePropertyChanged("ShowDecryptedCustomerKey")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the unprotected Customer Key from the encrypted value stored in the database.
    ''' </summary>
    Public ReadOnly Property DecryptedCustomerKey As String
        Get
            ' Returns Nothing when no key is stored. Cryptography must be assigned before this is
            ' read, because it is dereferenced without a check.
            If CustomerKey Is Nothing Then Return Nothing
            Return Me.Cryptography.DecryptData(CustomerKey)
        End Get
    End Property

    ''' <summary>
    ''' Decrypts and returns the database password.
    ''' </summary>
    ''' <remarks>
    ''' This property provides read-only access to the database password by decrypting the stored value.
    ''' </remarks>
    Public ReadOnly Property DecryptedDatabasePassword As String
        Get
            ' Follows the same rules as DecryptedCustomerKey: Nothing when nothing is stored, and
            ' Cryptography must already be set.
            If DatabasePassword Is Nothing Then Return Nothing
            Return Me.Cryptography.DecryptData(DatabasePassword)
        End Get
    End Property

    Public ReadOnly Property DecryptDatabasePassword_ToolTip As String
        Get
            ' The text offers the opposite of the current state: Show while the decrypted value is
            ' hidden, Hide while it is shown.
            If ShowDecryptDatabasePassword = False Then
                Return XperiosLanguage.GetLanguageString("HideDecryptDatabasePassword_ToolTip", "Show Decrypted Database Password")
            Else
                Return XperiosLanguage.GetLanguageString("HideDecryptDatabasePassword_ToolTip", "Hide Decrypted Database Password")
            End If
        End Get
    End Property

    Public ReadOnly Property DecryptCustomerKey_ToolTip As String
        Get
            ' Follows the same toggle pattern as the database password tooltip.
            If ShowDecryptedCustomerKey = False Then
                Return XperiosLanguage.GetLanguageString("HideDecryptCustomerKey_ToolTip", "Show Decrypted Customer Key")
            Else
                Return XperiosLanguage.GetLanguageString("HideDecryptCustomerKey_ToolTip", "Hide Decrypted Customer Key")
            End If
        End Get
    End Property

#End Region

    Public ReadOnly Property PaymentProvider_Formatted As String
        Get
            ' Maps the provider enum to display text. None and ManualDD are localised, while the
            ' other listed providers use fixed names. Any provider without a case, for example one
            ' added to the enum later, shows as an empty string.
            Select Case PaymentProvider

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.None

                    Return XperiosLanguage.GetLanguageString("None", "None")

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.ZendevioPay

                    Return "Zendevio Pay"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.WorldPay

                    Return "World Pay"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.SagePay

                    Return "Sage Pay"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.StripeDirectDebit

                    Return "Stripe Direct Debit"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.WorldPayGateway

                    Return "World Pay Gateway"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.CivicaIcon

                    Return "Civica Icon"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.GlobalPayments

                    Return "Global Payments"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.CivicaPaylink

                    Return "Civica Paylink"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.StripeCard

                    Return "Stripe Card"

                Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.ManualDD

                    Return XperiosLanguage.GetLanguageString("ManualDD", "Manual Direct Debit")

                Case Else

                    Return ""

            End Select
        End Get
    End Property

    ''' <summary>
    ''' The PayPro visibility properties all ask PaymentProviderDetailRequired whether the current
    ''' provider needs that detail. PropertyModified re-raises them when PaymentProvider changes, so
    ''' bound fields appear and disappear with the selection.
    ''' </summary>
    Public ReadOnly Property PayProAPIURL_Visible As Boolean
        Get
            Return Me.PaymentProviderDetailRequired(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIUrl)
        End Get
    End Property

    Public ReadOnly Property PayProPortalURL_Visible As Boolean
        Get
            Return Me.PaymentProviderDetailRequired(DataEnums.PaymentProviderDetailsEnum.ProviderPortalUrl)
        End Get
    End Property

    Public ReadOnly Property PayProClientKey_Visible As Boolean
        Get
            Return Me.PaymentProviderDetailRequired(DataEnums.PaymentProviderDetailsEnum.PaymentProviderClientKey)
        End Get
    End Property

    Public ReadOnly Property PayProServiceKey_Visible As Boolean
        Get
            Return Me.PaymentProviderDetailRequired(DataEnums.PaymentProviderDetailsEnum.PaymentProviderServiceKey)
        End Get
    End Property

    Public ReadOnly Property PayProPassword_Visible As Boolean
        Get
            Return Me.PaymentProviderDetailRequired(DataEnums.PaymentProviderDetailsEnum.PaymentProviderPassword)
        End Get
    End Property

    Public ReadOnly Property PayProRef_Visible As Boolean
        Get
            Return Me.PaymentProviderDetailRequired(DataEnums.PaymentProviderDetailsEnum.PaymentProviderRef)
        End Get
    End Property

    Public ReadOnly Property IsMasterdatabase As Boolean
        Get
            ' True only when CustomerNo equals exactly 100000.
            Return CustomerNo = 100000
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Supplies custom labels for a few fields before deferring to the base. Returning True tells
    ''' callers such as Status_Label to use FormattedValue as it is.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case PropertyName
            Case "CustomerSuffix"
                FormattedValue = XperiosLanguage.GetLanguageString("WebSuffix_Label",
                                                                                        "Web Address Suffix")
                Return True
            Case "CustomerNoTxt"
                FormattedValue = XperiosLanguage.GetLanguageString("SMSTextID_Label",
                                                                                        "SMS Text ID")
                Return True
            Case "PaymentProviderServiceKey"
                ' For this field, only the card provider case gets a custom label. Every other
                ' provider returns False straight away, without consulting the base.
                Select Case Me.PaymentProvider
                    Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.StripeCard
                        FormattedValue = XperiosLanguage.GetLanguageString("Stripe_PaymentProvider_Label",
                                                                                        "Publishable Key")
                        Return True
                    Case Else
                        Return False
                End Select
            Case "PaymentProviderClientKey"
                Select Case Me.PaymentProvider
                    Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.StripeCard
                        FormattedValue = XperiosLanguage.GetLanguageString("Stripe_PaymentProviderPassword_Label",
                                                                                        "Secret Key")
                        Return True
                    Case Else
                        Return False
                End Select

        End Select

        ' Reached for every property name not matched above, so the base can still supply labels
        ' for other fields.
        Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
    End Function

    ''' <summary>
    ''' Returns custom tooltips for four fields regardless of the selected provider. Every other
    ''' name falls through to the base.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(ByVal PropertyName As String) As String

        Select Case PropertyName
            Case "CustomerSuffix"
                Return XperiosLanguage.GetLanguageString("WebSuffix_ToolTip", "Enter Web Address Suffix")
            Case "CustomerNoTxt"
                Return XperiosLanguage.GetLanguageString("SMSTextID_ToolTip", "Enter SMS Text ID")
            Case "PaymentProviderServiceKey"
                Return XperiosLanguage.GetLanguageString("Stripe_PaymentProviderServiceKey_ToolTip",
                "Paste in your Stripe Secret Key from your Stripe Dashboard")

            Case "PaymentProviderClientKey"
                Return XperiosLanguage.GetLanguageString("Stripe_PaymentProviderClientKey_ToolTip",
                "Paste in your Stripe Publishable Key from your Stripe Dashboard")
        End Select

        Return MyBase.UserDefinedToolTip(PropertyName)

    End Function

    ''' <summary>
    ''' The base call runs first so normal modification tracking happens before the
    ''' customer-specific reactions.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            Case "PaymentProvider"
                ' Every property derived from PaymentProvider is re-announced here, because none
                ' of them raise their own notifications.
                Me.RaisePropertyChanged("PaymentProvider_Formatted")
                Me.RaisePropertyChanged("PayProAPIURL_Visible")
                Me.RaisePropertyChanged("PayProPortalURL_Visible")
                Me.RaisePropertyChanged("PayProClientKey_Visible")
                Me.RaisePropertyChanged("PayProServiceKey_Visible")
                Me.RaisePropertyChanged("PayProPassword_Visible")
                Me.RaisePropertyChanged("PayProRef_Visible")

                Me.RaisePropertyChanged("PaymentProviderServiceKey_Label")
                Me.RaisePropertyChanged("PaymentProviderClientKey_Label")
                Me.RaisePropertyChanged("PaymentProviderServiceKey_ToolTip")
                Me.RaisePropertyChanged("PaymentProviderClientKey_ToolTip")
                ' The root is cast to ConfigurationViewModel, so this path assumes that type
                ' whenever a root is set; any other root type throws an InvalidCastException.
                If Me.RootViewModel IsNot Nothing Then
                    CType(RootViewModel, ConfigurationViewModel).PaymentProviderChanged()
                    CType(RootViewModel, ConfigurationViewModel).RaisePropertyChanged("PaymentInfo_Visible")
                End If
                ' The test uses the status of the current customer model, not this record, and is
                ' a bitwise check of the DemoDatabase flag. For example, a status containing that
                ' bit gives a non-zero result and enters the block.
                If (XperiosViewModel.CurrentCustomerModel.Status And CustomerModel.StatusEnum.DemoDatabase) <> 0 Then
                    ' Within a demo database, switching to the first provider fills its password,
                    ' client key and reference with fixed demo values. Switching to any other
                    ' provider clears those three fields.
                    Select Case Me.PaymentProvider
                        Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.SagePay

                            Me.PaymentProviderPassword = "<SAGEPAY_DEMO_PASSWORD>"
                            Me.PaymentProviderClientKey = "<SAGEPAY_DEMO_CLIENT_KEY>"
                            Me.PaymentProviderRef = "Tortenix"

                        Case Else

                            Me.PaymentProviderPassword = ""
                            Me.PaymentProviderClientKey = ""
                            Me.PaymentProviderRef = ""

                    End Select
                End If
        End Select

    End Sub

#Region "Horizon Functions"

    ''' <summary>
    ''' Define the allowed menu toolbar buttons at the record view ( RecordActionToolbar ) from the ContextMenu of the related record ( SmartPartTree )
    ''' </summary>
    ''' <returns>List of ToolBarItems</returns>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The list is cleared first so repeated calls rebuild it instead of appending duplicate
        ' buttons.
        Me.ToolBarItems.Clear()

        ' press Seperator
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' The visibility is a lambda, so ShowToolBarTool is evaluated each time the button is
        ' displayed, not once when the list is built.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RegenAPIKeys", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RefreshAPIKeys", "RefreshAsync API Keys"), .ButtonPath = "RegisterKey", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RegenAPIKeys")})

        Return Me.ToolBarItems
    End Function

    ''' <summary>
    ''' Called when displaying the Button if it has a Visibility Action
    ''' </summary>
    ''' <returns>Boolean to control the visibility of the toolbar button</returns>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Starts from the base decision, which may be Nothing, and only overrides it for keys
        ' handled here.
        Dim Result As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        Select Case ToolBarItemKey
            Case "RegenAPIKeys"
                ' In edit mode the regenerate button is forced visible. In any other mode the base
                ' result is returned unchanged.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then Result = True
            Case Else
        End Select

        Return Result
    End Function

#End Region

    ''' <summary>
    '''    Initialise the View Model
    '''    This is done inorder to set up the initial state which will ( potentially ) include dependants of the Record 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub InitialiseViewModel()

        ' Adds no customer-specific initialisation beyond the base.
        MyBase.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Stores the ID first because the overload it delegates to loads the record identified by
    ''' Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Runs before the record is saved. It normalises the provider-specific fields so that only
    ''' details the selected provider uses are persisted, and then hands over to the base.
    ''' </summary>
    Public Overrides Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        Select Case Me.PaymentProvider
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.SagePay


                ' VB evaluates And before Or, so each flag is masked separately. Any non-zero
                ' result, for example a status containing the TestDatabase bit, selects the
                ' sandbox endpoints; a status with none of the three flags selects the live ones.
                If Status And CustomerModel.StatusEnum.DemoDatabase Or
                        Status And CustomerModel.StatusEnum.EvaluationDatabase Or
                        Status And CustomerModel.StatusEnum.TestDatabase Then

                    Me.PaymentProviderAPIUrl = "https://sandbox.opayo.eu.elavon.com/api/v1/"
                    Me.PaymentProviderPortalUrl = "https://sandbox.opayo.eu.elavon.com/gateway/service/vspserver-register.vsp"
                Else
                    Me.PaymentProviderAPIUrl = "https://live.opayo.eu.elavon.com/api/v1/"
                    Me.PaymentProviderPortalUrl = "https://live.opayo.eu.elavon.com/gateway/service/vspserver-register.vsp"
                End If

                ' The URLs are assigned before cleaning, so any URL field missing from this
                ' provider's requirement list is blanked again.
                CleanPaymentProviderDetails(Models.CustomerModel.SagePayRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.ZendevioPay
                CleanPaymentProviderDetails(Models.CustomerModel.ZendevioPayRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.TortenixPay
                CleanPaymentProviderDetails(Models.CustomerModel.TortenixPayRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.StripeCard
                CleanPaymentProviderDetails(Models.CustomerModel.StripeCardRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.CivicaIcon
                CleanPaymentProviderDetails(Models.CustomerModel.CivicaIconRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.CivicaPaylink
                CleanPaymentProviderDetails(Models.CustomerModel.CivicaPaylinkRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.WorldPay
                CleanPaymentProviderDetails(Models.CustomerModel.WorldPayRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.WorldPayGateway
                CleanPaymentProviderDetails(Models.CustomerModel.WorldPayGatewayRequirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.Pay360
                CleanPaymentProviderDetails(Models.CustomerModel.Pay360Requirments)
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.GovPay
                CleanPaymentProviderDetails(Models.CustomerModel.GovPayRequirments)
            ' Providers without a requirement list get an empty list, which clears all eight
            ' detail fields.
            Case Else
                CleanPaymentProviderDetails(New List(Of Core.DataEnums.PaymentProviderDetailsEnum))
        End Select

        ' Returns the base task, so any update logic in the base still runs after the cleanup.
        Return MyBase.BeforeUpdateUserCodeAsync()
    End Function

    ''' <summary>
    ''' Blanks each of the eight detail fields that is not in RequiredDetails and leaves required
    ''' fields untouched. An empty list therefore clears everything.
    ''' </summary>
    Private Sub CleanPaymentProviderDetails(ByVal RequiredDetails As List(Of DataEnums.PaymentProviderDetailsEnum))

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderServiceKey) = False Then
            Me.PaymentProviderServiceKey = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.ProviderPortalUrl) = False Then
            Me.PaymentProviderPortalUrl = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderClientKey) = False Then
            Me.PaymentProviderClientKey = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderPassword) = False Then
            Me.PaymentProviderPassword = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIUrl) = False Then
            Me.PaymentProviderAPIUrl = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIClientKey) = False Then
            Me.PaymentProviderAPIClientKey = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIPassword) = False Then
            Me.PaymentProviderAPIPassword = ""
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderRef) = False Then
            Me.PaymentProviderRef = ""
        End If

    End Sub

    ''' <summary>
    ''' Checks the required details in a fixed order and returns False at the first one that is
    ''' empty. An empty list, or one whose fields are all filled, returns True.
    ''' </summary>
    Private Function CheckValueProviderDetails(ByVal RequiredDetails As List(Of DataEnums.PaymentProviderDetailsEnum)) As Boolean

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderServiceKey) = True Then
            If Me.PaymentProviderServiceKey = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.ProviderPortalUrl) = True Then
            If Me.PaymentProviderPortalUrl = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderClientKey) = True Then
            If Me.PaymentProviderClientKey = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderPassword) = True Then
            If Me.PaymentProviderPassword = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIUrl) = True Then
            If Me.PaymentProviderAPIUrl = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIClientKey) = True Then
            If Me.PaymentProviderAPIClientKey = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderAPIPassword) = True Then
            If Me.PaymentProviderAPIPassword = "" Then Return False
        End If

        If RequiredDetails.Contains(DataEnums.PaymentProviderDetailsEnum.PaymentProviderRef) = True Then
            If Me.PaymentProviderRef = "" Then Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Looks up the selected provider's requirement list on CustomerModel. Providers without a case
    ''' here, such as None or ManualDD, return False, so every PayPro field is hidden for them.
    ''' </summary>
    Private Function PaymentProviderDetailRequired(ByVal PaymentProviderDetail As DataEnums.PaymentProviderDetailsEnum) As Boolean

        Select Case Me.PaymentProvider
            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.SagePay

                Return Models.CustomerModel.SagePayRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.ZendevioPay

                Return Models.CustomerModel.ZendevioPayRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.TortenixPay

                Return Models.CustomerModel.TortenixPayRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.CivicaIcon

                Return Models.CustomerModel.CivicaIconRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.CivicaPaylink

                Return Models.CustomerModel.CivicaPaylinkRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.WorldPay

                Return Models.CustomerModel.WorldPayRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.WorldPayGateway

                Return Models.CustomerModel.WorldPayGatewayRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.StripeCard

                Return Models.CustomerModel.StripeCardRequirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.Pay360

                Return Models.CustomerModel.Pay360Requirments.Contains(PaymentProviderDetail)

            Case Tortenix.Xperios.Core.DataEnums.PaymentProviderEnum.GovPay

                Return Models.CustomerModel.GovPayRequirments.Contains(PaymentProviderDetail)

            Case Else

                Return False

        End Select
    End Function

#End Region

End Class
