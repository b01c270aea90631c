' Exposes customer fields for payment-provider settings and an integer SQLServer field as bindable
' properties, and turns the Status flags into readable text. Each field has a value property plus
' _Label, _Visible and _ToolTip companions. Reads come from ItemModel when it is set, otherwise
' from LKCustomerViewModel by field name, and design mode gets fixed placeholder values. Writes go
' only to ItemModel and run ChangePropertyValue, RaisePropertyChanged and PropertyModified in that
' order. Labels, tooltips, visibility and the formatted status each ask a user hook first and fall
' back to language strings or built-in rules.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.CustomerModel

Partial Public Class CustomerViewModel

#Region "LK Customer"

    ''' <summary>
    ''' The ToolTip for PaymentFundCode is resolved by asking UserDefinedToolTip first. An empty
    ''' result falls back to the language key "PaymentFundCode_ToolTip" with the English default.
    ''' Because VB's = "" also matches Nothing, a hook that returns Nothing falls back as well.
    ''' </summary>
    Public ReadOnly Property PaymentFundCode_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentFundCode")
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentFundCode_ToolTip", "Enter Payment Fund Code")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentProvider is an Integer column, so it reads and writes raw numbers rather than the
    ''' enum type. The enum appears only as the design-mode sample value.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProvider")>
    Public Property PaymentProvider As Integer
        Get
            ' Design mode returns a fixed enum member, so editors show a non-zero sample without
            ' touching any model.
            If IsDesignMode Then Return DataEnums.PaymentProviderEnum.ZendevioPay

            ' ItemModel takes priority. LKCustomerViewModel is consulted only when ItemModel is
            ' Nothing, and it looks the value up by the column name string, so that name must
            ' match the field exactly.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProvider
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Integer)("PaymentProvider")
            ' With neither source present, Nothing converts to 0 for an Integer. Callers therefore
            ' cannot tell "no source" apart from a stored 0.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Assignments are dropped silently when ItemModel is Nothing, even if
            ' LKCustomerViewModel is supplying the displayed value. Integer setters have no
            ' Nothing guard because an Integer cannot be Nothing.
            If ItemModel IsNot Nothing Then
                With ItemModel
                    ' The old value is captured before ChangePropertyValue runs, so
                    ' PropertyModified receives the pre-change value.
                    Dim currentValue As Integer = .PaymentProvider
                    If ChangePropertyValue(.PaymentProvider, value, "PaymentProvider") Then RaisePropertyChanged("PaymentProvider")
                    ' PropertyModified runs even when ChangePropertyValue reports no change. Only
                    ' the PropertyChanged notification depends on that result.
                    PropertyModified("PaymentProvider", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProvider_Label As String
        Get
            Dim labelStr As String = ""
            ' When UserGetLabelDsc returns True, labelStr is returned as the hook left it.
            ' Otherwise the language lookup runs, using the bare field name as key and the spaced
            ' English text as default.
            If Not UserGetLabelDsc("PaymentProvider", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProvider_Visible As Boolean
        Get
            ' The user hook decides first: Hide and Show are final. Notspecified falls through to
            ' the built-in rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility("PaymentProvider")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode a provider of 0 counts as unset and is hidden. In any other
                    ' mode, or for a non-zero value, control reaches the final Return True.
                    If Me.ViewMode = enumViewMode.View Then
                        If PaymentProvider = 0 Then Return False
                    End If
                ' Unknown visibility results hide the field rather than show it.
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProvider_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProvider")
            ' The tooltip falls back to the "_ToolTip"-suffixed language key whenever the user
            ' hook yields an empty string or Nothing.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProvider_ToolTip", "Enter Payment Provider")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 is declared on the attribute. The setter itself does not check length.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderAPIClientKey", MaxLength:=200)>
    Public Property PaymentProviderAPIClientKey As String
        Get
            ' The design-mode placeholder is the field name in parentheses, so each designer
            ' control shows which field it is bound to.
            If IsDesignMode Then Return "(PaymentProviderAPIClientKey Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderAPIClientKey
            ' The fallback lookup uses GetValue(Of String), so the value comes back as text
            ' without any conversion in this class.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderAPIClientKey")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no change, no notification and no
            ' PropertyModified call. Empty strings, by contrast, are written normally.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderAPIClientKey
                    ' RaisePropertyChanged fires only when ChangePropertyValue returns True, so
                    ' setting the same key twice raises one notification at most.
                    If ChangePropertyValue(.PaymentProviderAPIClientKey, value, "PaymentProviderAPIClientKey") Then RaisePropertyChanged("PaymentProviderAPIClientKey")
                    PropertyModified("PaymentProviderAPIClientKey", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderAPIClientKey_Label As String
        Get
            Dim labelStr As String = ""
            ' The default label text keeps the column name's grouping, e.g. "APIClient", because
            ' it is a literal string, not derived from the name.
            If Not UserGetLabelDsc("PaymentProviderAPIClientKey", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderAPIClientKey", "Payment Provider APIClient Key")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderAPIClientKey_Visible As Boolean
        Get
            ' Same decision order as the other _Visible properties: Hide and Show from the hook
            ' win, and Notspecified uses the View-mode emptiness rule.
            Select Case UserCodeCheckVisibility("PaymentProviderAPIClientKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' In View mode, Nothing and "" both hide the field, because VB's = ""
                        ' treats Nothing as an empty string. For example, no ItemModel and no
                        ' LKCustomerViewModel gives Nothing, so the field is hidden.
                        If PaymentProviderAPIClientKey = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderAPIClientKey_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderAPIClientKey")
            ' The tooltip key is the field name plus "_ToolTip", which keeps it distinct from the
            ' label key used by PaymentProviderAPIClientKey_Label.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderAPIClientKey_ToolTip", "Enter Payment Provider APIClient Key")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' The declared MaxLength here is 100, half that of the key and URL fields.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderAPIPassword", MaxLength:=100)>
    Public Property PaymentProviderAPIPassword As String
        Get
            ' Design mode returns a readable placeholder instead of reading either model.
            If IsDesignMode Then Return "(PaymentProviderAPIPassword Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderAPIPassword
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderAPIPassword")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing assignments are ignored, so clearing this field through binding needs an
            ' empty string rather than Nothing.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderAPIPassword
                    ' The old value is read first, then ChangePropertyValue decides whether a
                    ' notification is raised.
                    If ChangePropertyValue(.PaymentProviderAPIPassword, value, "PaymentProviderAPIPassword") Then RaisePropertyChanged("PaymentProviderAPIPassword")
                    PropertyModified("PaymentProviderAPIPassword", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderAPIPassword_Label As String
        Get
            Dim labelStr As String = ""
            ' The user label hook wins. Otherwise the language key equals the field name, with
            ' "Payment Provider APIPassword" as default.
            If Not UserGetLabelDsc("PaymentProviderAPIPassword", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderAPIPassword", "Payment Provider APIPassword")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderAPIPassword_Visible As Boolean
        Get
            ' Visibility first defers to UserCodeCheckVisibility. Only a Notspecified answer
            ' reaches the View-mode emptiness test below.
            Select Case UserCodeCheckVisibility("PaymentProviderAPIPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' An empty or Nothing password is hidden in View mode. An edit mode shows
                        ' it regardless of content.
                        If PaymentProviderAPIPassword = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderAPIPassword_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderAPIPassword")
            ' The tooltip falls back to the language key with the English default when no user
            ' tooltip text exists.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderAPIPassword_ToolTip", "Enter Payment Provider APIPassword")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 is declared, as for the other URL and key fields.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderAPIUrl", MaxLength:=200)>
    Public Property PaymentProviderAPIUrl As String
        Get
            If IsDesignMode Then Return "(PaymentProviderAPIUrl Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderAPIUrl
            ' The fallback read by name returns whatever LKCustomerViewModel holds for
            ' "PaymentProviderAPIUrl". Nothing is returned below only if both sources are absent.
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderAPIUrl")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment exits before ItemModel is touched, so the stored URL keeps its
            ' previous value.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderAPIUrl
                    ' When the value is unchanged, no PropertyChanged is raised, but
                    ' PropertyModified below still runs.
                    If ChangePropertyValue(.PaymentProviderAPIUrl, value, "PaymentProviderAPIUrl") Then RaisePropertyChanged("PaymentProviderAPIUrl")
                    PropertyModified("PaymentProviderAPIUrl", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderAPIUrl_Label As String
        Get
            Dim labelStr As String = ""
            ' The label comes from UserGetLabelDsc when it returns True, otherwise from the
            ' language table with "Payment Provider APIUrl" as default.
            If Not UserGetLabelDsc("PaymentProviderAPIUrl", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderAPIUrl_Visible As Boolean
        Get
            ' The hook's Show forces visibility even for an empty URL in View mode, and Hide
            ' forces it off in every mode.
            Select Case UserCodeCheckVisibility("PaymentProviderAPIUrl")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' The View-mode rule hides blank URLs. Non-blank values fall out of the
                        ' Select and reach Return True.
                        If PaymentProviderAPIUrl = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderAPIUrl_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderAPIUrl")
            ' The user tooltip is replaced by the language string whenever it is empty.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderAPIUrl_ToolTip", "Enter Payment Provider APIUrl")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' Declared with MaxLength 200; the setter does not enforce this.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderClientKey", MaxLength:=200)>
    Public Property PaymentProviderClientKey As String
        Get
            If IsDesignMode Then Return "(PaymentProviderClientKey Value)"

            ' ItemModel is read first, then LKCustomerViewModel, with Nothing when neither exists.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderClientKey
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderClientKey")
            Return Nothing
        End Get
        Set(value As String)
            ' The Nothing guard means only a real string, including "", reaches
            ' ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderClientKey
                    ' ChangePropertyValue receives the field name so its own logic can identify
                    ' the column. Its True result triggers the PropertyChanged notification.
                    If ChangePropertyValue(.PaymentProviderClientKey, value, "PaymentProviderClientKey") Then RaisePropertyChanged("PaymentProviderClientKey")
                    PropertyModified("PaymentProviderClientKey", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderClientKey_Label As String
        Get
            Dim labelStr As String = ""
            ' Falls back to the language key "PaymentProviderClientKey" when the user label hook
            ' does not supply one.
            If Not UserGetLabelDsc("PaymentProviderClientKey", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderClientKey", "Payment Provider Client Key")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderClientKey_Visible As Boolean
        Get
            ' Hide, Show and Notspecified come from the user hook. Any other enum value hides the
            ' field.
            Select Case UserCodeCheckVisibility("PaymentProviderClientKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' In View mode the field appears only when the key has text.
                        If PaymentProviderClientKey = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderClientKey_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderClientKey")
            ' Uses the language default when UserDefinedToolTip gives nothing.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderClientKey_ToolTip", "Enter Payment Provider Client Key")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 100 is declared, matching PaymentProviderAPIPassword.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderPassword", MaxLength:=100)>
    Public Property PaymentProviderPassword As String
        Get
            If IsDesignMode Then Return "(PaymentProviderPassword Value)"

            ' Same two-source read as the other fields: ItemModel, then LKCustomerViewModel by
            ' column name.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderPassword
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderPassword")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing writes are ignored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderPassword
                    ' The notification depends on ChangePropertyValue. PropertyModified is always
                    ' called with the value captured beforehand.
                    If ChangePropertyValue(.PaymentProviderPassword, value, "PaymentProviderPassword") Then RaisePropertyChanged("PaymentProviderPassword")
                    PropertyModified("PaymentProviderPassword", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderPassword_Label As String
        Get
            Dim labelStr As String = ""
            ' The user-supplied label takes precedence over the language default "Payment Provider
            ' Password".
            If Not UserGetLabelDsc("PaymentProviderPassword", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderPassword", "Payment Provider Password")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderPassword_Visible As Boolean
        Get
            ' Visibility is resolved through the hook, then the View-mode emptiness rule.
            Select Case UserCodeCheckVisibility("PaymentProviderPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' A blank password hides the field in View mode only.
                        If PaymentProviderPassword = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderPassword_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderPassword")
            ' The tooltip fallback key is "PaymentProviderPassword_ToolTip".
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderPassword_ToolTip", "Enter Payment Provider Password")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 is declared on the attribute.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderPortalUrl", MaxLength:=200)>
    Public Property PaymentProviderPortalUrl As String
        Get
            If IsDesignMode Then Return "(PaymentProviderPortalUrl Value)"

            ' Values come from ItemModel, or from LKCustomerViewModel when ItemModel is Nothing.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderPortalUrl
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderPortalUrl")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value leaves the stored portal URL unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderPortalUrl
                    ' PropertyChanged is raised only on an actual change, as judged by
                    ' ChangePropertyValue.
                    If ChangePropertyValue(.PaymentProviderPortalUrl, value, "PaymentProviderPortalUrl") Then RaisePropertyChanged("PaymentProviderPortalUrl")
                    PropertyModified("PaymentProviderPortalUrl", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderPortalUrl_Label As String
        Get
            Dim labelStr As String = ""
            ' Label lookup: user hook first, then the language string "Payment Provider Portal
            ' Url".
            If Not UserGetLabelDsc("PaymentProviderPortalUrl", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderPortalUrl_Visible As Boolean
        Get
            ' The user hook may force the field shown or hidden. Notspecified defers to the
            ' emptiness rule in View mode.
            Select Case UserCodeCheckVisibility("PaymentProviderPortalUrl")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' An empty portal URL is hidden in View mode.
                        If PaymentProviderPortalUrl = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderPortalUrl_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderPortalUrl")
            ' The English default tooltip applies when no user tooltip is defined.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderPortalUrl_ToolTip", "Enter Payment Provider Portal Url")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 is declared for this reference field.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderRef", MaxLength:=200)>
    Public Property PaymentProviderRef As String
        Get
            If IsDesignMode Then Return "(PaymentProviderRef Value)"

            ' ItemModel is preferred over the LKCustomerViewModel lookup.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderRef
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderRef")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing writes exit immediately.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderRef
                    ' PropertyModified still runs with the prior reference value even when the
                    ' value is unchanged.
                    If ChangePropertyValue(.PaymentProviderRef, value, "PaymentProviderRef") Then RaisePropertyChanged("PaymentProviderRef")
                    PropertyModified("PaymentProviderRef", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderRef_Label As String
        Get
            Dim labelStr As String = ""
            ' Label from UserGetLabelDsc, or the language default "Payment Provider Ref".
            If Not UserGetLabelDsc("PaymentProviderRef", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderRef", "Payment Provider Ref")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderRef_Visible As Boolean
        Get
            ' Visibility order: hook decision, then View-mode blank check, then shown by default.
            Select Case UserCodeCheckVisibility("PaymentProviderRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' A blank reference is hidden only while viewing.
                        If PaymentProviderRef = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderRef_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderRef")
            ' Tooltip text falls back to "Enter Payment Provider Ref".
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderRef_ToolTip", "Enter Payment Provider Ref")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 is declared for the service key.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentProviderServiceKey", MaxLength:=200)>
    Public Property PaymentProviderServiceKey As String
        Get
            If IsDesignMode Then Return "(PaymentProviderServiceKey Value)"

            ' ItemModel is read first. The name-based lookup is the fallback.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentProviderServiceKey
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentProviderServiceKey")
            Return Nothing
        End Get
        Set(value As String)
            ' The Nothing guard keeps a null assignment from reaching ItemModel.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentProviderServiceKey
                    ' The change check gates the notification. The modification record below is
                    ' unconditional.
                    If ChangePropertyValue(.PaymentProviderServiceKey, value, "PaymentProviderServiceKey") Then RaisePropertyChanged("PaymentProviderServiceKey")
                    PropertyModified("PaymentProviderServiceKey", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentProviderServiceKey_Label As String
        Get
            Dim labelStr As String = ""
            ' The user label hook wins. The language default is "Payment Provider Service Key".
            If Not UserGetLabelDsc("PaymentProviderServiceKey", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentProviderServiceKey", "Payment Provider Service Key")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentProviderServiceKey_Visible As Boolean
        Get
            ' The hook answer controls visibility before the built-in rule applies.
            Select Case UserCodeCheckVisibility("PaymentProviderServiceKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' An empty service key is hidden in View mode.
                        If PaymentProviderServiceKey = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentProviderServiceKey_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentProviderServiceKey")
            ' The tooltip falls back to the language key when the user tooltip is empty.
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentProviderServiceKey_ToolTip", "Enter Payment Provider Service Key")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 100 is declared for the VAT code.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentVATCode", MaxLength:=100)>
    Public Property PaymentVATCode As String
        Get
            If IsDesignMode Then Return "(PaymentVATCode Value)"

            ' The VAT code is read from ItemModel, or from LKCustomerViewModel by name.
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentVATCode
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of String)("PaymentVATCode")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing assignments are ignored, as in the other string setters.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As String = .PaymentVATCode
                    ' A notification is raised only when ChangePropertyValue reports a change.
                    If ChangePropertyValue(.PaymentVATCode, value, "PaymentVATCode") Then RaisePropertyChanged("PaymentVATCode")
                    PropertyModified("PaymentVATCode", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentVATCode_Label As String
        Get
            Dim labelStr As String = ""
            ' The default label is the literal "Payment VATCode" unless the user hook supplies
            ' one.
            If Not UserGetLabelDsc("PaymentVATCode", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("PaymentVATCode", "Payment VATCode")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property PaymentVATCode_Visible As Boolean
        Get
            ' User visibility first, then the View-mode blank rule for Notspecified.
            Select Case UserCodeCheckVisibility("PaymentVATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' An empty VAT code hides the field while viewing.
                        If PaymentVATCode = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PaymentVATCode_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("PaymentVATCode")
            ' The tooltip falls back to "Enter Payment VATCode".
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("PaymentVATCode_ToolTip", "Enter Payment VATCode")
            Return tTip
        End Get
    End Property

    ''' <summary>
    ''' SQLServer is an Integer column with no MaxLength. Zero is treated as unset by
    ''' SQLServer_Visible.
    ''' </summary>
    <VSEditor("tblCustomer", "SQLServer")>
    Public Property SQLServer As Integer
        Get
            ' Design mode returns 1, a non-zero sample, so the field stays visible in View-mode
            ' previews.
            If IsDesignMode Then Return 1

            If ItemModel IsNot Nothing Then Return ItemModel.SQLServer
            If LKCustomerViewModel IsNot Nothing Then Return LKCustomerViewModel.GetValue(Of Integer)("SQLServer")
            ' Without any source, the result is 0, the Integer form of Nothing.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Writes are skipped when ItemModel is Nothing. There is no Nothing guard, since the
            ' value type cannot be null.
            If ItemModel IsNot Nothing Then
                With ItemModel
                    Dim currentValue As Integer = .SQLServer
                    If ChangePropertyValue(.SQLServer, value, "SQLServer") Then RaisePropertyChanged("SQLServer")
                    PropertyModified("SQLServer", currentValue)
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property SQLServer_Label As String
        Get
            Dim labelStr As String = ""
            ' The label default here is the unspaced "SQLServer", the same as its language key.
            If Not UserGetLabelDsc("SQLServer", labelStr) Then labelStr = XperiosLanguage.GetLanguageString("SQLServer", "SQLServer")
            Return labelStr
        End Get
    End Property
    Public ReadOnly Property SQLServer_Visible As Boolean
        Get
            ' The user hook decides first. Any unrecognised answer hides the field.
            Select Case UserCodeCheckVisibility("SQLServer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewMode.View Then
                        ' A value of 0 is hidden in View mode, e.g. when no model is loaded and
                        ' the getter returns 0.
                        If SQLServer = 0 Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property SQLServer_ToolTip As String
        Get
            Dim tTip = UserDefinedToolTip("SQLServer")
            ' The tooltip falls back to "Enter SQLServer".
            If tTip = "" Then tTip = XperiosLanguage.GetLanguageString("SQLServer_ToolTip", "Enter SQLServer")
            Return tTip
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a readable Status string; a user formatter, when it returns True, replaces the
    ''' built-in text entirely.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim returnValue As String = ""
            ' returnValue is passed to UserGetFormattedValue, and when that returns True its
            ' contents are returned as is.
            If UserGetFormattedValue("Status", returnValue) Then Return returnValue

            ' Unconfigured is matched by equality, not as a bit, so it appears only when Status
            ' equals that value exactly.
            If Status = CustomerModel.StatusEnum.Unconfigured Then
                ' The separator check runs on every block, including the first, so " And " goes
                ' only between names, never at the start.
                If returnValue <> "" Then returnValue &= " And "
                returnValue &= "Unconfigured"
            End If
            ' Each remaining status is tested as a bit flag. The block order fixes the word order,
            ' e.g. Configured plus TestDatabase gives "Configured And Test Database".
            If (Status And CustomerModel.StatusEnum.Configured) <> 0 Then
                If returnValue <> "" Then returnValue &= " And "
                returnValue &= "Configured"
            End If
            ' Maintenance Mode follows Configured in the text whenever its bit is set.
            If (Status And CustomerModel.StatusEnum.MaintenanceMode) <> 0 Then
                If returnValue <> "" Then returnValue &= " And "
                returnValue &= "Maintenance Mode"
            End If
            ' Demo Database is appended after any earlier matches.
            If (Status And CustomerModel.StatusEnum.DemoDatabase) <> 0 Then
                If returnValue <> "" Then returnValue &= " And "
                returnValue &= "Demo Database"
            End If
            ' Test Database is appended after Demo Database when both bits are set.
            If (Status And CustomerModel.StatusEnum.TestDatabase) <> 0 Then
                If returnValue <> "" Then returnValue &= " And "
                returnValue &= "Test Database"
            End If
            ' Evaluation Database is checked last, so it always ends the list when present.
            If (Status And CustomerModel.StatusEnum.EvaluationDatabase) <> 0 Then
                If returnValue <> "" Then returnValue &= " And "
                returnValue &= "Evaluation Database"
            End If
            ' If no block matched, the result is the empty string.
            Return returnValue
        End Get
    End Property

End Class
