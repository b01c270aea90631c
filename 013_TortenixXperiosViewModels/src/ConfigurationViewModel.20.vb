' Exposes fields of a configuration record (sibling discount, SLA signing text and reminders,
' invoice heading, academic and school year start, email highlight colours) as bindable view-model
' properties that read from and write to ItemModel. Most fields come as a group: a value property,
' plus _Label, _ToolTip and _Visible companions, and for SiblingDiscountType a _Formatted display
' string. Value getters return a placeholder in design mode, the model's value when ItemModel is
' set, and Nothing otherwise. Setters do nothing until ItemModel exists, then route the write
' through ChangePropertyValue, raise change notifications and report the old value to
' PropertyModified. Companions ask user-code hooks first and fall back to built-in rules or
' XperiosLanguage strings only when the hook gives nothing.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.OAuth
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.Models

Partial Public Class ConfigurationViewModel
#Region "Parent View Models"

#End Region
#Region "Collection View Models"

#End Region
#Region "Relation View Models"

#End Region
#Region "Properties"
#Region "SiblingDiscount"
    ''' <summary>
    ''' User code decides first; only when it returns Notspecified does the built-in rule apply,
    ''' which hides a zero discount in View mode and shows the field in every other mode. For
    ''' example, a discount of 0 in View mode is hidden, and the same 0 in an editing mode is shown.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            ' The hook name is the field name, so a user-code rule keyed on "SiblingDiscount"
            ' controls this field alone.
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode can hide the field, because an empty read-only value carries
                    ' no information, while an editing mode must always offer the field so a value
                    ' can be entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than Hide, Show or Notspecified hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip text comes from user code first; the localized string, with an English default,
    ''' is used only when user code gives an empty result.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SiblingDiscount")
            ' With VB string equality, a Nothing returned by UserDefinedToolTip also counts as
            ' equal to "" here, so it falls through to the localized text as well.
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter the value/percentage discount")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "SiblingDiscountType"
    ''' <summary>
    ''' Turns the one-letter stored code into display text, giving user code the first chance to
    ''' supply its own text through UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Formatted As String
        Get
            'This property displays the SiblingDiscountType value using the FormattedValueLookup list as reference,
            'which is basically an enum list.
            'Example: N="None" ,P="Percentage Discount", V="Value Discount"
            Dim sTemp As String = ""
            ' When the hook returns True, whatever it wrote into sTemp is returned as is and the
            ' built-in mapping below is skipped.
            If Not UserGetFormattedValue("SiblingDiscountType", sTemp) Then
                ' A missing value, for example when no ItemModel is loaded, gives an empty string
                ' rather than Nothing, so bindings always receive a string.
                If SiblingDiscountType Is Nothing Then
                    sTemp = ""
                Else
                    ' These display strings are literal and are not passed through
                    ' XperiosLanguage, unlike the labels and tooltips. Tracing "P" gives
                    ' "Percentage Discount", and any code outside N, P and V, such as "X", gives
                    ' "".
                    Select Case SiblingDiscountType
                        Case "N" : sTemp = "None"
                        Case "P" : sTemp = "Percentage Discount"
                        Case "V" : sTemp = "Value Discount"
                        Case Else : sTemp = ""
                    End Select
                End If
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the tblConfiguration column of the same name with a
    ''' maximum length of 1, which fits the single-letter codes N, P and V.
    ''' </summary>
    <VSEditor("tblConfiguration", "SiblingDiscountType", maxlength:=1)>
    Public Property SiblingDiscountType As String
        Get
            ' In the designer the getter shows "N" so the formatted companion renders "None"
            ' without a loaded model.
            If Bootstrapper.IsDesignMode Then
                Return "N"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountType
            Else
                ' No model loaded means no value; the _Formatted and _Visible companions both
                ' treat this Nothing like an empty code.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter can never clear the code to
            ' Nothing, although an empty string still passes through.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The value is captured before the change so PropertyModified receives what the
                ' model held before this write.
                Dim oOriginalValue As String = ItemModel.SiblingDiscountType
                ' Notifications are raised only when ChangePropertyValue returns True, so writing
                ' the same code again raises no PropertyChanged.
                If ChangePropertyValue(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                    RaisePropertyChanged("SiblingDiscountType")
                    ' The display text depends on the code, so bindings on _Formatted must be told
                    ' to refresh whenever the code changes.
                    RaisePropertyChanged("SiblingDiscountType_Formatted")
                End If
                ' PropertyModified runs after every accepted write, whether or not
                ' ChangePropertyValue reported a change, and always gets the value captured before
                ' the write.
                PropertyModified("SiblingDiscountType", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label through its ByRef argument; if it returns False, the
    ''' localized "SiblingDiscountType" string with an English default is used.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SiblingDiscountType", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field hides when no code is stored, and with VB string equality a Nothing
    ''' code also equals "" here, so an unloaded model hides it too.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "None" choice depends only on user code; when user code has no opinion the
    ''' choice is shown, whatever the view mode or the current value.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the percentage choice depends only on user code; when user code returns
    ''' Notspecified the choice is shown.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_PercentageDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType_PercentageDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the value choice depends only on user code; when user code returns
    ''' Notspecified the choice is shown.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_ValueDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType_ValueDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins; otherwise the localized text, defaulting to the English hint,
    ''' explains the choice.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SiblingDiscountType")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Select either Value or Percentage")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "SignSLAText"
    ''' <summary>
    ''' Maps to the SignSLAText column of tblConfiguration with a maximum length of 4000; the setter
    ''' below does not itself check that length.
    ''' </summary>
    <VSEditor("tblConfiguration", "SignSLAText", maxlength:=4000)>
    Public Property SignSLAText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows a bracketed placeholder so the field has visible text at
                ' design time.
                Return "(SignSLAText Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SignSLAText
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected, but an empty string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOriginalValue As String = ItemModel.SignSLAText
                If ChangePropertyValue(ItemModel.SignSLAText, value, "SignSLAText") Then
                    RaisePropertyChanged("SignSLAText")
                End If
                ' Reported after every accepted write, with the text held before the write.
                PropertyModified("SignSLAText", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "SignSLAText" string is used.
    ''' </summary>
    Public ReadOnly Property SignSLAText_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SignSLAText", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SignSLAText", "Sign SLAText")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' When user code gives no rule, View mode hides the text if it is empty or Nothing, and every
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property SignSLAText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignSLAText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as "", so both an unset and a blank
                        ' text hide the field in View mode.
                        If SignSLAText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property SignSLAText_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SignSLAText")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SignSLAText_ToolTip", "Enter Sign SLAText")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "SLAChangeText"
    ''' <summary>
    ''' Maps to the SLAChangeText column of tblConfiguration with a maximum length of 4000.
    ''' </summary>
    <VSEditor("tblConfiguration", "SLAChangeText", maxlength:=4000)>
    Public Property SLAChangeText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SLAChangeText Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLAChangeText
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing values are dropped and nothing happens without a loaded ItemModel; otherwise
            ' the change is applied and reported like the other text fields.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOriginalValue As String = ItemModel.SLAChangeText
                If ChangePropertyValue(ItemModel.SLAChangeText, value, "SLAChangeText") Then
                    RaisePropertyChanged("SLAChangeText")
                End If
                PropertyModified("SLAChangeText", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "SLAChangeText" string is used.
    ''' </summary>
    Public ReadOnly Property SLAChangeText_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SLAChangeText", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SLAChangeText", "SLAChange Text")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' View mode hides the field when the text is empty or Nothing, unless user code explicitly
    ''' shows or hides it.
    ''' </summary>
    Public ReadOnly Property SLAChangeText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLAChangeText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SLAChangeText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property SLAChangeText_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SLAChangeText")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SLAChangeText_ToolTip", "Enter SLAChange Text")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "SLARequireSigning"
    ''' <summary>
    ''' A Boolean field, so the getter never yields Nothing to callers: Nothing converts to False.
    ''' </summary>
    <VSEditor("tblConfiguration", "SLARequireSigning")>
    Public Property SLARequireSigning As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a Boolean getter gives False, so the designer shows the
                ' flag unchecked.
                Return Nothing
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLARequireSigning
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Unlike the string setters there is no Nothing check, because a Boolean value cannot
            ' be Nothing; only a missing model blocks the write.
            If ItemModel IsNot Nothing Then
                Dim oOriginalValue As Boolean = ItemModel.SLARequireSigning
                If ChangePropertyValue(ItemModel.SLARequireSigning, value, "SLARequireSigning") Then
                    RaisePropertyChanged("SLARequireSigning")
                End If
                PropertyModified("SLARequireSigning", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "SLARequireSigning" string is used.
    ''' </summary>
    Public ReadOnly Property SLARequireSigning_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SLARequireSigning", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SLARequireSigning", "SLARequire Signing")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property SLARequireSigning_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLARequireSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Select on ViewMode has no cases, so with no user-code rule the checkbox
                    ' is shown in every mode, including View mode when the flag is False.
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property SLARequireSigning_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SLARequireSigning")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SLARequireSigning_ToolTip", "Enter SLARequire Signing")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "SLASignRequestReminderPeriod"
    ''' <summary>
    ''' An Integer field stored in the tblConfiguration column of the same name.
    ''' </summary>
    <VSEditor("tblConfiguration", "SLASignRequestReminderPeriod")>
    Public Property SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1 so the field, whose View-mode rule hides zero, stays
                ' visible.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLASignRequestReminderPeriod
            Else
                ' Returning Nothing from an Integer getter yields 0, so without a model the period
                ' reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' The value is written whenever a model exists; no range check is made here, so zero
            ' or negative periods pass through to ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim oOriginalValue As Integer = ItemModel.SLASignRequestReminderPeriod
                If ChangePropertyValue(ItemModel.SLASignRequestReminderPeriod, value, "SLASignRequestReminderPeriod") Then
                    RaisePropertyChanged("SLASignRequestReminderPeriod")
                End If
                PropertyModified("SLASignRequestReminderPeriod", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "SLASignRequestReminderPeriod"
    ''' string is used.
    ''' </summary>
    Public ReadOnly Property SLASignRequestReminderPeriod_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SLASignRequestReminderPeriod", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' In View mode a period of 0 hides the field; any other number, including a negative one,
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property SLASignRequestReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLASignRequestReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because the getter returns 0 without a model, an unloaded view in View
                        ' mode hides this field.
                        If SLASignRequestReminderPeriod = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property SLASignRequestReminderPeriod_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SLASignRequestReminderPeriod")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod_ToolTip", "Enter SLASign Request Reminder Period")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "SLASignRequestSubject"
    ''' <summary>
    ''' Maps to the SLASignRequestSubject column of tblConfiguration with a maximum length of 200.
    ''' </summary>
    <VSEditor("tblConfiguration", "SLASignRequestSubject", maxlength:=200)>
    Public Property SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SLASignRequestSubject Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLASignRequestSubject
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty subject is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOriginalValue As String = ItemModel.SLASignRequestSubject
                If ChangePropertyValue(ItemModel.SLASignRequestSubject, value, "SLASignRequestSubject") Then
                    RaisePropertyChanged("SLASignRequestSubject")
                End If
                PropertyModified("SLASignRequestSubject", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "SLASignRequestSubject" string is
    ''' used.
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SLASignRequestSubject", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' View mode hides an empty or Nothing subject unless user code decides otherwise; other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SLASignRequestSubject = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("SLASignRequestSubject")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("SLASignRequestSubject_ToolTip", "Enter SLASign Request Subject")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "StandardInvoiceHeading"
    ''' <summary>
    ''' Maps to the StandardInvoiceHeading column of tblConfiguration with a maximum length of 200.
    ''' </summary>
    <VSEditor("tblConfiguration", "StandardInvoiceHeading", maxlength:=200)>
    Public Property StandardInvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StandardInvoiceHeading Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StandardInvoiceHeading
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and a missing model blocks the write; accepted values are
            ' reported with their previous value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOriginalValue As String = ItemModel.StandardInvoiceHeading
                If ChangePropertyValue(ItemModel.StandardInvoiceHeading, value, "StandardInvoiceHeading") Then
                    RaisePropertyChanged("StandardInvoiceHeading")
                End If
                PropertyModified("StandardInvoiceHeading", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "StandardInvoiceHeading" string is
    ''' used.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("StandardInvoiceHeading", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("StandardInvoiceHeading", "Standard Invoice Heading")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' View mode hides an empty or Nothing heading unless user code decides otherwise.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StandardInvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If StandardInvoiceHeading = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property StandardInvoiceHeading_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("StandardInvoiceHeading")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("StandardInvoiceHeading_ToolTip", "Enter Standard Invoice Heading")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "StartAcademicYearMonth"
    ''' <summary>
    ''' Stored as an Integer, unlike StartSchoolYearMonth, which is a Byte; neither getter nor
    ''' setter limits the value to a month range.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartAcademicYearMonth")>
    Public Property StartAcademicYearMonth As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartAcademicYearMonth
            Else
                ' Nothing in an Integer getter becomes 0, which the View-mode rule below treats as
                ' no value.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oOriginalValue As Integer = ItemModel.StartAcademicYearMonth
                If ChangePropertyValue(ItemModel.StartAcademicYearMonth, value, "StartAcademicYearMonth") Then
                    RaisePropertyChanged("StartAcademicYearMonth")
                End If
                PropertyModified("StartAcademicYearMonth", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "StartAcademicYearMonth" string is
    ''' used.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("StartAcademicYearMonth", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("StartAcademicYearMonth", "Start Academic Year Month")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' In View mode a month of 0 hides the field, so an unset value or an unloaded model shows
    ''' nothing; other modes always show it.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartAcademicYearMonth")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If StartAcademicYearMonth = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("StartAcademicYearMonth")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("StartAcademicYearMonth_ToolTip", "Enter Start Academic Year Month")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "StartSchoolAge"
    ''' <summary>
    ''' A Byte field, so values are held within 0 to 255 by the type itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartSchoolAge")>
    Public Property StartSchoolAge As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartSchoolAge
            Else
                ' Without a model the Byte getter returns 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' No Nothing check is needed for a Byte; the write happens whenever a model is loaded.
            If ItemModel IsNot Nothing Then
                Dim oOriginalValue As Byte = ItemModel.StartSchoolAge
                If ChangePropertyValue(ItemModel.StartSchoolAge, value, "StartSchoolAge") Then
                    RaisePropertyChanged("StartSchoolAge")
                End If
                PropertyModified("StartSchoolAge", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "StartSchoolAge" string is used.
    ''' </summary>
    Public ReadOnly Property StartSchoolAge_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("StartSchoolAge", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("StartSchoolAge", "Start School Age")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property StartSchoolAge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartSchoolAge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Select on ViewMode has no cases, so without a user-code rule the age is
                    ' shown in every mode, even when it is 0.
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property StartSchoolAge_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("StartSchoolAge")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("StartSchoolAge_ToolTip", "Enter Start School Age")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "StartSchoolYearMonth"
    ''' <summary>
    ''' A Byte field holding the school-year start month, stored in the tblConfiguration column of
    ''' the same name.
    ''' </summary>
    <VSEditor("tblConfiguration", "StartSchoolYearMonth")>
    Public Property StartSchoolYearMonth As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartSchoolYearMonth
            Else
                ' Without a model the Byte getter returns 0.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oOriginalValue As Byte = ItemModel.StartSchoolYearMonth
                If ChangePropertyValue(ItemModel.StartSchoolYearMonth, value, "StartSchoolYearMonth") Then
                    RaisePropertyChanged("StartSchoolYearMonth")
                End If
                PropertyModified("StartSchoolYearMonth", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "StartSchoolYearMonth" string is
    ''' used.
    ''' </summary>
    Public ReadOnly Property StartSchoolYearMonth_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("StartSchoolYearMonth", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("StartSchoolYearMonth", "Start School Year Month")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property StartSchoolYearMonth_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartSchoolYearMonth")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Select on ViewMode has no cases, so without a user-code rule the field
                    ' is shown in every mode, including when the month is 0.
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property StartSchoolYearMonth_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("StartSchoolYearMonth")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("StartSchoolYearMonth_ToolTip", "Enter Start School Year Month")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "StdEmailTemplateHighlightColourHex"
    ''' <summary>
    ''' Maps to the StdEmailTemplateHighlightColourHex column of tblConfiguration with a maximum
    ''' length of 9 characters; no format check is made here.
    ''' </summary>
    <VSEditor("tblConfiguration", "StdEmailTemplateHighlightColourHex", maxlength:=9)>
    Public Property StdEmailTemplateHighlightColourHex As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StdEmailTemplateHighlightColourHex Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StdEmailTemplateHighlightColourHex
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; any other string, including one that is not a colour, is passed
            ' on to ChangePropertyValue.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOriginalValue As String = ItemModel.StdEmailTemplateHighlightColourHex
                If ChangePropertyValue(ItemModel.StdEmailTemplateHighlightColourHex, value, "StdEmailTemplateHighlightColourHex") Then
                    RaisePropertyChanged("StdEmailTemplateHighlightColourHex")
                End If
                PropertyModified("StdEmailTemplateHighlightColourHex", oOriginalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User code may supply the label; otherwise the localized "StdEmailTemplateHighlightColourHex"
    ''' string is used.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateHighlightColourHex_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("StdEmailTemplateHighlightColourHex", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("StdEmailTemplateHighlightColourHex", "Std Email Template Highlight Colour Hex")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' View mode hides an empty or Nothing colour unless user code decides otherwise.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateHighlightColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StdEmailTemplateHighlightColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If StdEmailTemplateHighlightColourHex = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip first, localized default second.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateHighlightColourHex_ToolTip As String
        Get
            Dim sTooltip As String = UserDefinedToolTip("StdEmailTemplateHighlightColourHex")
            If sTooltip = "" Then
                sTooltip = XperiosLanguage.GetLanguageString("StdEmailTemplateHighlightColourHex_ToolTip", "Enter Std Email Template Highlight Colour Hex")
            End If
            Return sTooltip
        End Get
    End Property
#End Region 'Properties

#Region "StdEmailTemplateHighlightForeColourHex"
    ''' <summary>
    ''' Maps to the StdEmailTemplateHighlightForeColourHex column of tblConfiguration with a maximum
    ''' length of 9; in this class only the value property is defined for it, with no label, tooltip
    ''' or visibility companion.
    ''' </summary>
    <VSEditor("tblConfiguration", "StdEmailTemplateHighlightForeColourHex", maxlength:=9)>
    Public Property StdEmailTemplateHighlightForeColourHex As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StdEmailTemplateHighlightForeColourHex Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StdEmailTemplateHighlightForeColourHex
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored and a missing model blocks the write, matching the background
            ' colour setter above.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oOriginalValue As String = ItemModel.StdEmailTemplateHighlightForeColourHex
                If ChangePropertyValue(ItemModel.StdEmailTemplateHighlightForeColourHex, value, "StdEmailTemplateHighlightForeColourHex") Then
                    RaisePropertyChanged("StdEmailTemplateHighlightForeColourHex")
                End If
                ' Reported after every accepted write, with the colour held before the write.
                PropertyModified("StdEmailTemplateHighlightForeColourHex", oOriginalValue, True)
            End If
        End Set
    End Property

#End Region 'Properties


#End Region
End Class
