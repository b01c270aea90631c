' Serves read-only copies of fields from the group member record this one progressed from, each
' field as a value property plus Label, Visible and, for most, Formatted companions. Every value
' getter reads through ProgressedFrom_GroupMemberLK with the null-conditional operator, so a
' missing linked record gives Nothing for strings and Guids and zero for numbers. Design mode
' short-circuits each getter to a fixed placeholder instead. Labels and formatted text first ask
' the UserGetLabelDsc and UserGetFormattedValue hooks with the property name as key, and fall back
' to XperiosLanguage or String.Format only when the hook returns False. Visibility asks
' UserCodeCheckVisibility first, then in view_transaction mode hides a zero, empty or valueless
' field and shows it in every other mode, so each Visible result depends on its value getter at
' the moment of reading.
Option Strict On
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " Transpose Functionality "
#Region " Transposed From "


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Bursary2Amt
    '----------------------------------------------------------------------

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible() As Boolean
        Get
            ' The property name is passed as a string key, so renaming the property without
            ' changing this literal detaches any user rule for it. In this property only
            ' visible_default reaches the view-mode check; a hook result outside the three handled
            ' cases skips every branch and ends at the final Return False.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")
                ' An explicit visible_false from the hook wins over both the view mode and the
                ' amount.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                ' An explicit visible_true shows the field even when the amount is zero in
                ' transaction view.
                Case CheckVisibilityEnum.visible_true
                    Return True
                Case CheckVisibilityEnum.visible_default
                    ' Default rule, used only when the hook leaves the decision open: the outcome
                    ' depends on the view the model is shown in.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.view_transaction
                            ' Decimal equality ignores scale, so a stored 0 or 0.00 hides the
                            ' field in transaction view, while 0.01 or any negative amount shows
                            ' it.
                            If Me.ProgressedFrom_Bursary2Amt = CType(0, Decimal) Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every other view mode shows the field whatever its value.
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the cases
            ' above handles; the field is then hidden.
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Remission
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property ProgressedFrom_Remission() As System.Guid?
        Get
            ' At design time a fixed parsed Guid is returned without touching the linked record,
            ' so HasValue is True and the field shows in the designer even in transaction view.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When ProgressedFrom_GroupMemberLK is Nothing the ?. chain yields a Guid? with no
            ' value instead of raising a NullReferenceException. The Guid comes back as stored and
            ' is not resolved to any description here.
            Return ProgressedFrom_GroupMemberLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Remission_Label() As String
        Get
            Dim l As String = ""
            ' A label supplied by UserGetLabelDsc for the key ProgressedFrom_Remission takes
            ' precedence; the language lookup runs only when the hook returns False.
            If UserGetLabelDsc("ProgressedFrom_Remission", l) = False Then
                ' The language key is the bare column name without the ProgressedFrom_ prefix, so
                ' any text stored under Remission applies to this column too, while the hook key
                ' above stays specific to the transposed field.
                l = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Remission_Visible() As Boolean
        Get
            ' The hook result is handled in its own Select here, so every result other than
            ' visible_false and visible_true, visible_default included, continues to the view-mode
            ' rule below.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Remission")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            ' View-mode rule, applied when the hook did not force a result.
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' A Guid? with no value occurs when the linked record is missing or its
                    ' Remission has no value; either way the transaction view hides the field.
                    ' Design mode always supplies a value.
                    If Not ProgressedFrom_Remission.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                ' All other view modes show the field, value or not.
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_RemissionAmt
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "RemissionAmt")>
    Public ReadOnly Property ProgressedFrom_RemissionAmt() As Decimal
        Get
            ' Design mode returns 1, a non-zero amount, so the Visible rule shows the field in
            ' transaction view and the currency format has a number to render.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The two-operand If returns its left operand unless that is Nothing. The ?. chain
            ' makes it Nothing when there is no linked record, so a missing record reads as 0.
            ' Example: no linked record gives 0D, a linked RemissionAmt of 12.5 gives 12.5D.
            Return If(ProgressedFrom_GroupMemberLK?.RemissionAmt, 0)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted() As String
        Get
            Dim s As String = ""
            ' Text from UserGetFormattedValue replaces the default formatting; only a False return
            ' falls through to String.Format.
            If UserGetFormattedValue("ProgressedFrom_RemissionAmt", s) = False Then
                ' The c specifier uses the current culture's currency symbol and decimal places,
                ' so 12.5 renders as £12.50 under en-GB and $12.50 under en-US; a missing linked
                ' record renders the zero amount in the same style.
                s = String.Format("{0:c}", ProgressedFrom_RemissionAmt)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_RemissionAmt", l) = False Then
                ' Key RemissionAmt and caption Remission Amt only shape the default; they have no
                ' effect when UserGetLabelDsc returns True.
                l = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Visible() As Boolean
        Get
            ' Only visible_false and visible_true stop evaluation here; all other hook results
            ' fall through to the view-mode rule.
            Select Case UserCodeCheckVisibility("ProgressedFrom_RemissionAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' A missing linked record and a stored amount of 0 both read as 0 through the
                    ' value getter, so both hide the field in transaction view; 0.01 or a negative
                    ' amount shows it.
                    If Me.ProgressedFrom_RemissionAmt = CType(0, Decimal) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Subsidy
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "Subsidy")>
    Public ReadOnly Property ProgressedFrom_Subsidy() As System.Guid?
        Get
            ' Same design-time placeholder pattern as Remission: a parsed fixed Guid, so HasValue
            ' is True in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns the linked record's Subsidy Guid, or a Guid? with no value when
            ' ProgressedFrom_GroupMemberLK is Nothing.
            Return ProgressedFrom_GroupMemberLK?.Subsidy
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Subsidy_Label() As String
        Get
            Dim l As String = ""
            ' The hook key carries the ProgressedFrom_ prefix while the language key below is the
            ' bare column name, so the two can be overridden separately.
            If UserGetLabelDsc("ProgressedFrom_Subsidy", l) = False Then
                l = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Subsidy_Visible() As Boolean
        Get
            ' Override results end the check; every other hook result drops to the Guid presence
            ' test.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Subsidy")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' HasValue is False when the linked record is Nothing or its Subsidy has no
                    ' value; transaction view hides the field in both cases.
                    If Not ProgressedFrom_Subsidy.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_SubsidyAmt
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "SubsidyAmt")>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt() As Decimal
        Get
            ' Placeholder 1 at design time keeps the subsidy amount visible and formatted in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' A missing linked record collapses to 0 through If, which the Visible rule for this
            ' field then treats like a stored zero.
            Return If(ProgressedFrom_GroupMemberLK?.SubsidyAmt, 0)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_SubsidyAmt", s) = False Then
                ' Currency format; the design-time value 1 shows as one currency unit, for example
                ' £1.00 under en-GB.
                s = String.Format("{0:c}", ProgressedFrom_SubsidyAmt)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_SubsidyAmt", l) = False Then
                ' Default caption Subsidy Amt is used only when no user label exists for
                ' ProgressedFrom_SubsidyAmt.
                l = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' A subsidy of 0 on the linked record and a missing linked record both give 0
                    ' here and both hide the field in transaction view; this property cannot tell
                    ' them apart.
                    If Me.ProgressedFrom_SubsidyAmt = CType(0, Decimal) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_DiscountDsc
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_DiscountDsc() As String
        Get
            ' The design placeholder is a non-empty string, so the field shows in transaction view
            ' at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"
            ' Unlike the numeric fields there is no If fallback: a missing linked record gives
            ' Nothing, not an empty string, and callers of this getter receive that Nothing
            ' directly.
            Return ProgressedFrom_GroupMemberLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_DiscountDsc", l) = False Then
                ' The default caption Discount is the same text used for ProgressedFrom_Discount
                ' below, so the two columns carry identical headers unless the language entry or a
                ' user label separates them.
                l = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DiscountDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' VB string = treats Nothing and "" as equal, so both a missing linked record
                    ' and an empty description hide the field in transaction view; a single space
                    ' is not empty and shows it.
                    If Me.ProgressedFrom_DiscountDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Discount
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property ProgressedFrom_Discount() As Decimal
        Get
            ' Design mode returns 1 so the discount shows and formats in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' No linked record gives 0 through If; a linked Discount of 5 gives 5D.
            Return If(ProgressedFrom_GroupMemberLK?.Discount, 0)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Discount_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_Discount", s) = False Then
                ' Formatted with the currency specifier, so the default text presents Discount as
                ' money: 5 becomes £5.00 under en-GB.
                s = String.Format("{0:c}", ProgressedFrom_Discount)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Discount_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_Discount", l) = False Then
                ' Language key and caption are both Discount; a user label for
                ' ProgressedFrom_Discount overrides them.
                l = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Discount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Zero hides in transaction view, so a member with no discount and a member
                    ' with no linked record look the same there.
                    If Me.ProgressedFrom_Discount = CType(0, Decimal) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_MultiDiscountType
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType() As String
        Get
            ' The design placeholder is non-empty so the Visible rule keeps the field on screen in
            ' the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(MultiDiscountType Value)"
            ' Returns the stored code unchanged, or Nothing when there is no linked record.
            Return ProgressedFrom_GroupMemberLK?.MultiDiscountType
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_MultiDiscountType", s) = False Then
                ' Case vbNullString matches both Nothing and an empty string, because Select Case
                ' on strings compares with VB's = operator.
                Select Case ProgressedFrom_MultiDiscountType
                    Case vbNullString
                        s = ""
                    Case Else
                        ' The inner Select has only Case Else, so every stored code, like the null
                        ' case above, yields an empty string; any readable text for this field
                        ' comes only from UserGetFormattedValue.
                        Select Case ProgressedFrom_MultiDiscountType
                            Case Else
                                s = ""
                        End Select
                End Select
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_MultiDiscountType", l) = False Then
                ' Default caption Multi Discount Type, looked up under the key MultiDiscountType.
                l = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscountType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Same Nothing-or-empty test as the description fields: a missing record or
                    ' empty code hides the field in transaction view, any stored character shows
                    ' it.
                    If Me.ProgressedFrom_MultiDiscountType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_MultiDiscountValue
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "MultiDiscountValue")>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue() As Single
        Get
            ' This value is a Single, not a Decimal: design mode returns 1.0F.
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            ' A missing linked record yields 0.0F through If; a linked value of 12.5 comes back as
            ' 12.5F.
            Return If(ProgressedFrom_GroupMemberLK?.MultiDiscountValue, 0.0F)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_MultiDiscountValue", s) = False Then
                ' The plain {0} applies no format specifier, so the Single renders in the current
                ' culture's general format: 12.5 becomes 12.5 under en-US and 12,5 under de-DE,
                ' with no currency symbol or fixed decimals.
                s = String.Format("{0}", ProgressedFrom_MultiDiscountValue)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_MultiDiscountValue", l) = False Then
                ' Default caption Multi Discount Value, looked up under the key
                ' MultiDiscountValue.
                l = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscountValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Exact floating-point comparison with 0: only a value that is exactly zero
                    ' hides the field in transaction view; 0.0001 shows it.
                    If Me.ProgressedFrom_MultiDiscountValue = CType(0, Single) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_MultiDiscount
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "MultiDiscount")>
    Public ReadOnly Property ProgressedFrom_MultiDiscount() As Decimal
        Get
            ' Design mode returns 1 so the amount shows and formats at design time.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Decimal fallback of 0 when there is no linked record, mirroring the other amount
            ' fields.
            Return If(ProgressedFrom_GroupMemberLK?.MultiDiscount, 0)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_MultiDiscount", s) = False Then
                ' Currency format, unlike MultiDiscountValue above which uses the general format;
                ' 7.5 renders as £7.50 under en-GB.
                s = String.Format("{0:c}", ProgressedFrom_MultiDiscount)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_MultiDiscount", l) = False Then
                ' Default caption Multi Discount, looked up under the key MultiDiscount.
                l = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' A zero multi discount, including the 0 from a missing linked record, hides
                    ' the field in transaction view.
                    If Me.ProgressedFrom_MultiDiscount = CType(0, Decimal) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_SiblingDiscountType
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType() As String
        Get
            ' Non-empty design placeholder keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(SiblingDiscountType Value)"
            ' Returns the stored code or Nothing; unlike MultiDiscountType this field has no
            ' Formatted companion, so the raw code is what gets displayed.
            Return ProgressedFrom_GroupMemberLK?.SiblingDiscountType
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_SiblingDiscountType", l) = False Then
                ' Default caption Sibling Discount Type, looked up under the key
                ' SiblingDiscountType.
                l = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Nothing and "" both compare equal here, so a missing linked record or empty
                    ' code hides the field in transaction view.
                    If Me.ProgressedFrom_SiblingDiscountType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_SiblingDiscountValue
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "SiblingDiscountValue")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue() As Single
        Get
            ' Single value with a design-time placeholder of 1.0F.
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            ' A missing linked record yields 0.0F through If.
            Return If(ProgressedFrom_GroupMemberLK?.SiblingDiscountValue, 0.0F)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_SiblingDiscountValue", s) = False Then
                ' General format with no specifier: 3.0F renders as 3, without decimals or a
                ' currency symbol.
                s = String.Format("{0}", ProgressedFrom_SiblingDiscountValue)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_SiblingDiscountValue", l) = False Then
                ' Default caption Sibling Discount Value, looked up under the key
                ' SiblingDiscountValue.
                l = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountValue")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Exact Single comparison with 0, so only a value of exactly zero hides the
                    ' field in transaction view.
                    If Me.ProgressedFrom_SiblingDiscountValue = CType(0, Single) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_SiblingDiscount
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "SiblingDiscount")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount() As Decimal
        Get
            ' Design mode returns 1 so the amount shows and formats at design time.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' A missing linked record yields 0 through If; a linked SiblingDiscount of 10 yields
            ' 10D.
            Return If(ProgressedFrom_GroupMemberLK?.SiblingDiscount, 0)
        End Get
    End Property

    ''' <summary>
    ''' The transposed field formatted value
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ProgressedFrom_SiblingDiscount", s) = False Then
                ' Currency format: 10 renders as £10.00 under en-GB.
                s = String.Format("{0:c}", ProgressedFrom_SiblingDiscount)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_SiblingDiscount", l) = False Then
                ' Default caption Sibling Discount, looked up under the key SiblingDiscount.
                l = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Zero hides the field in transaction view; any non-zero amount, negative
                    ' included, shows it.
                    If Me.ProgressedFrom_SiblingDiscount = CType(0, Decimal) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Narrative
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ProgressedFrom_Narrative() As String
        Get
            ' The design placeholder is non-empty, so the field shows in transaction view at
            ' design time.
            If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
            ' Returns the stored text or Nothing when there is no linked record; no length check
            ' happens here.
            Return ProgressedFrom_GroupMemberLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Narrative_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_Narrative", l) = False Then
                ' Caption and language key are both Narrative; a user label for
                ' ProgressedFrom_Narrative overrides them.
                l = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Narrative")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Nothing and "" compare equal under VB's string =, so a missing record and
                    ' empty text both hide the field in transaction view.
                    If Me.ProgressedFrom_Narrative = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Experience
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Experience() As String
        Get
            ' Non-empty design placeholder so the field appears in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Experience Value)"
            ' Returns the linked record's Experience text or Nothing; the value is passed through
            ' unchanged.
            Return ProgressedFrom_GroupMemberLK?.Experience
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Experience_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_Experience", l) = False Then
                ' Caption and language key are both Experience.
                l = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Experience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Experience")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Empty or missing text hides the field in transaction view; any other text,
                    ' whitespace included, shows it.
                    If Me.ProgressedFrom_Experience = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property


    '----------------------------------------------------------------------
    ' GroupMember.ProgressedFrom_Reason
    '----------------------------------------------------------------------


    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Reason() As String
        Get
            ' Non-empty design placeholder so the field appears in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Reason Value)"
            ' Returns the linked record's Reason text or Nothing when ProgressedFrom_GroupMemberLK
            ' is Nothing.
            Return ProgressedFrom_GroupMemberLK?.Reason
        End Get
    End Property

    ''' <summary>
    ''' The transposed field column header
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Reason_Label() As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ProgressedFrom_Reason", l) = False Then
                ' Caption and language key are both Reason; the hook key keeps the ProgressedFrom_
                ' prefix.
                l = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The transposed field view control visibility
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ProgressedFrom_Reason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Reason")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visible_false
                    Return False
                Case CheckVisibilityEnum.visible_true
                    Return True
            End Select
            Select Case Me.ViewMode
                Case ViewModeEnum.view_transaction
                    ' Same empty-text rule as Experience: Nothing or "" hides the field in
                    ' transaction view, other text shows it.
                    If Me.ProgressedFrom_Reason = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#End Region

End Class
