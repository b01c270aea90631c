' Exposes the fields of the configuration record held in ItemModel as bindable properties, most
' with companion label, visibility and tooltip properties. Each value getter returns a fixed
' sample in design mode, a default when ItemModel is Nothing, and otherwise the ItemModel field.
' Each setter writes through ChangePropertyValue, raises a change notification only when that call
' returns True, and then always reports the edit to PropertyModified. Labels and tooltips prefer
' user-defined overrides and fall back to language strings keyed by the field name. Visibility
' asks UserCodeCheckVisibility first; when no rule is specified, some fields are hidden in Browse
' mode if they are empty or zero.
Option Strict On
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Utils

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Caption for the highlight fore colour field. A user-configured label wins; only when
    ''' UserGetLabelDsc returns False is the language string looked up, with the English text passed
    ''' as its fallback.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateHighlightForeColourHex_Label As String
        Get
            ' Starts empty so the variable handed to UserGetLabelDsc is defined. If that call
            ' returns True, strValue is returned exactly as it stands after the call.
            Dim strValue As String = ""
            ' The language key here is the bare field name, while the tooltip key adds _ToolTip,
            ' so caption and tooltip texts stay separate in the language table.
            If UserGetLabelDsc("StdEmailTemplateHighlightForeColourHex", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("StdEmailTemplateHighlightForeColourHex", "Std Email Template Highlight Fore Colour Hex")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' Visibility combines a per-field user rule with the view mode. Hide and Show are final, and
    ''' NotSpecified falls back to the default rule below. Any enum value not named in the three
    ''' cases drops out of the Select to the closing Return False.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateHighlightForeColourHex_Visible As Boolean
        Get
            ' Evaluated afresh on every read; nothing is cached, so a changed rule or field value
            ' takes effect at the next read.
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("StdEmailTemplateHighlightForeColourHex")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' Only Browse mode can hide the field by default; in every other view mode
                    ' NotSpecified reaches Return True even when the field is empty.
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                        ' Example: ViewMode Browse with an empty colour string returns False. The
                        ' same empty string in any other view mode returns True. A Nothing value
                        ' also matches, because Visual Basic's = treats Nothing as an empty
                        ' string.
                        If StdEmailTemplateHighlightForeColourHex = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value outside Hide, Show and NotSpecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text comes from the user-defined tooltip first. A blank result falls back to the
    ''' language string stored under the field name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateHighlightForeColourHex_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("StdEmailTemplateHighlightForeColourHex")
            ' Because = in Visual Basic treats Nothing as equal to "", a Nothing from
            ' UserDefinedToolTip also takes this fallback, so the property never returns Nothing
            ' from that source.
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("StdEmailTemplateHighlightForeColourHex_ToolTip", "Enter Std Email Template Highlight Fore Colour Hex")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names table tblConfiguration and column StdEmailTemplateImage1URL.
    ''' The value is read from and written to the ItemModel field of the same name as a Boolean,
    ''' with no conversion.
    ''' </summary>
    <VSEditor("tblConfiguration", "StdEmailTemplateImage1URL")>
    Public Property StdEmailTemplateImage1URL() As Boolean
        Get
            ' In design mode the getter returns False before ItemModel is examined at all.
            If IsDesignMode = True Then Return False
            ' With no ItemModel loaded the flag reads as False, the same as an unset flag, instead
            ' of dereferencing Nothing.
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.StdEmailTemplateImage1URL
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' With no ItemModel the assignment is dropped silently: no value is stored, no
            ' notification is raised and PropertyModified is not called.
            If ItemModel Is Nothing Then Exit Property

            ' Captured before ChangePropertyValue runs, so PropertyModified receives the value as
            ' it stood before this assignment.
            Dim OriginalValue As Boolean = ItemModel.StdEmailTemplateImage1URL
            ' RaisePropertyChanged fires only when ChangePropertyValue returns True; the name
            ' passed to both comes from NameOf, so renaming the property keeps them in step.
            If ChangePropertyValue(Of Boolean)(ItemModel.StdEmailTemplateImage1URL, Value, NameOf(StdEmailTemplateImage1URL)) Then RaisePropertyChanged(NameOf(StdEmailTemplateImage1URL))
            ' PropertyModified runs whether or not ChangePropertyValue reported a change. The
            ' Boolean setters in this file also pass the new value, while the Integer, Byte and
            ' String setters pass only the original.
            PropertyModified(NameOf(StdEmailTemplateImage1URL), OriginalValue, Value)
        End Set
    End Property

    ''' <summary>
    ''' Same lookup order as the other captions: the user label first, then the language entry keyed
    ''' StdEmailTemplateImage1URL with the spaced English text as its fallback.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateImage1URL_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("StdEmailTemplateImage1URL", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("StdEmailTemplateImage1URL", "Std Email Template Image 1 URL")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' For this flag, NotSpecified yields True in every view mode, because the Browse branch holds
    ''' no test. Only an explicit Hide, or an unnamed enum value, returns False.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateImage1URL_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("StdEmailTemplateImage1URL")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing user tooltip falls back to the language key
    ''' StdEmailTemplateImage1URL_ToolTip.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateImage1URL_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("StdEmailTemplateImage1URL")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("StdEmailTemplateImage1URL_ToolTip", "Enter Std Email Template Image 1 URL")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Second image flag, mapped to column StdEmailTemplateImage2URL of tblConfiguration. It
    ''' follows the same Boolean get and set path as the first.
    ''' </summary>
    <VSEditor("tblConfiguration", "StdEmailTemplateImage2URL")>
    Public Property StdEmailTemplateImage2URL() As Boolean
        Get
            ' The design-mode default is False, the same value returned when no ItemModel exists.
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.StdEmailTemplateImage2URL
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' The guard comes before OriginalValue is read, since reading
            ' ItemModel.StdEmailTemplateImage2URL with no model would fail.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Boolean = ItemModel.StdEmailTemplateImage2URL
            ' Notification depends only on ChangePropertyValue's result, not on a separate
            ' comparison here.
            If ChangePropertyValue(Of Boolean)(ItemModel.StdEmailTemplateImage2URL, Value, NameOf(StdEmailTemplateImage2URL)) Then RaisePropertyChanged(NameOf(StdEmailTemplateImage2URL))
            ' The new value is passed along with the original, as in the other Boolean setters.
            PropertyModified(NameOf(StdEmailTemplateImage2URL), OriginalValue, Value)
        End Set
    End Property

    Public ReadOnly Property StdEmailTemplateImage2URL_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("StdEmailTemplateImage2URL", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("StdEmailTemplateImage2URL", "Std Email Template Image 2 URL")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' As with the first image flag, NotSpecified shows the field whether or not the view is in
    ''' Browse mode.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateImage2URL_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("StdEmailTemplateImage2URL")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip fallback key is StdEmailTemplateImage2URL_ToolTip; the caption uses the key
    ''' without the suffix.
    ''' </summary>
    Public ReadOnly Property StdEmailTemplateImage2URL_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("StdEmailTemplateImage2URL")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("StdEmailTemplateImage2URL_ToolTip", "Enter Std Email Template Image 2 URL")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Integer field mapped to column SwitchBackToHomeDelay of tblConfiguration. The attribute
    ''' gives no bounds and the setter checks no range, so any Integer is handed to
    ''' ChangePropertyValue.
    ''' </summary>
    <VSEditor("tblConfiguration", "SwitchBackToHomeDelay")>
    Public Property SwitchBackToHomeDelay() As Integer
        Get
            ' Design mode shows 1 rather than 0, so a designer preview does not look like an empty
            ' value under the Browse visibility rule.
            If IsDesignMode = True Then Return 1
            If ItemModel Is Nothing Then
                ' Returning Nothing from an Integer property yields 0, so with no ItemModel the
                ' delay reads as 0, the value the Visible rule treats as empty.
                Return Nothing
            Else
                Return ItemModel.SwitchBackToHomeDelay
            End If

        End Get
        Set(ByVal Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            ' The pre-change value is saved so PropertyModified can be told what the field held
            ' before the assignment.
            Dim OriginalValue As Integer = ItemModel.SwitchBackToHomeDelay
            If ChangePropertyValue(Of Integer)(ItemModel.SwitchBackToHomeDelay, Value, NameOf(SwitchBackToHomeDelay)) Then RaisePropertyChanged(NameOf(SwitchBackToHomeDelay))
            ' Only the original value is passed here, unlike the Boolean setters, which also pass
            ' Value.
            PropertyModified(NameOf(SwitchBackToHomeDelay), OriginalValue)
        End Set
    End Property

    Public ReadOnly Property SwitchBackToHomeDelay_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("SwitchBackToHomeDelay", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("SwitchBackToHomeDelay", "Switch Back To Home Delay")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags, this numeric field can be hidden by default in Browse mode when it
    ''' holds 0.
    ''' </summary>
    Public ReadOnly Property SwitchBackToHomeDelay_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SwitchBackToHomeDelay")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                        ' Example: in Browse, a delay of 0, or no ItemModel (the getter then
                        ' returns 0), hides the field; a delay of 5 shows it. Outside Browse mode,
                        ' 0 is still shown.
                        If SwitchBackToHomeDelay = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip wins when it is not blank; otherwise the language key
    ''' SwitchBackToHomeDelay_ToolTip is used.
    ''' </summary>
    Public ReadOnly Property SwitchBackToHomeDelay_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("SwitchBackToHomeDelay")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("SwitchBackToHomeDelay_ToolTip", "Enter Switch Back To Home Delay")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Integer field mapped to column SwitchToNextYearMonthNo of tblConfiguration. No range is
    ''' enforced here, so values outside 1 to 12 reach ItemModel as given.
    ''' </summary>
    <VSEditor("tblConfiguration", "SwitchToNextYearMonthNo")>
    Public Property SwitchToNextYearMonthNo() As Integer
        Get
            ' The design-mode sample is 1, which is non-zero and therefore never hidden by the
            ' Browse rule.
            If IsDesignMode = True Then Return 1
            If ItemModel Is Nothing Then
                ' Nothing becomes 0 for an Integer, so an absent ItemModel looks the same as a
                ' stored 0.
                Return Nothing
            Else
                Return ItemModel.SwitchToNextYearMonthNo
            End If

        End Get
        Set(ByVal Value As Integer)

            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Integer = ItemModel.SwitchToNextYearMonthNo
            ' ChangePropertyValue is given the ItemModel field, the new value and the property
            ' name, and its Boolean result alone decides whether listeners are notified.
            If ChangePropertyValue(Of Integer)(ItemModel.SwitchToNextYearMonthNo, Value, NameOf(SwitchToNextYearMonthNo)) Then RaisePropertyChanged(NameOf(SwitchToNextYearMonthNo))
            ' Called even when nothing changed, with the original value only.
            PropertyModified(NameOf(SwitchToNextYearMonthNo), OriginalValue)
        End Set
    End Property

    Public ReadOnly Property SwitchToNextYearMonthNo_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("SwitchToNextYearMonthNo", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("SwitchToNextYearMonthNo", "Switch To Next Year Month No")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' Default visibility hides a 0 month number in Browse mode and shows every other value.
    ''' </summary>
    Public ReadOnly Property SwitchToNextYearMonthNo_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SwitchToNextYearMonthNo")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                        ' Example: Browse mode with 0 returns False; Browse mode with 9 returns
                        ' True; any non-Browse mode returns True for 0 as well.
                        If SwitchToNextYearMonthNo = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip resolution uses the _ToolTip language key only when no non-blank user tooltip
    ''' exists.
    ''' </summary>
    Public ReadOnly Property SwitchToNextYearMonthNo_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("SwitchToNextYearMonthNo")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("SwitchToNextYearMonthNo_ToolTip", "Enter Switch To Next Year Month No")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 appears only on the VSEditor attribute. The setter itself does not trim or
    ''' check length, so a longer string is passed on unchanged.
    ''' </summary>
    <VSEditor("tblConfiguration", "TelNo", MaxLength:=20)>
    Public Property TelNo() As String
        Get
            ' Design mode returns a literal sample string in place of the stored value.
            If IsDesignMode = True Then Return "(TelNo Value)"
            If ItemModel Is Nothing Then
                ' With no ItemModel the getter returns Nothing rather than "". The Visible check
                ' below still treats it as empty, because = compares Nothing equal to "".
                Return Nothing
            Else
                Return ItemModel.TelNo
            End If

        End Get
        Set(ByVal Value As String)
            ' A Nothing assignment is normalised to "" before anything else, so ItemModel.TelNo is
            ' never set to Nothing through this property.
            If Value Is Nothing Then Value = ""
            If ItemModel Is Nothing Then Exit Property

            ' The value is read after the Nothing-to-empty step, so OriginalValue is the stored
            ' string, which may itself be Nothing if the model holds one.
            Dim OriginalValue As String = ItemModel.TelNo
            If ChangePropertyValue(Of String)(ItemModel.TelNo, Value, NameOf(TelNo)) Then RaisePropertyChanged(NameOf(TelNo))
            ' Only the original string is reported, matching the other String setters in this
            ' file.
            PropertyModified(NameOf(TelNo), OriginalValue)
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup with language key TelNo and fallback text Tel No, used only when
    ''' UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property TelNo_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("TelNo", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("TelNo", "Tel No")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' Text fields share the Browse rule: with no explicit rule, an empty value hides the field
    ''' only while browsing.
    ''' </summary>
    Public ReadOnly Property TelNo_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TelNo")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                        ' Example: Browse with "" or Nothing returns False. Browse with " "
                        ' returns True, because a space is not equal to "". Edit-style modes
                        ' return True whatever the value.
                        If TelNo = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TelNo_ToolTip As String
        Get
            ' An empty or Nothing result from UserDefinedToolTip triggers the TelNo_ToolTip
            ' language lookup.
            Dim strValue As String = UserDefinedToolTip("TelNo")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("TelNo_ToolTip", "Enter Tel No")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Byte field mapped to column TermlyAdvancePaymentDays of tblConfiguration. The type limits
    ''' the value to 0 through 255, and there is no further range check here.
    ''' </summary>
    <VSEditor("tblConfiguration", "TermlyAdvancePaymentDays")>
    Public Property TermlyAdvancePaymentDays() As Byte
        Get
            ' Design mode returns 1; under Option Strict the literal fits a Byte, so no conversion
            ' is needed.
            If IsDesignMode = True Then Return 1
            If ItemModel Is Nothing Then
                ' Nothing for a Byte is 0, so a missing ItemModel reads as zero days.
                Return Nothing
            Else
                Return ItemModel.TermlyAdvancePaymentDays
            End If

        End Get
        Set(ByVal Value As Byte)

            If ItemModel Is Nothing Then Exit Property

            ' Held as a Byte, the same type as the ItemModel field, so no widening occurs before
            ' PropertyModified.
            Dim OriginalValue As Byte = ItemModel.TermlyAdvancePaymentDays
            ' ChangePropertyValue is called with the Byte type argument, so the comparison and
            ' assignment stay in Byte.
            If ChangePropertyValue(Of Byte)(ItemModel.TermlyAdvancePaymentDays, Value, NameOf(TermlyAdvancePaymentDays)) Then RaisePropertyChanged(NameOf(TermlyAdvancePaymentDays))
            PropertyModified(NameOf(TermlyAdvancePaymentDays), OriginalValue)
        End Set
    End Property

    Public ReadOnly Property TermlyAdvancePaymentDays_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("TermlyAdvancePaymentDays", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("TermlyAdvancePaymentDays", "Termly Advance Payment Days")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' Unlike the Integer fields, a value of 0 does not hide this field: NotSpecified returns True
    ''' in Browse mode too.
    ''' </summary>
    Public ReadOnly Property TermlyAdvancePaymentDays_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TermlyAdvancePaymentDays")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TermlyAdvancePaymentDays_ToolTip As String
        Get
            ' Blank user tooltip falls back to TermlyAdvancePaymentDays_ToolTip.
            Dim strValue As String = UserDefinedToolTip("TermlyAdvancePaymentDays")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("TermlyAdvancePaymentDays_ToolTip", "Enter Termly Advance Payment Days")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column TermlySLAs of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "TermlySLAs")>
    Public Property TermlySLAs() As Boolean
        Get
            ' The design-mode and no-model defaults are both False, so a preview and an unloaded
            ' record look alike.
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.TermlySLAs
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' Exits before reading ItemModel, so a Nothing model cannot raise an error in the
            ' setter.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Boolean = ItemModel.TermlySLAs
            ' Listeners hear about the change only when ChangePropertyValue returns True.
            If ChangePropertyValue(Of Boolean)(ItemModel.TermlySLAs, Value, NameOf(TermlySLAs)) Then RaisePropertyChanged(NameOf(TermlySLAs))
            ' Reports both the original and the new flag value, as all Boolean setters here do.
            PropertyModified(NameOf(TermlySLAs), OriginalValue, Value)
        End Set
    End Property

    Public ReadOnly Property TermlySLAs_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("TermlySLAs", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("TermlySLAs", "Termly SLAs")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' A False flag is still shown in Browse mode when no rule is set; only an explicit Hide, or an
    ''' unnamed enum value, hides it.
    ''' </summary>
    Public ReadOnly Property TermlySLAs_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TermlySLAs")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip fallback key TermlySLAs_ToolTip, used when the user tooltip is blank.
    ''' </summary>
    Public ReadOnly Property TermlySLAs_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("TermlySLAs")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("TermlySLAs_ToolTip", "Enter Termly SLAs")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' String field mapped to column Town with MaxLength 50 on the attribute; the setter performs
    ''' no length check of its own.
    ''' </summary>
    <VSEditor("tblConfiguration", "Town", MaxLength:=50)>
    Public Property Town() As String
        Get
            ' Design mode returns a literal sample string without touching ItemModel.
            If IsDesignMode = True Then Return "(Town Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.Town
            End If

        End Get
        Set(ByVal Value As String)
            ' Nothing becomes "" so the stored town is never Nothing after an assignment through
            ' this property.
            If Value Is Nothing Then Value = ""
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As String = ItemModel.Town
            ' The String type argument keeps ChangePropertyValue's comparison and assignment typed
            ' as String under Option Strict.
            If ChangePropertyValue(Of String)(ItemModel.Town, Value, NameOf(Town)) Then RaisePropertyChanged(NameOf(Town))
            ' Only the original town is reported, not the new one.
            PropertyModified(NameOf(Town), OriginalValue)
        End Set
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Town", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("Town", "Town")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' The default visibility rule depends on Town's value, so changes to Town can change this
    ''' result the next time it is read.
    ''' </summary>
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Town")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                        ' Example: Browse with an empty town, or with no ItemModel so the getter
                        ' returns Nothing, returns False; Browse with any non-empty town returns
                        ' True.
                        If Town = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Town_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("Town")
            ' Falls back to the Town_ToolTip language key when no non-blank user tooltip is
            ' defined.
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("Town_ToolTip", "Enter Town")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' String field mapped to column TwitterFeed with MaxLength 200 on the attribute; nothing in
    ''' the setter enforces that limit.
    ''' </summary>
    <VSEditor("tblConfiguration", "TwitterFeed", MaxLength:=200)>
    Public Property TwitterFeed() As String
        Get
            ' The design-mode sample string is non-empty, so the field is visible in design
            ' previews under the Browse rule.
            If IsDesignMode = True Then Return "(TwitterFeed Value)"
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.TwitterFeed
            End If

        End Get
        Set(ByVal Value As String)
            ' Normalises Nothing to "" so later = "" checks and ChangePropertyValue see a real
            ' string.
            If Value Is Nothing Then Value = ""
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As String = ItemModel.TwitterFeed
            ' Notification follows ChangePropertyValue's result; an assignment it does not count
            ' as a change raises nothing.
            If ChangePropertyValue(Of String)(ItemModel.TwitterFeed, Value, NameOf(TwitterFeed)) Then RaisePropertyChanged(NameOf(TwitterFeed))
            ' Called even when no notification was raised, passing only the original text.
            PropertyModified(NameOf(TwitterFeed), OriginalValue)
        End Set
    End Property

    Public ReadOnly Property TwitterFeed_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("TwitterFeed", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("TwitterFeed", "Twitter Feed")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' With no explicit rule, the feed is hidden while browsing if it is empty and shown in every
    ''' other case.
    ''' </summary>
    Public ReadOnly Property TwitterFeed_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TwitterFeed")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                        ' Example: Browse with "" returns False; Browse with any non-empty text
                        ' returns True; non-Browse modes always return True here.
                        If TwitterFeed = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TwitterFeed_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("TwitterFeed")
            ' A blank user tooltip is replaced by the TwitterFeed_ToolTip language entry.
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("TwitterFeed_ToolTip", "Enter Twitter Feed")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column UseArea of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseArea")>
    Public Property UseArea() As Boolean
        Get
            ' Returns False in design mode before checking ItemModel.
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.UseArea
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' An assignment with no model loaded is ignored without notification or a
            ' PropertyModified call.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Boolean = ItemModel.UseArea
            ' The property name passed here must match the name raised, and NameOf keeps both tied
            ' to UseArea.
            If ChangePropertyValue(Of Boolean)(ItemModel.UseArea, Value, NameOf(UseArea)) Then RaisePropertyChanged(NameOf(UseArea))
            ' Passes the original and new flag values, so PropertyModified receives both the
            ' before and after state.
            PropertyModified(NameOf(UseArea), OriginalValue, Value)
        End Set
    End Property

    Public ReadOnly Property UseArea_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("UseArea", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("UseArea", "Use Area")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' NotSpecified always yields True for this flag, whichever view mode is active.
    ''' </summary>
    Public ReadOnly Property UseArea_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("UseArea")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property UseArea_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("UseArea")
            ' Blank user tooltip falls back to the UseArea_ToolTip language entry.
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("UseArea_ToolTip", "Enter Use Area")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column UseBursary of tblConfiguration, following the same get and set
    ''' path as UseArea.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseBursary")>
    Public Property UseBursary() As Boolean
        Get
            ' False in design mode, matching the value used when no ItemModel exists.
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.UseBursary
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' Guard against a missing model; the assignment is lost rather than queued.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Boolean = ItemModel.UseBursary
            ' RaisePropertyChanged depends only on ChangePropertyValue returning True.
            If ChangePropertyValue(Of Boolean)(ItemModel.UseBursary, Value, NameOf(UseBursary)) Then RaisePropertyChanged(NameOf(UseBursary))
            ' PropertyModified runs after any notification, with both the old and new flag values.
            PropertyModified(NameOf(UseBursary), OriginalValue, Value)
        End Set
    End Property

    Public ReadOnly Property UseBursary_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("UseBursary", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("UseBursary", "Use Bursary")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' The Browse branch adds no condition, so NotSpecified shows the flag in all modes.
    ''' </summary>
    Public ReadOnly Property UseBursary_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("UseBursary")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip lookup falls back to UseBursary_ToolTip when the user tooltip is blank.
    ''' </summary>
    Public ReadOnly Property UseBursary_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("UseBursary")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("UseBursary_ToolTip", "Enter Use Bursary")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column UseCountry of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseCountry")>
    Public Property UseCountry() As Boolean
        Get
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.UseCountry
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' Without an ItemModel the setter returns at once, leaving no trace of the attempted
            ' value.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Boolean = ItemModel.UseCountry
            ' The Boolean result of ChangePropertyValue gates the notification; no separate
            ' comparison is made here.
            If ChangePropertyValue(Of Boolean)(ItemModel.UseCountry, Value, NameOf(UseCountry)) Then RaisePropertyChanged(NameOf(UseCountry))
            ' Original and new values both go to PropertyModified, as with every Boolean field in
            ' this file.
            PropertyModified(NameOf(UseCountry), OriginalValue, Value)
        End Set
    End Property

    Public ReadOnly Property UseCountry_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("UseCountry", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("UseCountry", "Use Country")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' Only an explicit Hide, or an unnamed enum value, hides this flag; NotSpecified shows it in
    ''' any view mode.
    ''' </summary>
    Public ReadOnly Property UseCountry_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("UseCountry")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The fallback tooltip key is UseCountry_ToolTip.
    ''' </summary>
    Public ReadOnly Property UseCountry_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("UseCountry")
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("UseCountry_ToolTip", "Enter Use Country")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column UseCreditReason of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseCreditReason")>
    Public Property UseCreditReason() As Boolean
        Get
            ' Design mode returns False without touching ItemModel.
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.UseCreditReason
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' The setter exits quietly when no model is loaded.
            If ItemModel Is Nothing Then Exit Property

            Dim OriginalValue As Boolean = ItemModel.UseCreditReason
            ' Listeners are notified only on a True result from ChangePropertyValue.
            If ChangePropertyValue(Of Boolean)(ItemModel.UseCreditReason, Value, NameOf(UseCreditReason)) Then RaisePropertyChanged(NameOf(UseCreditReason))
            ' Reports the before and after flag values to PropertyModified.
            PropertyModified(NameOf(UseCreditReason), OriginalValue, Value)
        End Set
    End Property

    Public ReadOnly Property UseCreditReason_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("UseCreditReason", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("UseCreditReason", "Use Credit Reason")
            Return strValue
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Property

    ''' <summary>
    ''' NotSpecified shows the flag whatever the view mode, so a False value still appears while
    ''' browsing.
    ''' </summary>
    Public ReadOnly Property UseCreditReason_Visible As Boolean
        Get
            Dim VisibilityCode As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("UseCreditReason")
            Select Case VisibilityCode
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If Me.ViewMode = TortenixCoreEnums.enmDisplayMode.Browse Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property UseCreditReason_ToolTip As String
        Get
            Dim strValue As String = UserDefinedToolTip("UseCreditReason")
            ' Uses the UseCreditReason_ToolTip language entry when the user tooltip is blank.
            If strValue = "" Then strValue = XperiosLanguage.GetLanguageString("UseCreditReason_ToolTip", "Enter Use Credit Reason")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to column UseDepartment of tblConfiguration; no label, visibility or
    ''' tooltip companion follows it in this file.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseDepartment")>
    Public Property UseDepartment() As Boolean
        Get
            ' Returns False in design mode and, just below, when ItemModel is Nothing.
            If IsDesignMode = True Then Return False
            If ItemModel Is Nothing Then
                Return False
            Else
                Return ItemModel.UseDepartment
            End If

        End Get
        Set(ByVal Value As Boolean)

            ' Exits before OriginalValue is read, so a Nothing model never reaches the ItemModel
            ' access below.
            If ItemModel Is Nothing Then Exit Property

            ' Captured first so PropertyModified sees the flag as it was before this assignment.
            Dim OriginalValue As Boolean = ItemModel.UseDepartment
            ' Notification is tied to ChangePropertyValue's Boolean result, using the NameOf name
            ' for both calls.
            If ChangePropertyValue(Of Boolean)(ItemModel.UseDepartment, Value, NameOf(UseDepartment)) Then RaisePropertyChanged(NameOf(UseDepartment))
            ' Called whether or not a change was reported, with both the original and the new
            ' values.
            PropertyModified(NameOf(UseDepartment), OriginalValue, Value)
        End Set
    End Property


End Class
