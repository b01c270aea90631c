' Exposes fields of the related record reached through HireID_HireLK as flat, read-only properties
' on this partial TuitionApplicantViewModel. Each field gets up to three companions: a Formatted
' text, a Label, and a Visible flag. Each companion first asks a per-field user hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility), keyed by the field's NameOf
' string, and uses the built-in default only when the hook declines. Nothing is cached; every
' getter recomputes from HireID_HireLK, ViewMode and Bootstrapper.IsDesignMode, so a changed
' lookup record shows up on the next read. In Browse mode the default visibility hides fields that
' hold no value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports zendevio.Models
Imports zendevio.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Xperios.ViewModels.XperiosLanguage

Partial Public Class TuitionApplicantViewModel

    Inherits PupilActivityViewModel

#Region "Proxied HireID_HireLK Discount Field"
    ''' <summary>
    ''' The hook result wins. When UserGetFormattedValue returns True, the text it placed in cValue
    ''' is returned unchanged. Otherwise HireID_Discount is formatted as currency under the current
    ''' culture, so 12.5 becomes "$12.50" in an en-US culture.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Formatted As String
        Get
            Dim cValue As String = ""
            ' The key is NameOf(HireID_Discount) rather than the name of this _Formatted property.
            ' A hook registered for the base field therefore drives its formatted text too;
            ' renaming HireID_Discount changes the key the hooks must match.
            If UserGetFormattedValue(NameOf(HireID_Discount), cValue) = False Then
                cValue = String.Format("{0:c}", HireID_Discount)
            End If
            Return cValue
        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that hook returns True. Otherwise
    ''' GetLanguageString is called with the field key and a readable caption.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_Discount), cValue) = False Then
                cValue = GetLanguageString("Discount", "Discount")
            End If
            Return cValue
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility returns a three-way answer. False and True are forced results that
    ''' ignore the view mode and the value, and UseDefault defers to the rule below.
    ''' </summary>
    Public ReadOnly Property HireID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Discount))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    ' The default only hides empty values while browsing. In any other ViewMode
                    ' the field stays visible so it can still be filled in: a discount of 0 is
                    ' hidden in Browse but shown otherwise.
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        If HireID_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if the hook returns a value that none of the three cases match; the
            ' field is then hidden.
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK SiblingDiscountType Field"
    ''' <summary>
    ''' Attribute metadata ties this property to column SiblingDiscountType of tblHire with a
    ''' one-character limit. In design mode a fixed text is returned without touching HireID_HireLK.
    ''' Otherwise the null-conditional yields Nothing when no lookup record is loaded.
    ''' </summary>
    <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)> Public ReadOnly Property HireID_SiblingDiscountType As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(SiblingDiscountType Value)", HireID_HireLK?.SiblingDiscountType)
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language fallback as the other labels, keyed on
    ''' NameOf(HireID_SiblingDiscountType).
    ''' </summary>
    Public ReadOnly Property HireID_SiblingDiscountType_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_SiblingDiscountType), cValue) = False Then
                cValue = GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_SiblingDiscountType))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' VB string equality treats Nothing as equal to "". A missing lookup
                        ' record and an empty code therefore both hide the field in Browse mode.
                        If HireID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK SiblingDiscountValue Field"
    ''' <summary>
    ''' Typed as Single, unlike the Decimal amount fields, so its default formatting and its zero
    ''' test behave as floating point.
    ''' </summary>
    <VSEditor("tblHire", "SiblingDiscountValue")> Public ReadOnly Property HireID_SiblingDiscountValue As Single
        Get
            ' Design mode returns 1, which is non-zero, so the default visibility rule keeps the
            ' field shown on a designer surface.
            Return If(Bootstrapper.IsDesignMode, 1, HireID_HireLK?.SiblingDiscountValue)
        End Get
    End Property
    Public ReadOnly Property HireID_SiblingDiscountValue_Formatted As String
        Get
            Dim cValue As String = ""
            If UserGetFormattedValue(NameOf(HireID_SiblingDiscountValue), cValue) = False Then
                ' Formatted with a bare "{0}" and no currency specifier. A value of 0.5 renders as
                ' "0.5", with the current culture's decimal separator.
                cValue = String.Format("{0}", HireID_SiblingDiscountValue)
            End If
            Return cValue
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscountValue_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_SiblingDiscountValue), cValue) = False Then
                cValue = GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return cValue
        End Get
    End Property
    ''' <summary>
    ''' Same three-way visibility as HireID_Discount_Visible, keyed on
    ''' NameOf(HireID_SiblingDiscountValue).
    ''' </summary>
    Public ReadOnly Property HireID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_SiblingDiscountValue))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' Compares the Single exactly with zero. Only a stored 0 hides the field
                        ' in Browse, while any non-zero value such as 0.01 keeps it shown.
                        If HireID_SiblingDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK SiblingDiscount Field"
    ''' <summary>
    ''' Column SiblingDiscount of tblHire, as Decimal. Design mode returns 1; otherwise the value
    ''' comes from HireID_HireLK through the null-conditional.
    ''' </summary>
    <VSEditor("tblHire", "SiblingDiscount")> Public ReadOnly Property HireID_SiblingDiscount As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, 1, HireID_HireLK?.SiblingDiscount)
        End Get
    End Property
    Public ReadOnly Property HireID_SiblingDiscount_Formatted As String
        Get
            Dim cValue As String = ""
            If UserGetFormattedValue(NameOf(HireID_SiblingDiscount), cValue) = False Then
                ' The hook comes first; otherwise this is currency formatting under the current
                ' culture, like HireID_Discount_Formatted. For example, 25 becomes "$25.00" in
                ' en-US.
                cValue = String.Format("{0:c}", HireID_SiblingDiscount)
            End If
            Return cValue
        End Get
    End Property

    Public ReadOnly Property HireID_SiblingDiscount_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_SiblingDiscount), cValue) = False Then
                cValue = GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return cValue
        End Get
    End Property
    ''' <summary>
    ''' UseDefault hides a zero sibling discount only while browsing; the forced hook answers
    ''' override that.
    ''' </summary>
    Public ReadOnly Property HireID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_SiblingDiscount))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        If HireID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK GoodsValue Field"
    ''' <summary>
    ''' Column GoodsValue of tblHire as a Decimal. Design mode returns 1 so the designer shows a
    ''' non-empty amount.
    ''' </summary>
    <VSEditor("tblHire", "GoodsValue")> Public ReadOnly Property HireID_GoodsValue As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, 1, HireID_HireLK?.GoodsValue)
        End Get
    End Property
    Public ReadOnly Property HireID_GoodsValue_Formatted As String
        Get
            Dim cValue As String = ""
            If UserGetFormattedValue(NameOf(HireID_GoodsValue), cValue) = False Then
                ' Currency formatting applies only when no hook supplies the text. A value of
                ' 1234.5 becomes "$1,234.50" in an en-US culture.
                cValue = String.Format("{0:c}", HireID_GoodsValue)
            End If
            Return cValue
        End Get
    End Property

    Public ReadOnly Property HireID_GoodsValue_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_GoodsValue), cValue) = False Then
                cValue = GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return cValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved the same way as the other amount fields, keyed on
    ''' NameOf(HireID_GoodsValue).
    ''' </summary>
    Public ReadOnly Property HireID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_GoodsValue))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' A zero goods value is treated as empty and hidden in Browse mode only.
                        If HireID_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK VATValue Field"
    ''' <summary>
    ''' Column VATValue of tblHire as a Decimal, read from HireID_HireLK outside design mode.
    ''' </summary>
    <VSEditor("tblHire", "VATValue")> Public ReadOnly Property HireID_VATValue As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, 1, HireID_HireLK?.VATValue)
        End Get
    End Property
    Public ReadOnly Property HireID_VATValue_Formatted As String
        Get
            Dim cValue As String = ""
            If UserGetFormattedValue(NameOf(HireID_VATValue), cValue) = False Then
                ' Currency text under the current culture, used only when UserGetFormattedValue
                ' declines the field.
                cValue = String.Format("{0:c}", HireID_VATValue)
            End If
            Return cValue
        End Get
    End Property

    ''' <summary>
    ''' The caption passed to GetLanguageString here is the key itself, so the default label reads
    ''' exactly as the column name.
    ''' </summary>
    Public ReadOnly Property HireID_VATValue_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_VATValue), cValue) = False Then
                cValue = GetLanguageString("VATValue", "VATValue")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_VATValue))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' A zero VAT amount is hidden only in Browse mode; in other modes it is
                        ' always shown unless the hook says otherwise.
                        If HireID_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK Narrative Field"
    ''' <summary>
    ''' Free-text column Narrative of tblHire, limited to 255 characters by the editor attribute.
    ''' This field has no _Formatted companion, so the raw text is shown as-is.
    ''' </summary>
    <VSEditor("tblHire", "Narrative", MaxLength:=255)> Public ReadOnly Property HireID_Narrative As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Narrative Value)", HireID_HireLK?.Narrative)
        End Get
    End Property

    Public ReadOnly Property HireID_Narrative_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_Narrative), cValue) = False Then
                cValue = GetLanguageString("Narrative", "Narrative")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Narrative))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' As with the other string fields, Nothing and "" both count as empty here
                        ' and hide the narrative while browsing.
                        If HireID_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK Status Field"
    ''' <summary>
    ''' A one-character status code from column Status of tblHire. Design mode returns "A", one of
    ''' the codes the formatter below maps to text.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)> Public ReadOnly Property HireID_Status As String
        Get
            Return If(Bootstrapper.IsDesignMode, "A", HireID_HireLK?.Status)
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text. A hook can replace the whole mapping for this
    ''' field.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Formatted As String
        Get
            Dim cValue As String = ""
            If UserGetFormattedValue(NameOf(HireID_Status), cValue) = False Then
                ' A missing lookup record makes HireID_Status Nothing. That case is handled before
                ' the Select so it yields an empty string.
                If HireID_Status Is Nothing Then
                    cValue = ""
                Else
                    ' Each listed single-letter code maps to a fixed English phrase that is not
                    ' passed through GetLanguageString, unlike the labels. Any unlisted code, for
                    ' example "X", falls to Case Else and displays as empty.
                    Select Case HireID_Status
                        Case "A"
                            cValue = "Active"
                        Case "C"
                            cValue = "Cancelled Application"
                        Case "D"
                            cValue = "Offer Declined"
                        Case "E"
                            cValue = "Evaluating"
                        Case "M"
                            cValue = "Modification Requested"
                        Case "O"
                            cValue = "Offered"
                        Case "R"
                            cValue = "RequestedCancellation"
                        Case "V"
                            cValue = "Validation Required"
                        Case "W"
                            cValue = "Waiting List"
                        Case Else
                            cValue = ""
                    End Select
                End If
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_Status), cValue) = False Then
                cValue = GetLanguageString("Status", "Status")
            End If
            Return cValue
        End Get
    End Property
    ''' <summary>
    ''' The visibility test uses the raw code, not the formatted text. An unlisted code such as "X"
    ''' still counts as non-empty and stays visible in Browse, even though its formatted text is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' A Nothing code compares equal to "" here too, so a status from a missing
                        ' lookup record is hidden in Browse.
                        If HireID_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for an individual status option. It asks the hook under the option's own name,
    ''' and by default the option is always shown, whatever the mode or the current status.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_Active))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            ' Reached only for a hook value outside the three cases, which hides the option.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as the Active option: forced by the hook, or visible by default.
    ''' </summary>
    Public ReadOnly Property HireID_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_Cancelled))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property HireID_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_OfferDeclined))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_Evaluating))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The default leaves this option visible; only a hook answering False hides it.
    ''' </summary>
    Public ReadOnly Property HireID_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_ModificationRequested))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property HireID_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_Offered))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Default visible regardless of ViewMode; the option's name is the key passed to the hook.
    ''' </summary>
    Public ReadOnly Property HireID_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_RequestedCancellation))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property HireID_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_ValidationRequired))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as the other status options, keyed on NameOf(HireID_Status_Waiting).
    ''' </summary>
    Public ReadOnly Property HireID_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Status_Waiting))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK Tags Field"
    ''' <summary>
    ''' Column Tags of tblHire, up to 4000 characters per the editor attribute, read from
    ''' HireID_HireLK outside design mode.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)> Public ReadOnly Property HireID_Tags As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Tags Value)", HireID_HireLK?.Tags)
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then GetLanguageString with the key "Tags".
    ''' </summary>
    Public ReadOnly Property HireID_Tags_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_Tags), cValue) = False Then
                cValue = GetLanguageString("Tags", "Tags")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_Tags))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' Empty or missing tags hide the field while browsing; other modes keep it
                        ' visible for entry.
                        If HireID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK PupilID Field"
    ''' <summary>
    ''' A nullable Guid from column PupilID of tblHire. Without a lookup record the null-conditional
    ''' gives Nothing rather than an empty Guid.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")> Public ReadOnly Property HireID_PupilID As Nullable(Of Guid)
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), HireID_HireLK?.PupilID)
        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it answers; otherwise GetLanguageString is used
    ''' with the key PupilID.
    ''' </summary>
    Public ReadOnly Property HireID_PupilID_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_PupilID), cValue) = False Then
                cValue = GetLanguageString("PupilID", "Pupil ID")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_PupilID))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' Guids have no empty-string form, so emptiness is tested with Is Nothing.
                        ' A missing lookup or an unset column hides the field in Browse.
                        If HireID_PupilID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK LinkedHire Field"
    ''' <summary>
    ''' Column LinkedHire of tblHire as a Boolean. Design mode returns False.
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")> Public ReadOnly Property HireID_LinkedHire As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, HireID_HireLK?.LinkedHire)
        End Get
    End Property

    ''' <summary>
    ''' Same label fallback as the other fields, keyed on NameOf(HireID_LinkedHire).
    ''' </summary>
    Public ReadOnly Property HireID_LinkedHire_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_LinkedHire), cValue) = False Then
                cValue = GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_LinkedHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_LinkedHire))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    ' Both branches return True, so a Boolean field is never hidden by the default
                    ' rule, even when it is False. Only a hook answer of False hides it.
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK ResourcesAssigned Field"
    ''' <summary>
    ''' Column ResourcesAssigned of tblHire as a Boolean, read through the null-conditional on
    ''' HireID_HireLK outside design mode.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")> Public ReadOnly Property HireID_ResourcesAssigned As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode, False, HireID_HireLK?.ResourcesAssigned)
        End Get
    End Property

    ''' <summary>
    ''' The hook-supplied label wins; otherwise the caption comes from GetLanguageString.
    ''' </summary>
    Public ReadOnly Property HireID_ResourcesAssigned_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_ResourcesAssigned), cValue) = False Then
                cValue = GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_ResourcesAssigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_ResourcesAssigned))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    ' As with LinkedHire, UseDefault shows the field in every mode because a
                    ' Boolean has no empty value to test.
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Proxied HireID_HireLK AcademicYear Field"
    ''' <summary>
    ''' Column AcademicYear of tblHire, held as a nullable Guid. It is Nothing when no lookup record
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")> Public ReadOnly Property HireID_AcademicYear As Nullable(Of Guid)
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), HireID_HireLK?.AcademicYear)
        End Get
    End Property

    ''' <summary>
    ''' The label falls back to GetLanguageString with the key AcademicYear when UserGetLabelDsc
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property HireID_AcademicYear_Label As String
        Get
            Dim cValue As String = ""
            If UserGetLabelDsc(NameOf(HireID_AcademicYear), cValue) = False Then
                cValue = GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return cValue
        End Get
    End Property
    Public ReadOnly Property HireID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireID_AcademicYear))
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.UseDefault)
                    If ViewMode = (TortenixCoreEnums.ViewModeEnum.Browse) Then
                        ' Tested with Is Nothing like PupilID. An unset academic year is hidden
                        ' while browsing and shown in other modes for entry.
                        If HireID_AcademicYear Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if the hook's answer matches none of the three cases, which hides the
            ' field.
            Return False
        End Get
    End Property

#End Region

End Class
