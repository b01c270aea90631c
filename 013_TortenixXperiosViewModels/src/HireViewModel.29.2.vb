' Exposes fields of the invoice line reached through Term6InvoiceLineID_DLInvoiceLineLK to the
' view as groups of read-only properties: a value getter, sometimes a formatted text, a label and
' a visibility flag. Value getters return a fixed value when Bootstrapper.IsDesignMode is set, and
' otherwise read the linked record through null-conditional access, so a missing record yields
' Nothing instead of an exception. Label, format and visibility getters first ask the
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility hooks, keyed by property
' name, and fall back to built-in behaviour only when the hook declines. In the default case,
' visibility depends on ViewMode and on the value getter of the same group, so that getter is
' evaluated again each time a flag is read. The file declares no fields, and every result is
' computed afresh on each read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports PCE = Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region " Subsidy Trans Line ID "

    ''' <summary>
    ''' Label text for the subsidy transaction line field. The key passed to UserGetLabelDsc is the
    ''' property name without its _Label suffix, and every label getter here follows that pattern,
    ''' so renaming a property means changing the matching key string as well.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Label() As String
        Get
            ' Starts empty so the variable has a defined value before the hook call. When the hook
            ' returns True, whatever strOverride holds after the call is returned unchanged.
            Dim strOverride As String = ""
            ' Only a False result from the hook falls through to the language lookup. A True
            ' result, even with an empty string, wins.
            If (UserGetLabelDsc("Term6InvoiceLineID_SubsidyTransLineID", strOverride) = False) Then
                ' Looks up the resource key SubsidyTransLineID and passes the English text as the
                ' fallback used when the key has no entry.
                strOverride = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If

            Return strOverride
        End Get
    End Property

    ''' <summary>
    ''' Three-way visibility. A hook result of Hide or Show decides outright, and Default applies
    ''' the built-in rule that hides an empty value in Read mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            ' An enum value other than the three listed matches no Case and reaches the final
            ' Return False, so an unexpected result hides the field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyTransLineID")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    ' Only Read mode hides an empty value. In any other view mode the field shows
                    ' even when it has nothing in it.
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Reads the value property on each evaluation, so the check follows
                        ' whichever linked invoice line is current at the time.
                        If (Term6InvoiceLineID_SubsidyTransLineID Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value that none of the cases
            ' match.
            Return False
        End Get
    End Property

#End Region

#Region " Bursary 1 "

    ''' <summary>
    ''' Get the current value of "Bursary1" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1() As Guid?
        Get
            ' In design mode a fixed Guid is returned without touching
            ' Term6InvoiceLineID_DLInvoiceLineLK, so no loaded record is needed. Because the
            ' result is not Nothing, the Visible getter keeps the field shown.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator gives Nothing when no linked invoice line is loaded, and Bursary1
            ' itself may also be Nothing. The Visible getter treats both as empty.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Label() As String
        Get
            Dim strOverride As String = ""
            ' Key Term6InvoiceLineID_Bursary1 must match the property name prefix used by the
            ' Visible getter below, so that label and visibility overrides address the same field.
            If (UserGetLabelDsc("Term6InvoiceLineID_Bursary1", strOverride) = False) Then
                ' Fallback text "Bursary 1" is returned as written when the language table has no
                ' entry for Bursary1.
                strOverride = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Visible() As Boolean
        Get
            ' Same decision order as the other Visible getters: hook first, then the Read-mode
            ' empty test only for Default.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Nothing hides the field in Read mode. Any Guid value, including the one
                        ' returned in design mode, keeps it visible.
                        If (Term6InvoiceLineID_Bursary1 Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Bursary 2 "

    ''' <summary>
    ''' Get the current value of "Bursary2" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2() As Guid?
        Get
            ' Same design-mode handling as Bursary1. The fixed Guid is non-Nothing, so the
            ' Read-mode test below never hides the field in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing results either from a missing linked record or from an unset Bursary2
            ' column, and the two cases are not told apart here.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_Bursary2", strOverride) = False) Then
                ' Resource key Bursary2 with fallback text "Bursary 2".
                strOverride = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Hides only in Read mode and only when the Guid is Nothing. Edit modes
                        ' show the field regardless.
                        If (Term6InvoiceLineID_Bursary2 Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Bursary1 Amt "

    ''' <summary>
    ''' Get the current value of "Bursary1Amt" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt() As Decimal
        Get
            ' Decimal.One in design mode is non-zero, so the zero test in the Visible getter lets
            ' the field show in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Decimal.One
            Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Display text for the amount. A hook-supplied string takes precedence over the currency
    ''' formatting.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Formatted() As String
        Get
            Dim strOverride As String = ""
            ' When the hook returns True, its text is shown instead of the formatted number, so
            ' the hook can change the display without changing the underlying amount.
            If (UserGetFormattedValue("Term6InvoiceLineID_Bursary1Amt", strOverride) = False) Then
                ' The c specifier formats with the current culture's currency rules. For example,
                ' 1250.5 becomes "$1,250.50" under en-US, and the culture, not this code, chooses
                ' the symbol and the number of decimals.
                strOverride = String.Format("{0:c}", Term6InvoiceLineID_Bursary1Amt)
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_Bursary1Amt", strOverride) = False) Then
                ' Fallback text "Bursary 1Amt" is shown exactly as written when no language entry
                ' exists for Bursary1Amt.
                strOverride = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1Amt")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' A zero amount counts as empty. In Read mode, 0.00 hides the field while
                        ' 0.01 shows it, so a genuine zero bursary is not displayed.
                        If (Term6InvoiceLineID_Bursary1Amt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Bursary2 Amt "

    ''' <summary>
    ''' Get the current value of "Bursary2Amt" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt() As Decimal
        Get
            ' Design mode returns 1, so the Read-mode zero check never hides this field in the
            ' designer.
            If (Bootstrapper.IsDesignMode) Then Return Decimal.One
            Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Formatted() As String
        Get
            Dim strOverride As String = ""
            If (UserGetFormattedValue("Term6InvoiceLineID_Bursary2Amt", strOverride) = False) Then
                ' Currency formatting follows the current culture. For example, 300 becomes
                ' "$300.00" under en-US unless the hook supplies its own text.
                strOverride = String.Format("{0:c}", Term6InvoiceLineID_Bursary2Amt)
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_Bursary2Amt", strOverride) = False) Then
                ' Fallback text "Bursary 2Amt" under resource key Bursary2Amt.
                strOverride = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2Amt")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' As with Bursary1Amt, a value of exactly zero hides the field in Read
                        ' mode, and any other amount, including a negative one, shows it.
                        If (Term6InvoiceLineID_Bursary2Amt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Remission "

    ''' <summary>
    ''' Get the current value of "Remission" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term6InvoiceLineID_Remission() As Guid?
        Get
            ' Fixed non-Nothing Guid in design mode, which keeps the Remission field visible
            ' there.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Null-conditional read of the linked record. No record loaded gives Nothing.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Remission_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_Remission", strOverride) = False) Then
                ' The key and the fallback text are both Remission, so the label reads the same
                ' whether or not a language entry exists.
                strOverride = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Remission")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Nothing hides the field only in Read mode. In other modes the field is
                        ' shown empty.
                        If (Term6InvoiceLineID_Remission Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " RemissionAmt "

    ''' <summary>
    ''' Get the current value of "RemissionAmt" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt() As Decimal
        Get
            ' Returns 1 in design mode, without reading the linked record.
            If (Bootstrapper.IsDesignMode) Then Return Decimal.One
            Return Term6InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property

    ''' <summary>
    ''' Display text for the remission amount, where a hook override wins over the currency format.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Formatted() As String
        Get
            Dim strOverride As String = ""
            If (UserGetFormattedValue("Term6InvoiceLineID_RemissionAmt", strOverride) = False) Then
                ' For example, 75.5 becomes "$75.50" under en-US. Other cultures change the symbol
                ' and separators.
                strOverride = String.Format("{0:c}", Term6InvoiceLineID_RemissionAmt)
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_RemissionAmt", strOverride) = False) Then
                ' Resource key RemissionAmt with fallback text "Remission Amt".
                strOverride = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_RemissionAmt")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' A zero remission amount hides the field in Read mode.
                        If (Term6InvoiceLineID_RemissionAmt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Discount Code ID "

    ''' <summary>
    ''' Get the current value of "DiscountCodeID" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID() As Guid?
        Get
            ' Design mode returns a fixed non-Nothing Guid, so the discount code field stays
            ' visible in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives Nothing when either the linked record or its DiscountCodeID is absent.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeID", strOverride) = False) Then
                ' Resource key DiscountCodeID with fallback text "Discount Code ID".
                strOverride = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeID")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' In Read mode, a line with no discount code hides this field. Other modes
                        ' always show it under Default.
                        If (Term6InvoiceLineID_DiscountCodeID Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Discount Code Amt "

    ''' <summary>
    ''' Get the current value of "DiscountCodeAmt" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt() As Decimal
        Get
            ' Design mode returns 1, keeping the amount visible in the designer.
            If (Bootstrapper.IsDesignMode) Then Return Decimal.One
            Return Term6InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim strOverride As String = ""
            If (UserGetFormattedValue("Term6InvoiceLineID_DiscountCodeAmt", strOverride) = False) Then
                ' Currency formatting. For example, 10 becomes "$10.00" under en-US.
                strOverride = String.Format("{0:c}", Term6InvoiceLineID_DiscountCodeAmt)
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeAmt", strOverride) = False) Then
                ' Resource key DiscountCodeAmt with fallback text "Discount Code Amt".
                strOverride = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeAmt")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' A zero discount amount hides the field in Read mode, whether or not a
                        ' discount code is set.
                        If (Term6InvoiceLineID_DiscountCodeAmt = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Discount Dsc "

    ''' <summary>
    ''' Get the current value of "DiscountDsc" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc() As String
        Get
            ' The design-mode text is non-empty, so the Visible getter shows the field in the
            ' designer. The VSEditor attribute above carries a MaxLength of 255 for this column.
            If (Bootstrapper.IsDesignMode) Then Return "(DiscountDsc Value)"
            ' Returns Nothing when no linked invoice line is loaded.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_DiscountDsc", strOverride) = False) Then
                ' The fallback label "Discount" is shorter than the resource key DiscountDsc.
                strOverride = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountDsc")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' In Visual Basic, comparing a Nothing string with "" using = gives True,
                        ' so both a missing record and empty text hide the field in Read mode.
                        If (Term6InvoiceLineID_DiscountDsc = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Sibling Discount Type "

    ''' <summary>
    ''' Get the current value of "SiblingDiscountType" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType() As String
        Get
            ' Design mode returns "P", which the Formatted getter maps to "Percentage".
            If (Bootstrapper.IsDesignMode) Then Return "P"
            Return Term6InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-character type code into display text unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim strOverride As String = ""
            If (UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountType", strOverride) = False) Then
                ' Tests for Nothing before the Select Case. This branch and the Case Else below
                ' both produce an empty string.
                If (Term6InvoiceLineID_SiblingDiscountType Is Nothing) Then
                    strOverride = ""
                Else
                    ' Only "P" and "V" are recognised. For example, "P" gives "Percentage" and "V"
                    ' gives "Value".
                    Select Case (Term6InvoiceLineID_SiblingDiscountType)
                        Case "P" : strOverride = "Percentage"
                        Case "V" : strOverride = "Value"
                        ' Any other code, including "", displays as nothing rather than showing
                        ' the raw code.
                        Case Else : strOverride = ""
                    End Select
                End If
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountType", strOverride) = False) Then
                ' Resource key SiblingDiscountType with fallback text "Sibling Discount Type".
                strOverride = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Nothing and "" both compare equal to "" here, so a missing type hides
                        ' the field in Read mode. An unrecognised code such as "X" keeps it
                        ' visible even though its formatted text is empty.
                        If (Term6InvoiceLineID_SiblingDiscountType = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Sibling Discount Type_Percentage "

    ''' <summary>
    ''' Visibility for the Percentage choice of the sibling discount type. Under Default the choice
    ''' always shows, with no view-mode or value test.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Percentage")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    ' Unlike the value-bearing fields, Default here does not depend on ViewMode or
                    ' on the current type code.
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Sibling Discount Type_Value "

    ''' <summary>
    ''' Visibility for the Value choice. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Value_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Value")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    ' Default always shows the option, regardless of ViewMode.
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Sibling Discount Value "

    ''' <summary>
    ''' Get the current value of "SiblingDiscountValue" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue() As Single
        Get
            ' Design mode returns 1.0 as a Single, so the Read-mode zero test keeps the field
            ' visible.
            If (Bootstrapper.IsDesignMode) Then Return 1.0F
            ' This value is typed Single, not Decimal like the amounts, so it goes through binary
            ' floating point.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim strOverride As String = ""
            If (UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountValue", strOverride) = False) Then
                ' Plain {0} formatting applies no currency or fixed decimals. For example, 2.5
                ' becomes "2.5" and 10 becomes "10", and the decimal separator follows the current
                ' culture.
                strOverride = String.Format("{0}", Term6InvoiceLineID_SiblingDiscountValue)
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountValue", strOverride) = False) Then
                ' Resource key SiblingDiscountValue with fallback text "Sibling Discount Value".
                strOverride = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountValue")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Exact comparison with 0 on a Single. Only a value of exactly zero hides
                        ' the field in Read mode.
                        If (Term6InvoiceLineID_SiblingDiscountValue = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Sibling Discount "

    ''' <summary>
    ''' Get the current value of "SiblingDiscount" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount() As Decimal
        Get
            ' Design mode returns 1, so the zero test in the Visible getter passes.
            If (Bootstrapper.IsDesignMode) Then Return Decimal.One
            Return Term6InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim strOverride As String = ""
            If (UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", strOverride) = False) Then
                ' Currency formatting. For example, 12.3 becomes "$12.30" under en-US, unlike the
                ' plain format used for SiblingDiscountValue.
                strOverride = String.Format("{0:c}", Term6InvoiceLineID_SiblingDiscount)
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", strOverride) = False) Then
                ' Resource key SiblingDiscount with fallback text "Sibling Discount".
                strOverride = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' A zero sibling discount hides the field in Read mode, independently of
                        ' the type and value fields above.
                        If (Term6InvoiceLineID_SiblingDiscount = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Multi Discount Type "

    ''' <summary>
    ''' Get the current value of "MultiDiscountType" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType() As String
        Get
            ' The design-mode string is non-empty, which keeps the Visible getter showing the
            ' field.
            If (Bootstrapper.IsDesignMode) Then Return "(MultiDiscountType Value)"
            ' Nothing when no linked invoice line is loaded. This group has no Formatted getter,
            ' so the raw code is what the view gets.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim strOverride As String = ""
            If (UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountType", strOverride) = False) Then
                ' Resource key MultiDiscountType with fallback text "Multi Discount Type".
                strOverride = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If

            Return strOverride
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountType")
                Case PCE.CheckVisibilityEnum.Hide : Return False
                Case PCE.CheckVisibilityEnum.Show : Return True
                Case PCE.CheckVisibilityEnum.Default
                    If (ViewMode = PCE.ViewModeEnum.Read) Then
                        ' Nothing and "" both hide the field in Read mode, through the same string
                        ' comparison used for DiscountDsc.
                        If (Term6InvoiceLineID_MultiDiscountType = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

#Region " Multi Discount Value "

    ''' <summary>
    ''' Get the current value of "MultiDiscountValue" on the user interface
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue() As Single
        Get
            ' Design mode returns 1.0 as a Single, without reading the linked record.
            If (Bootstrapper.IsDesignMode) Then Return 1.0F
            ' Typed Single, like SiblingDiscountValue. The value comes from the linked invoice
            ' line through null-conditional access, so it depends on that record being loaded.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property


#End Region

End Class
