' Exposes the card and transaction fields of an event payment's ItemModel to a bound view, giving
' each field a value property plus label, visibility and tooltip properties. Every setter follows
' the same path: it skips an input it cannot accept, calls ChangePropertyValue, raises a change
' notification when the value changed, marks the model, the item and possibly its ParentCollection
' as modified, and finally calls the PropertyModified hook with the old value. Labels and tooltips
' prefer user-defined text and fall back to built-in defaults. Visibility lets
' UserCodeCheckVisibility force a result; otherwise a field is hidden in read-only mode when it
' holds no value. The getters tolerate a missing ItemModel and return placeholders in design mode,
' but the setters assume ItemModel is already set.
Imports Tortenix
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Zendevio.Models
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Numerics
Imports System


Partial Public Class EventPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Fields"
#End Region

#Region " Properties - Model"

    ''' <summary>
    ''' Visibility is decided in three tiers. User code can force the field hidden or shown.
    ''' Visible_Standard falls back to the default rule, which hides the field only in read-only
    ''' mode when the amount is zero. For example, in read-only mode with PaidAmount 0 this returns
    ''' False, while in edit mode with PaidAmount 0 it returns True so the user can still enter a
    ''' value.
    ''' </summary>
    Public ReadOnly Property PaidAmount_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is asked first so that a per-field customisation always
            ' overrides the built-in rule below.
            Select Case UserCodeCheckVisibility("PaidAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If PaidAmount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled members, and the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. Because VB's = treats a Nothing string as equal to "", both an
    ''' empty and a missing user tooltip fall back to the generic "Enter PaidAmount" text.
    ''' </summary>
    Public ReadOnly Property PaidAmount_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("PaidAmount")
            If userToolTip = "" Then userToolTip = "Enter PaidAmount"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the table name, the column name and a maximum length of 30 for
    ''' whatever code reads VSEditor metadata. The getter and setter below do not read it.
    ''' </summary>
    <VSEditor("tblEventPayment", "CardFirstName", MaxLength:=30)> _
    Public Property CardFirstName() As String
        Get
            ' In design mode a fixed placeholder string is returned, so a designer surface shows
            ' text without needing a loaded model.
            If Bootstrapper.isDesignMode Then Return "(CardFirstName Value)"
            ' With no model loaded the getter returns Nothing instead of throwing, so bindings can
            ' read it before an item is assigned.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CardFirstName
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored completely: the stored value stays, no notification is
            ' raised and no modified flags are set. To blank the field, a caller has to assign ""
            ' instead.
            If value IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so that
                ' PropertyModified can receive what the field held before this assignment.
                Dim oldValue = ItemModel.CardFirstName
                ' The Boolean result of ChangePropertyValue decides whether a change notification
                ' is raised, and it is also passed on to PropertyModified.
                Dim changed = ChangePropertyValue(Of String)(ItemModel.CardFirstName, value, "CardFirstName")
                If changed Then RaisePropertyChanged("CardFirstName")
                ' The model and item modified flags are set even when changed is False, so
                ' assigning the same text again still marks the item as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is Attached. A detached
                ' item records the change only on itself and its model.
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                ' PropertyModified runs last, after the model and all the flags are updated, so a
                ' handler there sees the new state together with the old value and the changed
                ' flag.
                PropertyModified(Of String)("CardFirstName", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc returns True and fills dscValue by reference when a user label exists.
    ''' Otherwise GetTextString looks up the key "CardFirstName" and falls back to the English
    ''' default "Card First Name".
    ''' </summary>
    Public ReadOnly Property CardFirstName_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("CardFirstName", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("CardFirstName", "Card First Name")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier rule as PaidAmount_Visible, but for text the read-only check is an
    ''' empty-string comparison. Under VB's string = both Nothing and "" count as empty, so a field
    ''' with no model value is hidden in read-only mode.
    ''' </summary>
    Public ReadOnly Property CardFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If CardFirstName = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing user tooltip falls back to "Enter CardFirstName".
    ''' </summary>
    Public ReadOnly Property CardFirstName_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("CardFirstName")
            If userToolTip = "" Then userToolTip = "Enter CardFirstName"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The metadata gives this column a maximum length of 30. The property itself runs the same
    ''' guarded edit sequence as CardFirstName.
    ''' </summary>
    <VSEditor("tblEventPayment", "CardLastName", MaxLength:=30)> _
    Public Property CardLastName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardLastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CardLastName
        End Get
        Set(ByVal value As String)
            ' As with every string field here, a Nothing assignment is dropped before any state is
            ' touched.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.CardLastName
                Dim changed = ChangePropertyValue(Of String)(ItemModel.CardLastName, value, "CardLastName")
                If changed Then RaisePropertyChanged("CardLastName")
                ItemModel.MarkAsModified()
                ' ParentCollection is dereferenced only when Attached is True, so a detached item
                ' never reaches it.
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("CardLastName", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' If there is no user label, the label defaults to "Card Last Name".
    ''' </summary>
    Public ReadOnly Property CardLastName_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("CardLastName", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("CardLastName", "Card Last Name")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode the field is hidden when the last name is empty. In any other mode
    ''' Visible_Standard always shows it.
    ''' </summary>
    Public ReadOnly Property CardLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If CardLastName = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter CardLastName" when user code supplies no tooltip.
    ''' </summary>
    Public ReadOnly Property CardLastName_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("CardLastName")
            If userToolTip = "" Then userToolTip = "Enter CardLastName"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The metadata allows up to 50 characters. The getter passes the model value through
    ''' unchanged, including Nothing.
    ''' </summary>
    <VSEditor("tblEventPayment", "Provider", MaxLength:=50)> _
    Public Property Provider() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Provider Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Provider
        End Get
        Set(ByVal value As String)
            ' The null guard keeps a cleared binding from overwriting the stored provider with
            ' Nothing.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.Provider
                Dim changed = ChangePropertyValue(Of String)(ItemModel.Provider, value, "Provider")
                If changed Then RaisePropertyChanged("Provider")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Provider", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The built-in label key and the default text are both "Provider".
    ''' </summary>
    Public ReadOnly Property Provider_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("Provider", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Provider", "Provider")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' In report-style read-only views this field appears only if a provider string is stored,
    ''' unless user code forces it.
    ''' </summary>
    Public ReadOnly Property Provider_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Provider")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If Provider = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Provider_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Provider")
            If userToolTip = "" Then userToolTip = "Enter Provider"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' This field is handled exactly like the other strings: it is bound, notified and flagged in
    ''' the same way, with a 50-character metadata limit.
    ''' </summary>
    <VSEditor("tblEventPayment", "SecurityKey", MaxLength:=50)> _
    Public Property SecurityKey() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SecurityKey Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SecurityKey
        End Get
        Set(ByVal value As String)
            ' Only non-Nothing values reach the model. The old value is kept first so the hook can
            ' compare against it.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.SecurityKey
                Dim changed = ChangePropertyValue(Of String)(ItemModel.SecurityKey, value, "SecurityKey")
                If changed Then RaisePropertyChanged("SecurityKey")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("SecurityKey", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Labels resolve in the same order as the other fields: user text first, then the text lookup
    ''' with "Security Key" as the default.
    ''' </summary>
    Public ReadOnly Property SecurityKey_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("SecurityKey", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility here has no special case beyond the shared rule: hidden in read-only mode when
    ''' empty, otherwise shown under Visible_Standard.
    ''' </summary>
    Public ReadOnly Property SecurityKey_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If SecurityKey = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SecurityKey_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("SecurityKey")
            If userToolTip = "" Then userToolTip = "Enter SecurityKey"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The metadata allows up to 50 characters. The model's AuthorisationCode is read and written
    ''' directly.
    ''' </summary>
    <VSEditor("tblEventPayment", "AuthorisationCode", MaxLength:=50)> _
    Public Property AuthorisationCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AuthorisationCode Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AuthorisationCode
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing leaves the stored code and every modified flag untouched.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.AuthorisationCode
                Dim changed = ChangePropertyValue(Of String)(ItemModel.AuthorisationCode, value, "AuthorisationCode")
                If changed Then RaisePropertyChanged("AuthorisationCode")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("AuthorisationCode", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default label is "Authorisation Code" when no user label is found.
    ''' </summary>
    Public ReadOnly Property AuthorisationCode_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("AuthorisationCode", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' When user code returns Visible_Standard, a read-only view with an empty code hides this
    ''' field.
    ''' </summary>
    Public ReadOnly Property AuthorisationCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If AuthorisationCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("AuthorisationCode")
            If userToolTip = "" Then userToolTip = "Enter AuthorisationCode"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The metadata records a maximum length of 4. The setter below passes any non-Nothing string
    ''' on to ChangePropertyValue without checking its length.
    ''' </summary>
    <VSEditor("tblEventPayment", "Last4Digits", MaxLength:=4)> _
    Public Property Last4Digits() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Last4Digits
        End Get
        Set(ByVal value As String)
            ' The same Nothing guard applies: only real strings change the stored digits.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.Last4Digits
                Dim changed = ChangePropertyValue(Of String)(ItemModel.Last4Digits, value, "Last4Digits")
                If changed Then RaisePropertyChanged("Last4Digits")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Last4Digits", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' With no user label, the text lookup uses the key "Last4Digits" and the default "Last
    ''' 4Digits" exactly as written.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("Last4Digits", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode the field is hidden when no digits are stored. Under Visible_Standard it
    ''' is shown otherwise.
    ''' </summary>
    Public ReadOnly Property Last4Digits_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If Last4Digits = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Last4Digits_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Last4Digits")
            If userToolTip = "" Then userToolTip = "Enter Last4Digits"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The metadata allows up to 50 characters. Reads fall back to Nothing when no model is loaded.
    ''' </summary>
    <VSEditor("tblEventPayment", "CardType", MaxLength:=50)> _
    Public Property CardType() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardType Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CardType
        End Get
        Set(ByVal value As String)
            ' A Nothing card type is ignored, so the previous value and the modified state are
            ' kept.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.CardType
                Dim changed = ChangePropertyValue(Of String)(ItemModel.CardType, value, "CardType")
                If changed Then RaisePropertyChanged("CardType")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("CardType", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default label is "Card Type".
    ''' </summary>
    Public ReadOnly Property CardType_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("CardType", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' The shared visibility rule applies, with empty text counting as no value.
    ''' </summary>
    Public ReadOnly Property CardType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If CardType = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CardType_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("CardType")
            If userToolTip = "" Then userToolTip = "Enter CardType"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The metadata allows up to 5 characters. The value is held as free text and is not parsed as
    ''' a date here.
    ''' </summary>
    <VSEditor("tblEventPayment", "Expires", MaxLength:=5)> _
    Public Property Expires() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Expires Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Expires
        End Get
        Set(ByVal value As String)
            ' Only non-Nothing text is written, and every accepted write marks the item as
            ' modified.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.Expires
                Dim changed = ChangePropertyValue(Of String)(ItemModel.Expires, value, "Expires")
                If changed Then RaisePropertyChanged("Expires")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Expires", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The built-in label key and the default text are both "Expires".
    ''' </summary>
    Public ReadOnly Property Expires_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("Expires", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Expires", "Expires")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode the field is hidden when Expires is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property Expires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If Expires = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Expires_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("Expires")
            If userToolTip = "" Then userToolTip = "Enter Expires"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' This is the longest text column in this part, with 100 characters in its metadata. It
    ''' follows the standard string edit path.
    ''' </summary>
    <VSEditor("tblEventPayment", "PaymentTransactionRef", MaxLength:=100)> _
    Public Property PaymentTransactionRef() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PaymentTransactionRef Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentTransactionRef
        End Get
        Set(ByVal value As String)
            ' The Nothing guard means a binding that pushes Nothing cannot clear a stored
            ' transaction reference.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.PaymentTransactionRef
                Dim changed = ChangePropertyValue(Of String)(ItemModel.PaymentTransactionRef, value, "PaymentTransactionRef")
                If changed Then RaisePropertyChanged("PaymentTransactionRef")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("PaymentTransactionRef", oldValue, changed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' If there is no user label, the label falls back to "Payment Transaction Ref".
    ''' </summary>
    Public ReadOnly Property PaymentTransactionRef_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("PaymentTransactionRef", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("PaymentTransactionRef", "Payment Transaction Ref")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' The field is shown in read-only mode only when a reference string is present.
    ''' </summary>
    Public ReadOnly Property PaymentTransactionRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentTransactionRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If PaymentTransactionRef = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentTransactionRef_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("PaymentTransactionRef")
            If userToolTip = "" Then userToolTip = "Enter PaymentTransactionRef"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The nullable Guid column carries no MaxLength in its metadata, and its setter accepts
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblEventPayment", "PaymentTransaction")> _
    Public Property PaymentTransaction() As Guid?
        Get
            ' Design mode returns a fixed Guid rather than Nothing, so design-time bindings always
            ' receive a value.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' An empty model value maps to Nothing. Otherwise the Guid is unwrapped and then
            ' converted back to Guid? by the return type.
            If ItemModel.PaymentTransaction.HasValue = False Then Return Nothing
            Return ItemModel.PaymentTransaction.Value
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the string setters there is no Nothing guard here. Assigning Nothing clears
            ' the transaction and still runs the full notify-and-flag sequence, which is how
            ' PaymentTransaction_IsChecked clears it.
            Dim oldValue = ItemModel.PaymentTransaction
            Dim changed = ChangePropertyValue(Of Guid?)(ItemModel.PaymentTransaction, value, "PaymentTransaction")
            If changed Then RaisePropertyChanged("PaymentTransaction")
            ItemModel.MarkAsModified()
            ' This setter flags ParentCollection without testing Attached, so it requires
            ' ParentCollection to be set whenever it runs.
            Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("PaymentTransaction", oldValue, changed)
        End Set
    End Property

    ''' <summary>
    ''' The default label is "Payment Transaction".
    ''' </summary>
    Public ReadOnly Property PaymentTransaction_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("PaymentTransaction", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("PaymentTransaction", "Payment Transaction")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived from PaymentTransaction.HasValue, so the getter reflects
    ''' whether a Guid is stored, not a separate flag.
    ''' </summary>
    Public Property PaymentTransaction_IsChecked() As Boolean
        Get
            Return PaymentTransaction.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue = PaymentTransaction.HasValue
            ' Only unchecking acts: it clears the Guid through the PaymentTransaction setter,
            ' which raises that property's own notification and sets the modified flags. Setting
            ' True leaves the stored value as it is, so the getter keeps reporting HasValue.
            If value = False Then
                PaymentTransaction = Nothing
            Else
            End If
            ' Both notifications are raised because PaymentTransaction_Visible depends on HasValue
            ' in read-only mode, so clearing the Guid can change visibility as well as the
            ' checkbox.
            RaisePropertyChanged("PaymentTransaction_IsChecked")
            RaisePropertyChanged("PaymentTransaction_Visible")
            ' PropertyModified receives the checked state from before the assignment and True as
            ' the changed flag.
            PropertyModified(Of Boolean)("PaymentTransaction_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' This follows the shared visibility rule, but "no value" is tested with HasValue instead of
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentTransaction_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If PaymentTransaction.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaymentTransaction_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("PaymentTransaction")
            If userToolTip = "" Then userToolTip = "Enter PaymentTransaction"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' The Integer column has no MaxLength, and every assignment goes through the setter.
    ''' </summary>
    <VSEditor("tblEventPayment", "PaymentOptionNo")> _
    Public Property PaymentOptionNo() As Integer
        Get
            ' Design mode returns 1 so a designer shows a non-default number.
            If Bootstrapper.isDesignMode Then Return 1
            ' Returning Nothing from an Integer property yields 0 in VB, so a missing model reads
            ' as option 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentOptionNo
        End Get
        Set(ByVal value As Integer)
            ' An Integer cannot be Nothing, so there is no guard and every assignment runs the
            ' full sequence. As with PaymentTransaction, ParentCollection must be set because it
            ' is flagged without an Attached check.
            Dim oldValue = ItemModel.PaymentOptionNo
            Dim changed = ChangePropertyValue(Of Integer)(ItemModel.PaymentOptionNo, value, "PaymentOptionNo")
            If changed Then RaisePropertyChanged("PaymentOptionNo")
            ItemModel.MarkAsModified()
            Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("PaymentOptionNo", oldValue, changed)
        End Set
    End Property

    ''' <summary>
    ''' The default label is "Payment Option No".
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Label() As String
        Get
            Dim dscValue As String = ""
            If Not UserGetLabelDsc("PaymentOptionNo", dscValue) Then
                dscValue = Tortenix.ViewModels.EnsembleViewModel.GetTextString("PaymentOptionNo", "Payment Option No")
            End If
            Return dscValue
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode 0 counts as no value. Because the getter returns 0 when ItemModel is
    ''' missing, a read-only view with no model also hides this field.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentOptionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ''if called from report etc (read only view) - only show if has value
                        If PaymentOptionNo = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter PaymentOptionNo" when user code gives no tooltip.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_ToolTip() As String
        Get
            Dim userToolTip As String = UserDefinedToolTip("PaymentOptionNo")
            If userToolTip = "" Then userToolTip = "Enter PaymentOptionNo"
            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter is tried first. If it declines, a present PaymentDate2 is formatted as a
    ''' two-digit day, the abbreviated month name and a two-digit year. For example, day 7 of March
    ''' in an English UI culture renders as "07-Mar-" followed by the year's last two digits. With
    ''' no user value and no date the result is "".
    ''' </summary>
    Public ReadOnly Property PaymentDate2_Formatted() As String
        Get
            Dim userValue As String = ""
            If Not UserGetFormattedValue("PaymentDate2", userValue) Then
                If Me.PaymentDate2.HasValue Then
                    ' The current UI culture supplies the month abbreviation, so the text follows
                    ' the user's display language rather than a fixed culture.
                    userValue = PaymentDate2.Value.ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return userValue
        End Get
    End Property

#End Region
End Class
