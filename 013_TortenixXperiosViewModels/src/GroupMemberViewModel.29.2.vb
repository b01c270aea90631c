' Exposes the figures of the invoice line reached through Term4InvoiceLineID_DLInvoiceLineLK
' (bursary, remission, discount-code, sibling, multi, overall discount and goods amounts) to the
' view layer as read-only properties. Each value property may be joined by a _Formatted string, a
' _Label caption and a _Visible flag, and each of these first asks a hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility) keyed by a property name before falling back to
' built-in behaviour. The companions call their value property on every get, so nothing is cached
' and they always follow the current lookup. While Bootstrapper.IsDesignMode is set, the value
' properties return fixed sample data instead of reading the lookup, and the companions work from
' that sample.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "ViewModel DB Fields"

    ''' <summary>
    ''' Visibility follows the hook result: Collapsed hides and Visible shows whatever the data,
    ''' while Custom applies the default rule. Under Custom in ViewMode View, a zero amount hides
    ''' the field, and in any other ViewMode the field stays visible even when empty. Examples:
    ''' Custom, View, amount 0.00 gives False; Custom, View, amount 12.50 gives True; Custom in
    ''' another mode with 0 gives True. Any hook result other than these three falls through to the
    ''' final Return False.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three cases
            ' handled above, so unknown results hide the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the table and column this value is bound to. In design mode a constant
    ''' 1 is returned, which is non-zero, so the Custom visibility rule also shows the field in the
    ''' designer. At run time the value is read again from the looked-up invoice line on every
    ''' access.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property
    ''' <summary>
    ''' If the hook returns True, whatever result then holds is used. Only a False return falls back
    ''' to the standard "c" currency specifier, which follows the current culture. For example, 150
    ''' becomes "$150.00" under en-US. Because this reads Term4InvoiceLineID_Bursary2Amt, design
    ''' mode shows the sample 1 formatted as currency.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_Bursary2Amt), result) Then
                result = $"{Term4InvoiceLineID_Bursary2Amt:c}"
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Captions use the same hook-first pattern. When UserGetLabelDsc returns False, the text comes
    ''' from XperiosLanguage under the key Bursary2Amt, and "Bursary 2Amt" is passed as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Bursary2Amt), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' NameOf passes the exact value-property name as the hook key. Renaming
    ''' Term4InvoiceLineID_Bursary2Amt therefore changes the key that any UserCodeCheckVisibility
    ''' implementation has to match, and the same holds for the formatted and label hooks.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_Bursary2Amt = 0 Then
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
    ''' When Term4InvoiceLineID_DLInvoiceLineLK is Nothing, the ?. operator makes this property
    ''' return Nothing rather than throwing. In design mode a fixed Guid is returned instead, so
    ''' HasValue is True there.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term4InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Remission_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Remission), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' The same three-way visibility decision applies, but the Custom branch tests for presence
    ''' rather than zero, because the value is a nullable identifier.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing identifier hides the field and any present Guid
                        ' shows it. A missing lookup also yields Nothing and therefore hides the
                        ' field.
                        If Not Term4InvoiceLineID_Remission.HasValue Then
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

    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property
    ''' <summary>
    ''' The fallback is the currency specifier under the current culture, used only when the hook
    ''' returns False. The design-time sample of 1 formats as one currency unit, for example "$1.00"
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_RemissionAmt), result) Then
                result = $"{Term4InvoiceLineID_RemissionAmt:c}"
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_RemissionAmt), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is Decimal equality, so 0 and 0.00 both count as zero and hide the
                        ' field in View mode. A negative amount such as -5 is not zero and keeps
                        ' the field visible.
                        If Term4InvoiceLineID_RemissionAmt = 0 Then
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
    ''' The same nullable pattern as Term4InvoiceLineID_Remission applies: a missing lookup gives
    ''' Nothing through ?., and design mode returns a fixed Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountCodeID), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountCodeID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue decides visibility under Custom in View mode. The Guid's value
                        ' is not inspected, only whether one is present.
                        If Not Term4InvoiceLineID_DiscountCodeID.HasValue Then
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

    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' This is read fresh from the lookup on each get. The _Formatted and _Visible
            ' properties below both call this getter, so one display refresh may read the lookup
            ' more than once.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim result = ""
            ' The hook result takes priority; currency formatting applies only when the hook
            ' returns False.
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_DiscountCodeAmt), result) Then
                result = $"{Term4InvoiceLineID_DiscountCodeAmt:c}"
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountCodeAmt), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountCodeAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_DiscountCodeAmt = 0 Then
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
    ''' Besides the table and column names, the attribute carries a MaxLength of 255. Design mode
    ''' returns a bracketed placeholder text. At run time the stored string comes back unchanged, or
    ''' Nothing when the lookup is absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountDsc), lbl) Then
                ' The key and the default wording differ here: the key is DiscountDsc, and the
                ' text passed as the second argument is "Discount".
                lbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB string equality, Nothing equals "", so both an absent lookup and
                        ' an empty description hide the field in View mode. A single space is not
                        ' equal to "" and keeps it visible.
                        If Term4InvoiceLineID_DiscountDsc = "" Then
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

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType As String
        Get
            ' The design-time sample is the code P, so in the designer the formatted text below
            ' reads "Percentage" and the Custom visibility rule shows the field.
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim str = ""
            ' When the hook returns False, the one-character code is translated into display
            ' words. These words are fixed literals and are not looked up through XperiosLanguage,
            ' unlike the labels.
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscountType), str) Then
                ' Nothing is tested first and mapped to an empty string before the code reaches
                ' the Select.
                If Term4InvoiceLineID_SiblingDiscountType Is Nothing Then
                    str = ""
                Else
                    ' P gives "Percentage" and V gives "Value". Any other code, including "",
                    ' produces an empty string rather than echoing the raw code. For example, a
                    ' stored "X" displays as nothing.
                    Select Case Term4InvoiceLineID_SiblingDiscountType
                        Case "P" : str = ("Percentage")
                        Case "V" : str = ("Value")
                        Case Else : str = ""
                    End Select
                End If
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscountType), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Custom in View mode, a missing or empty type hides the field.
                        ' Because of VB string equality, Nothing and "" are treated alike here.
                        If Term4InvoiceLineID_SiblingDiscountType = "" Then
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
    ''' This is visibility for the Percentage option of the sibling discount type. The hook key is a
    ''' literal string rather than NameOf, so renaming a property leaves this key unchanged. Under
    ''' Custom it returns True with no data test, so the option appears in every ViewMode whatever
    ''' type is stored. Only an explicit Collapsed from the hook, or an unhandled result, hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This is the counterpart for the Value option. It uses its own literal hook key and the same
    ''' rules: Custom always shows it, and Collapsed or any unhandled result hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This value is a Single, unlike the Decimal money fields around it. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscountValue), result) Then
                ' No format specifier is given, so the Single prints in its general form under the
                ' current culture. For example, 12.5 gives "12.5" and 10 gives "10" under en-US.
                ' No currency symbol or percent sign is added, whichever SiblingDiscountType is
                ' set.
                result = $"{Term4InvoiceLineID_SiblingDiscountValue}"
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscountValue), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is an exact floating-point comparison with zero. Only a value that
                        ' is exactly 0 hides the field in View mode, while 0.01 keeps it visible.
                        If Term4InvoiceLineID_SiblingDiscountValue = 0 Then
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
    ''' This Decimal amount is kept separately from the sibling type and value above. The property
    ''' only reads it and calculates nothing from them.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscount), result) Then
                ' Unlike Term4InvoiceLineID_SiblingDiscountValue, this amount falls back to the
                ' currency specifier, so 25 shows as "$25.00" under en-US when the hook returns
                ' False.
                result = $"{Term4InvoiceLineID_SiblingDiscount:c}"
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscount), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_SiblingDiscount = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType As String
        Get
            ' Design mode returns a bracketed placeholder text. At run time the stored code is
            ' returned unchanged, or Nothing when the lookup is absent, with no P/V translation
            ' applied to it.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscountType), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Custom in View mode, Nothing and "" compare equal here, so a
                        ' missing lookup and an empty code both hide the field.
                        If Term4InvoiceLineID_MultiDiscountType = "" Then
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

    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' This value is a Single like Term4InvoiceLineID_SiblingDiscountValue. Its sample in
            ' design mode is 1.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_MultiDiscountValue), result) Then
                ' It is printed in general form with no currency symbol, for example 7.5 shows as
                ' "7.5" under en-US.
                result = $"{Term4InvoiceLineID_MultiDiscountValue}"
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscountValue), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscountValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact floating-point equality applies, so only a stored 0 hides the
                        ' field under Custom in View mode.
                        If Term4InvoiceLineID_MultiDiscountValue = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' This is a Decimal amount read from the lookup on each access. Its formatted text
            ' falls back to currency when the hook returns False.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_MultiDiscount), result) Then
                result = $"{Term4InvoiceLineID_MultiDiscount:c}"
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscount), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Decimal comparison treats 0 and 0.00 alike, so both hide the field in
                        ' View mode under Custom.
                        If Term4InvoiceLineID_MultiDiscount = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' This overall Discount amount is read straight from the lookup. Nothing here derives
            ' it from the discount-code, sibling or multi amounts above.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted As String
        Get
            Dim result = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_Discount), result) Then
                ' The hook-first rule applies: the "c" fallback is used only when
                ' UserGetFormattedValue returns False.
                result = $"{Term4InvoiceLineID_Discount:c}"
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Label As String
        Get
            Dim lbl = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Discount), lbl) Then
                ' For this field the language key and the second argument are the same text,
                ' "Discount".
                lbl = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_Discount = 0 Then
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
    ''' This is the last bound value in the region. It reads the goods value from the same lookup
    ''' and returns the design-time sample 1 when IsDesignMode is set.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

#End Region

End Class
