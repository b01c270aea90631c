' Holds the offer, multi-activity discount, activity-progress and note-of-interest-area fields of
' a service type for data binding, each as a value property with label, tooltip, visibility and,
' for some, formatted-text companions. Reads try a design-time placeholder first, then ItemModel,
' then LKServiceTypeViewModel by field name, and finally a type default; writes go only into
' ItemModel through ChangePropertyValue and are then reported to PropertyModified. Each companion
' asks its user hook first (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility or
' UserGetFormattedValue) and falls back to XperiosLanguage text or a built-in rule only when the
' hook gives nothing. Setters raise change notices for the companions that derive from a value, so
' bound controls re-read them. The note-of-interest pair links a checkbox to whether a Guid is
' set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Partial Public Class ServiceTypeViewModel

    ''' <summary>
    ''' The getter's order matters: design mode wins even when data is loaded, so designers always
    ''' see the placeholder; ItemModel, when present, hides whatever LKServiceTypeViewModel holds;
    ''' with neither, Nothing is returned. The setter writes only to ItemModel, so an instance
    ''' backed only by LKServiceTypeViewModel ignores assignments.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public Property OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferAcceptanceInfo
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                ' The literal "OfferAcceptanceInfo" recurs as lookup name, change-notice name,
                ' PropertyModified key and hook key, so a rename has to change every occurrence or
                ' bindings and hooks stop matching.
                Return LKServiceTypeViewModel.GetValue(Of String)("OfferAcceptanceInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before anything else, so through this setter the
            ' stored text can be emptied only by assigning "", never cleared to Nothing.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            ' The previous text is captured before the change so that PropertyModified receives
            ' the value as it was.
            Dim oldValue = ItemModel.OfferAcceptanceInfo
            ' The change notice goes out only when ChangePropertyValue returns True, while
            ' PropertyModified below is called whether or not it did, as long as ItemModel exists.
            If ChangePropertyValue(ItemModel.OfferAcceptanceInfo, value, "OfferAcceptanceInfo") Then
                RaisePropertyChanged("OfferAcceptanceInfo")
            End If
            PropertyModified("OfferAcceptanceInfo", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property OfferAcceptanceInfo_Label As String
        Get
            Dim ret As String = ""
            ' UserGetLabelDsc gets the first say; when it returns True, ret is returned as it
            ' stands after the call, and only on False is the XperiosLanguage string for key
            ' OfferAcceptanceInfo used, with the second argument as the English fallback.
            If UserGetLabelDsc("OfferAcceptanceInfo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property OfferAcceptanceInfo_Visible As Boolean
        Get
            ' Visibility is resolved in order: an explicit Hide or Show from
            ' UserCodeCheckVisibility is final, Notspecified falls through to the built-in rule,
            ' and any other result hides the field.
            Select Case UserCodeCheckVisibility("OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the default view an empty field is hidden; in every other view mode it is
                    ' shown so it can be filled in.
                    If ViewMode = ViewModes.DefaultView Then
                        ' VB string = treats Nothing as equal to "", so both a Nothing value from
                        ' either source and an empty string hide the field here; for example,
                        ' Nothing read from LKServiceTypeViewModel yields False.
                        If OfferAcceptanceInfo = "" Then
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
    Public ReadOnly Property OfferAcceptanceInfo_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("OfferAcceptanceInfo")
            ' The same comparison rule applies: Nothing or "" from UserDefinedToolTip falls back
            ' to the XperiosLanguage string under key OfferAcceptanceInfo_ToolTip.
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo_ToolTip", "Enter Offer Acceptance Info")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public Property OfferDiscountCodes As Boolean
        Get
            ' Boolean fields read False both in design mode and when neither ItemModel nor
            ' LKServiceTypeViewModel is set, so an unloaded view model reads as unchecked.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferDiscountCodes
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("OfferDiscountCodes")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Unlike the string setters there is no Nothing guard, because a Boolean parameter
            ' cannot hold Nothing; the only early exit is a missing ItemModel.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.OfferDiscountCodes
            If ChangePropertyValue(ItemModel.OfferDiscountCodes, value, "OfferDiscountCodes") Then
                RaisePropertyChanged("OfferDiscountCodes")
            End If
            PropertyModified("OfferDiscountCodes", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property OfferDiscountCodes_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("OfferDiscountCodes", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property OfferDiscountCodes_Visible As Boolean
        Get
            ' For this Boolean field, Notspecified shows it in every view mode, so False and True
            ' are both displayed, unlike the text fields that hide when empty in the default view.
            Select Case UserCodeCheckVisibility("OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferDiscountCodes_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("OfferDiscountCodes")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("OfferDiscountCodes_ToolTip", "Enter Offer Discount Codes")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public Property OfferNotificationFrequency As Byte
        Get
            ' Design mode shows 1. With no data source, Return Nothing for a Byte converts to 0,
            ' the Byte default.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferNotificationFrequency
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Byte)("OfferNotificationFrequency")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' The Byte parameter limits what can be stored to 0 through 255; as with the other
            ' value-type setters, the only early exit is a missing ItemModel.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.OfferNotificationFrequency
            If ChangePropertyValue(ItemModel.OfferNotificationFrequency, value, "OfferNotificationFrequency") Then
                RaisePropertyChanged("OfferNotificationFrequency")
            End If
            PropertyModified("OfferNotificationFrequency", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property OfferNotificationFrequency_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("OfferNotificationFrequency", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property OfferNotificationFrequency_Visible As Boolean
        Get
            ' Any frequency, including 0, is shown when no hook decides, whatever the view mode.
            Select Case UserCodeCheckVisibility("OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferNotificationFrequency_ToolTip As String
        Get
            ' A Nothing or "" from UserDefinedToolTip falls back to the language string keyed with
            ' the _ToolTip suffix.
            Dim ret As String = UserDefinedToolTip("OfferNotificationFrequency")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("OfferNotificationFrequency_ToolTip", "Enter Offer Notification Frequency")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public Property OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferOpenPeriodText
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("OfferOpenPeriodText")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with OfferAcceptanceInfo, Nothing is ignored and a missing ItemModel turns the
            ' assignment into a no-op; PropertyModified is reached only past both guards.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.OfferOpenPeriodText
            If ChangePropertyValue(ItemModel.OfferOpenPeriodText, value, "OfferOpenPeriodText") Then
                RaisePropertyChanged("OfferOpenPeriodText")
            End If
            PropertyModified("OfferOpenPeriodText", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property OfferOpenPeriodText_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("OfferOpenPeriodText", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.DefaultView Then
                        ' Nothing and "" compare equal here, so a period text missing from both
                        ' sources hides the field in the default view.
                        If OfferOpenPeriodText = "" Then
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
    Public ReadOnly Property OfferOpenPeriodText_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("OfferOpenPeriodText")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("OfferOpenPeriodText_ToolTip", "Enter Offer Open Period Text")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public Property MultiActivityDiscountType As String
        Get
            ' Design mode shows the code N, which MultiActivityDiscountType_Formatted renders as
            ' None.
            If Bootstrapper.IsDesignMode Then
                Return "N"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityDiscountType
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("MultiActivityDiscountType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.MultiActivityDiscountType
            ' MultiActivityDiscountType_Formatted is derived from this code, so it is notified
            ' together with the value; without the second notice a bound label would keep showing
            ' the old word.
            If ChangePropertyValue(ItemModel.MultiActivityDiscountType, value, "MultiActivityDiscountType") Then
                RaisePropertyChanged("MultiActivityDiscountType")
                RaisePropertyChanged("MultiActivityDiscountType_Formatted")
            End If
            PropertyModified("MultiActivityDiscountType", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Formatted As String
        Get
            Dim returnValue = ""
            ' UserGetFormattedValue may supply the text; only when it returns False is the stored
            ' one-letter code mapped here, and a Nothing code gives "".
            If UserGetFormattedValue("MultiActivityDiscountType", returnValue) = False Then
                If MultiActivityDiscountType Is Nothing Then
                    returnValue = ""
                Else
                    ' Mapping: "N" gives None, "P" Percentage and "V" Value; any other code, such
                    ' as "X", falls to Case Else and yields "". The words are fixed strings here
                    ' rather than XperiosLanguage lookups.
                    Select Case MultiActivityDiscountType
                        Case ("N") 'None
                            returnValue = "None"
                        Case ("P") 'Percentage
                            returnValue = "Percentage"
                        Case ("V") 'Value
                            returnValue = "Value"
                        Case Else
                            returnValue = ""
                    End Select
                End If
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("MultiActivityDiscountType", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.DefaultView Then
                        ' A Nothing or "" code hides the selector in the default view; an
                        ' unrecognised code such as "X" still shows it, because only emptiness is
                        ' tested, even though its formatted text is "".
                        If MultiActivityDiscountType = "" Then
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
    Public ReadOnly Property MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' Each discount-type choice has its own hook key, formed from the field name, an
            ' underscore and the choice, so a hook can hide single options; without a hook
            ' decision the option is shown in every view mode.
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType_None")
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
    Public ReadOnly Property MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            ' Percentage option: same rule as the None option, with its own hook key.
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType_Percentage")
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
    Public ReadOnly Property MultiActivityDiscountType_Value_Visible As Boolean
        Get
            ' Value option: same rule, with its own hook key.
            Select Case UserCodeCheckVisibility("MultiActivityDiscountType_Value")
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
    Public ReadOnly Property MultiActivityDiscountType_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("MultiActivityDiscountType")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountType_ToolTip", "Enter Multi Activity Discount Type")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")>
    Public Property MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1; with no data source, Return Nothing for a Single converts
                ' to 0.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityAdultDiscount
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Single)("MultiActivityAdultDiscount")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.MultiActivityAdultDiscount
            ' Both the value and its formatted text are notified on a real change, since
            ' MultiActivityAdultDiscount_Formatted is computed from this property.
            If ChangePropertyValue(ItemModel.MultiActivityAdultDiscount, value, "MultiActivityAdultDiscount") Then
                RaisePropertyChanged("MultiActivityAdultDiscount")
                RaisePropertyChanged("MultiActivityAdultDiscount_Formatted")
            End If
            PropertyModified("MultiActivityAdultDiscount", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property MultiActivityAdultDiscount_Formatted As String
        Get
            Dim returnValue = ""
            If UserGetFormattedValue("MultiActivityAdultDiscount", returnValue) = False Then
                ' String.Format with "{0}" uses the current culture's default Single formatting,
                ' so 12.5 appears as "12.5" under a culture with a point decimal separator and as
                ' "12,5" under one with a comma; no rounding, unit or percent sign is added.
                returnValue = String.Format("{0}", MultiActivityAdultDiscount)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property MultiActivityAdultDiscount_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("MultiActivityAdultDiscount", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.DefaultView Then
                        ' Only a discount of exactly 0 hides the field in the default view; a
                        ' value such as 0.5 or a negative value still shows it.
                        If MultiActivityAdultDiscount = 0.0 Then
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
    Public ReadOnly Property MultiActivityAdultDiscount_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("MultiActivityAdultDiscount")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount_ToolTip", "Enter Multi Activity Adult Discount")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")>
    Public Property MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1; with no data source, Nothing converts to the Integer
                ' default 0.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityDiscountMaxNo
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Integer)("MultiActivityDiscountMaxNo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.MultiActivityDiscountMaxNo
            If ChangePropertyValue(ItemModel.MultiActivityDiscountMaxNo, value, "MultiActivityDiscountMaxNo") Then
                RaisePropertyChanged("MultiActivityDiscountMaxNo")
            End If
            PropertyModified("MultiActivityDiscountMaxNo", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property MultiActivityDiscountMaxNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("MultiActivityDiscountMaxNo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.DefaultView Then
                        ' A maximum count of 0 hides the field in the default view; any non-zero
                        ' count shows it.
                        If MultiActivityDiscountMaxNo = 0 Then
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
    Public ReadOnly Property MultiActivityDiscountMaxNo_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("MultiActivityDiscountMaxNo")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo_ToolTip", "Enter Multi Activity Discount Max No")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public Property MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiActivityDiscountValue
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Single)("MultiActivityDiscountValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.MultiActivityDiscountValue
            ' A real change notifies the formatted text as well, because
            ' MultiActivityDiscountValue_Formatted reads this property.
            If ChangePropertyValue(ItemModel.MultiActivityDiscountValue, value, "MultiActivityDiscountValue") Then
                RaisePropertyChanged("MultiActivityDiscountValue")
                RaisePropertyChanged("MultiActivityDiscountValue_Formatted")
            End If
            PropertyModified("MultiActivityDiscountValue", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property MultiActivityDiscountValue_Formatted As String
        Get
            Dim returnValue = ""
            If UserGetFormattedValue("MultiActivityDiscountValue", returnValue) = False Then
                ' Same culture-dependent default formatting as the adult discount, for example 5
                ' shows as "5".
                returnValue = String.Format("{0}", MultiActivityDiscountValue)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountValue_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("MultiActivityDiscountValue", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.DefaultView Then
                        ' A discount value of exactly 0 hides the field in the default view, as
                        ' for the adult discount.
                        If MultiActivityDiscountValue = 0.0 Then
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
    Public ReadOnly Property MultiActivityDiscountValue_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("MultiActivityDiscountValue")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue_ToolTip", "Enter Multi Activity Discount Value")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public Property ProgressActivities As Boolean
        Get
            ' Like OfferDiscountCodes, this flag reads False in design mode and when no data
            ' source is set.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProgressActivities
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("ProgressActivities")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ProgressActivities
            If ChangePropertyValue(ItemModel.ProgressActivities, value, "ProgressActivities") Then
                RaisePropertyChanged("ProgressActivities")
            End If
            PropertyModified("ProgressActivities", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressActivities_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ProgressActivities", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ProgressActivities_Visible As Boolean
        Get
            ' Without a hook decision the flag is shown in every view mode, whether it is True or
            ' False.
            Select Case UserCodeCheckVisibility("ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim thisMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivities_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("ProgressActivities")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("ProgressActivities_ToolTip", "Enter Progress Activities")
            End If
            Return ret
        End Get
    End Property
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public Property NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A Guid? without a value comes back as Nothing, so callers test HasValue rather
                ' than compare against a particular Guid.
                If ItemModel.NoteOfInterestArea.HasValue Then
                    Return ItemModel.NoteOfInterestArea
                Else
                    Return Nothing
                End If
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                ' The lookup result of GetValue(Of Guid?) is passed through unchanged, so it may
                ' also be Nothing.
                Return LKServiceTypeViewModel.GetValue(Of Guid?)("NoteOfInterestArea")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.NoteOfInterestArea
            ' Besides the value, NoteOfInterestArea_Visible is notified because in the default
            ' view it depends on HasValue, and NoteOfInterestArea_NoteOfInterestAreaLK is notified
            ' so that any binding to it is re-read after the Guid changes.
            If ChangePropertyValue(ItemModel.NoteOfInterestArea, value, "NoteOfInterestArea") Then
                RaisePropertyChanged("NoteOfInterestArea")
                RaisePropertyChanged("NoteOfInterestArea_Visible")
                RaisePropertyChanged("NoteOfInterestArea_NoteOfInterestAreaLK")
            End If
            PropertyModified("NoteOfInterestArea", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property NoteOfInterestArea_Label As String
        Get
            Dim ret As String = ""
            ' Label text comes from UserGetLabelDsc when it returns True; otherwise it comes from
            ' XperiosLanguage. The same label is reused in the title of the message shown by
            ' NoteOfInterestArea_IsChecked.
            If UserGetLabelDsc("NoteOfInterestArea", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of NoteOfInterestArea: it reads as checked exactly when a Guid is set, from
    ''' whichever source the getter uses.
    ''' </summary>
    Public Property NoteOfInterestArea_IsChecked As Boolean
        Get
            Return NoteOfInterestArea.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is recorded for PropertyModified below; that
            ' call receives this Boolean, not the Guid.
            Dim oldValue As Boolean = NoteOfInterestArea.HasValue
            If value = False Then
                ' Unchecking clears the Guid through the NoteOfInterestArea setter, which raises
                ' its own notices and does nothing when ItemModel is Nothing.
                NoteOfInterestArea = Nothing
            Else
                ' With no available entries, nothing is selected and a message asks the user to
                ' define one; the Guid keeps its earlier value, so a box that was unchecked still
                ' reads unchecked.
                If Me.AvailableNoteOfInterestAreaLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " + Me.NoteOfInterestArea_Label, XperiosLanguage.GetLanguageString("TypesViewModel_MsgNoNoteOfInterestArea", "No 'Note Of Interest Areas' found. Please close this form and define at least one 'Note Of Interest Area' in order to select this option"))
                Else
                    ' Checking selects the entry at index 0 and replaces any current selection;
                    ' for example, with entries A and B available, checking always selects A, even
                    ' if B was set before.
                    NoteOfInterestArea_NoteOfInterestAreaLK = Me.AvailableNoteOfInterestAreaLK(0)
                    RaisePropertyChanged("NoteOfInterestArea_NoteOfInterestAreaLK")
                End If
            End If
            ' These notices are raised on every path, including the empty-list path, so a box the
            ' user ticked is re-read and flips back when nothing could be selected.
            RaisePropertyChanged("NoteOfInterestArea_IsChecked")
            RaisePropertyChanged("NoteOfInterestArea_Visible")
            PropertyModified("NoteOfInterestArea_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.DefaultView Then
                        ' In the default view the area is shown only when a Guid is set; in other
                        ' modes it is always shown so one can be chosen.
                        If Not NoteOfInterestArea.HasValue Then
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
    Public ReadOnly Property NoteOfInterestArea_ToolTip As String
        Get
            Dim ret As String = UserDefinedToolTip("NoteOfInterestArea")
            ' A Nothing or "" from UserDefinedToolTip falls back to the language string keyed
            ' NoteOfInterestArea_ToolTip.
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("NoteOfInterestArea_ToolTip", "Enter Note Of Interest Area")
            End If
            Return ret
        End Get
    End Property
End Class
