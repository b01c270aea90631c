' Exposes fields of the term-5 invoice line reached through Term5InvoiceLineID_DLInvoiceLineLK as
' read-only view-model properties. Each field gets a value property and a _Label companion, and
' most also get _Visible and _Formatted companions. The value property is the single source of
' data: the companions read it again on every access instead of caching it, so they follow
' whatever the lookup holds at that moment. Each companion first asks a per-field hook, keyed by
' the property name as a string, and uses built-in behaviour only when the hook declines. Design
' mode short-circuits every value property to a placeholder, so a designer can render without a
' loaded lookup, and the Client namespace import is compiled only when ENABLEGRID is defined.
#If ENABLEGRID Then
Imports Tortenix.Xperios.Client
#End If
Imports Tortenix.Xperios.Core


Partial Public Class GroupMemberViewModel

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.Bursary2Amt"

    ''' <summary>
    ''' The attribute passes the source table and column names for this value; the string fields
    ''' further down also pass a MaxLength.
    ''' </summary>
    <Core.VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
  Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' The design-mode check comes before the lookup test, so the designer never touches
            ' the lookup. Returning 1 gives the _Formatted and _Visible companions a non-zero
            ' amount, which is shown even in View mode.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Return Nothing in a Decimal property yields 0D, so a missing lookup cannot be told
            ' apart from a stored zero amount. Code that needs to tell them apart must test the
            ' lookup itself.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            ' The hook decides first: when UserGetFormattedValue returns True, whatever it left in
            ' result is returned unchanged. Otherwise {0:c} applies the current culture's currency
            ' format, e.g. 1234.5 becomes "£1,234.50" under en-GB, and a missing lookup is shown
            ' as the zero currency amount.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary2Amt", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_Bursary2Amt)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            ' Label text comes from the UserGetLabelDsc hook when it supplies one. Otherwise it
            ' comes from XperiosLanguage, which is given the column name as the key and a
            ' spaced-out default text.
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2Amt", result) Then result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            ' Visibility is decided in three tiers. An explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright; with Notspecified the field is shown outside
            ' View mode and is hidden in View mode only when empty; any other enum value hides it.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' For a Decimal, = Nothing compares against 0. In View mode both a zero
                        ' amount and a missing lookup hide the field, e.g. 0.00 is hidden and 0.01
                        ' is shown.
                        If Term5InvoiceLineID_Bursary2Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                ' An enum value outside the three handled cases fails closed and hides the field
                ' instead of showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.Remission"

    <Core.VSEditor("tblDLInvoiceLine", "Remission")>
  Public ReadOnly Property Term5InvoiceLineID_Remission As Nullable(Of System.Guid)
        Get
            ' The designer placeholder is a non-null Guid, so HasValue is True and the field
            ' counts as present in View mode at design time.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' Here Nothing is a real empty Nullable(Of Guid), unlike the Decimal fields where it
            ' turns into zero. A missing lookup therefore reads as HasValue = False.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.Remission
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Remission_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Remission", result) Then result = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' For a Guid field, emptiness means HasValue and not a comparison. Any
                        ' stored Guid, whatever its value, keeps the field visible in View mode.
                        If Not Term5InvoiceLineID_Remission.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.RemissionAmt"

    <Core.VSEditor("tblDLInvoiceLine", "RemissionAmt")>
  Public ReadOnly Property Term5InvoiceLineID_RemissionAmt As Decimal
        Get
            ' Same design-time placeholder as the other amounts, so the remission amount shows
            ' with a non-zero value in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup again collapses to 0D through the Decimal default.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim result As String = ""
            ' String.Format without a provider uses the current culture when the property is read:
            ' 250 becomes "$250.00" under en-US and "250,00 €" under fr-FR. Changing the culture
            ' later changes the text on the next read.
            If Not UserGetFormattedValue("Term5InvoiceLineID_RemissionAmt", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_RemissionAmt)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_RemissionAmt", result) Then result = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' A remission amount of 0 is treated as blank and hidden in View mode,
                        ' even when the lookup exists and the column holds a real zero.
                        If Term5InvoiceLineID_RemissionAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.DiscountCodeID"

    <Core.VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Nullable(Of System.Guid)
        Get
            ' A non-null placeholder Guid in the designer keeps the discount code field visible
            ' there.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' Without a lookup this returns an empty Nullable, which the visibility check below
            ' reads as absent.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeID", result) Then result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' Only a discount code ID that has a value keeps the field visible in View
                        ' mode; no check is made on which Guid it holds.
                        If Not Term5InvoiceLineID_DiscountCodeID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.DiscountCodeAmt"

    <Core.VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
  Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' Design-time placeholder of 1, as for the other currency amounts.
            If Bootstrapper.IsDesignMode Then Return 1
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim result As String = ""
            ' Falls back to currency formatting like the other Decimal amounts, so a missing
            ' lookup and a zero discount code amount give the same text.
            If Not UserGetFormattedValue("Term5InvoiceLineID_DiscountCodeAmt", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_DiscountCodeAmt)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeAmt", result) Then result = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' A zero discount code amount hides the field in View mode; edit-type
                        ' modes still show it so a value can be seen.
                        If Term5InvoiceLineID_DiscountCodeAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.DiscountDsc"

    <Core.VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
  Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns a readable placeholder that names the column, so the bound
            ' control shows non-empty text.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' For a String property a missing lookup gives Nothing rather than a default value;
            ' the visibility check below handles that case.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountDsc", result) Then result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' VB's = between strings treats Nothing and "" as equal. A missing lookup,
                        ' a null column or an empty description therefore all hide the field in
                        ' View mode, while a description of a single space still shows it.
                        If Term5InvoiceLineID_DiscountDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.SiblingDiscountType"

    <Core.VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType As String
        Get
            ' The placeholder "P" is one of the two codes that the _Formatted switch recognises,
            ' so design-time previews show "Percentage".
            If Bootstrapper.IsDesignMode Then Return "P"
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountType", result) Then
                ' The stored one-character code is mapped to a display word: "P" gives
                ' "Percentage" and "V" gives "Value". Any other code, or Nothing from a missing
                ' lookup, falls through to an empty result. These words are fixed literals and are
                ' not passed through XperiosLanguage like the labels are.
                Select Case Term5InvoiceLineID_SiblingDiscountType
                    Case "P"
                        result = "Percentage"
                    Case "V"
                        result = "Value"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountType", result) Then result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' Visibility tests the raw code, not the mapped text. An unrecognised code
                        ' such as "X" still keeps the field visible in View mode, while _Formatted
                        ' renders it blank.
                        If Term5InvoiceLineID_SiblingDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gives per-option visibility for the Percentage choice under its own key, so the hook can
    ''' hide this one choice independently. With no decision from the hook, the option is shown
    ''' whatever the ViewMode, because a fixed choice has no value that could be empty.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Percentage")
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
    ''' Same rule for the Value choice. The two option flags do not depend on each other or on the
    ''' current stored code.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Value")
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
#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.SiblingDiscountValue"

    <Core.VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue As Single
        Get
            ' For a Single the placeholder 1 becomes 1.0F, which is non-zero and so visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing in a Single property becomes 0.0F, so a missing lookup and a stored zero
            ' again coincide.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            ' Plain {0} uses the Single's general format under the current culture, with no
            ' currency symbol and no fixed decimals. For example, 12.5 gives "12.5" (or "12,5"
            ' under a comma-decimal culture) and 0 gives "0".
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountValue", result) Then result = String.Format("{0}", Term5InvoiceLineID_SiblingDiscountValue)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountValue", result) Then result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' The comparison is against exactly 0. Any non-zero Single, however small,
                        ' counts as present and shows in View mode.
                        If Term5InvoiceLineID_SiblingDiscountValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.SiblingDiscount"

    <Core.VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
  Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' Design-time placeholder of 1 for this Decimal amount.
            If Bootstrapper.IsDesignMode Then Return 1
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim result As String = ""
            ' Currency fallback as for the other amounts, e.g. 15 gives "£15.00" under en-GB.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_SiblingDiscount)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", result) Then result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' A zero sibling discount hides the field in View mode, so a line with no
                        ' sibling discount shows no empty amount row.
                        If Term5InvoiceLineID_SiblingDiscount = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.MultiDiscountType"

    <Core.VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
  Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType As String
        Get
            ' Design mode returns a descriptive placeholder string rather than a short code.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            ' A missing lookup yields Nothing, which the string comparison in the visibility check
            ' treats as empty.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountType", result) Then result = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' Visibility looks only at whether the raw code string is empty; no
                        ' particular code values are checked.
                        If Term5InvoiceLineID_MultiDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.MultiDiscountValue"

    <Core.VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
  Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue As Single
        Get
            ' Design-time placeholder of 1, which converts to 1.0F for this Single.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0.0F here.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            ' General formatting as for SiblingDiscountValue: the number is shown as stored, so
            ' 7.5 gives "7.5" rather than a currency or percentage string.
            If Not UserGetFormattedValue("Term5InvoiceLineID_MultiDiscountValue", result) Then result = String.Format("{0}", Term5InvoiceLineID_MultiDiscountValue)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountValue", result) Then result = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' A zero multi discount value hides the field in View mode; any non-zero
                        ' value shows it.
                        If Term5InvoiceLineID_MultiDiscountValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.MultiDiscount"

    <Core.VSEditor("tblDLInvoiceLine", "MultiDiscount")>
  Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
        Get
            ' Design-time placeholder of 1 for this Decimal amount.
            If Bootstrapper.IsDesignMode Then Return 1
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim result As String = ""
            ' Currency fallback; a missing lookup gives the zero currency amount, the same text as
            ' a stored zero.
            If Not UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_MultiDiscount)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", result) Then result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' Zero-means-blank applies here as well, so the multi discount row
                        ' disappears in View mode when nothing was applied.
                        If Term5InvoiceLineID_MultiDiscount = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.Discount"

    <Core.VSEditor("tblDLInvoiceLine", "Discount")>
  Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
        Get
            ' The design-mode placeholder 1 formats as one currency unit in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0D, which formats as the zero currency amount.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.Discount
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
        Get
            Dim result As String = ""
            ' The hook can override the text; otherwise the current culture's currency format is
            ' used, e.g. 42.1 gives "$42.10" under en-US.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Discount", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_Discount)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
        Get
            Dim result As String = ""
            ' The label key is the bare column name, the same key pattern used by every label in
            ' this class.
            If Not UserGetLabelDsc("Term5InvoiceLineID_Discount", result) Then result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return result
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.DeliveryCharge"



#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.UnitCharge"

    <Core.VSEditor("tblDLInvoiceLine", "UnitCharge")>
  Public ReadOnly Property Term5InvoiceLineID_UnitCharge As Decimal
        Get
            ' Design-time placeholder of 1 for the unit charge.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Without a lookup the unit charge reads as 0D.
            If Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return Nothing

            Return Term5InvoiceLineID_DLInvoiceLineLK.UnitCharge
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim result As String = ""
            ' Currency fallback: a unit charge of 9.99 gives "£9.99" under en-GB, and a missing
            ' lookup gives the zero currency amount.
            If Not UserGetFormattedValue("Term5InvoiceLineID_UnitCharge", result) Then result = String.Format("{0:c}", Term5InvoiceLineID_UnitCharge)
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_UnitCharge_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_UnitCharge", result) Then result = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModes.View Then
                        ' A unit charge of 0 is hidden in View mode like the other amounts;
                        ' outside View mode it stays visible, even when zero, unless the hook says
                        ' otherwise.
                        If Term5InvoiceLineID_UnitCharge = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    '   Term5InvoiceLineID_
#Region "Term5InvoiceLineID_ DLInvoiceLine.GoodsValue"


#End Region

End Class
