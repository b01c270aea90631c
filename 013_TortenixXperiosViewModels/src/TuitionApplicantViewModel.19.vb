' Exposes read-only columns of the record held in Term1InvoiceLineID_DLInvoiceLineLK as view-model
' properties, each paired with a label, a visibility flag and, for Decimal amounts, a
' currency-formatted string. Value getters return fixed sample values when IsDesignMode is set;
' otherwise they read the record through the null-conditional operator on every call and cache
' nothing. Label, Formatted and Visible getters first call a user hook (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) with the literal field name, and fall back to
' built-in rules only when the hook declines. Visible getters call the matching value getter, so
' the hook answer, ViewMode and the stored value together decide what is shown.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore
Imports VelneNor.SDKCore.Models
Imports VelneNor.SDKCore.Models.Metadata
Imports Tortenix.Xperios.DataProxy
Imports System.Text.Json.Serialization
Imports System.Text.Json
Imports Tortenix.Xperios.Client
Imports VelneNor.SDK.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SubsidyAmt Name - SubsidyAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            ' Label resolution runs in two steps. UserGetLabelDsc is asked first with the full
            ' view-model field name. Only when it returns False is the text taken from
            ' XperiosLanguage by the bare column key, with a readable default passed alongside.
            ' When the hook returns True, the local is returned as the hook left it.
            Dim label As String = ""
            ' Example: with no hook override for "Term1InvoiceLineID_SubsidyAmt", the result is
            ' the language string for key "SubsidyAmt", with "Subsidy Amt" given as its default
            ' text.
            If UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", label) = False Then Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SubsidyAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            ' Visibility is decided in stages. An explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, Notspecified falls through to the built-in
            ' rule below, and any other result hides the field.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The built-in rule only ever hides in Viewing mode; every other ViewMode
                    ' shows the field whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Empty means exactly zero here: 0 hides, while any non-zero amount shows,
                        ' negative ones included. Example: Viewing with a SubsidyAmt of 12.50
                        ' gives True, and with 0 gives False.
                        If Term1InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Reached only by a CheckVisibilityEnum value other than Hide, Show and
                ' Notspecified; such a value hides the field rather than falling back to the
                ' built-in rule.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SubsidyTransLineID
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' The design-mode branch returns before the lookup is read. It gives a non-null Guid,
            ' so HasValue is True and the Viewing rule below shows the field.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The null-conditional read yields Nothing when Term1InvoiceLineID_DLInvoiceLineLK is
            ' Nothing, so a missing lookup record gives HasValue False.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SubsidyTransLineID Name - SubsidyTransLineID
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim label As String = ""
            ' The hook is keyed by the prefixed view-model name, while the language fallback uses
            ' the unprefixed column key "SubsidyTransLineID", so the two lookups are configured
            ' under different names.
            If UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", label) = False Then Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SubsidyTransLineID
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            ' Same staged decision as the amount fields, except that the built-in Viewing test for
            ' this Guid? column is HasValue rather than a comparison with zero.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Example: in Viewing mode with no lookup record, the value is Nothing,
                        ' HasValue is False and the field hides; any Guid present shows it.
                        If Term1InvoiceLineID_SubsidyTransLineID.HasValue = False Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
        Get
            ' Each get re-evaluates this branch and then the lookup; nothing is cached, so the
            ' result follows the current IsDesignMode and lookup record on every call.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Bursary1 is read from the same lookup record as the other Term1InvoiceLineID_
            ' columns in this file, so outside design mode, when that record is Nothing, all of
            ' the Guid? columns here read Nothing together.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1 Name - Bursary1
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim label As String = ""
            ' The comparison is explicitly with False, so any True result from UserGetLabelDsc
            ' returns the local as the hook set it and skips the language lookup entirely.
            If UserGetLabelDsc("Term1InvoiceLineID_Bursary1", label) = False Then Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get
            ' A Hide answer from the hook applies in every ViewMode, including modes where the
            ' built-in rule below would always show the field.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Only the bursary reference is tested, not its amount, so the two can
                        ' differ. Example: Viewing with Bursary1 set and Bursary1Amt 0 shows this
                        ' field but hides Term1InvoiceLineID_Bursary1Amt.
                        If Term1InvoiceLineID_Bursary1.HasValue = False Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Returns Nothing when the lookup record is Nothing, which
            ' Term1InvoiceLineID_Bursary2_Visible treats as unset and hides in Viewing mode unless
            ' the hook answers Show.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2 Name - Bursary2
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim label As String = ""
            ' The hook name passed here is a string literal. Renaming this property does not
            ' change it, so overrides keyed on "Term1InvoiceLineID_Bursary2" must be renamed along
            ' with the property.
            If UserGetLabelDsc("Term1InvoiceLineID_Bursary2", label) = False Then Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' This value is only read when the hook answered Notspecified and ViewMode
                        ' is Viewing, so the lookup is not touched for any other outcome.
                        If Term1InvoiceLineID_Bursary2.HasValue = False Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1Amt
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the zero test in the Visible getter shows
            ' the field and the Formatted getter has a non-zero amount to render.
            If IsDesignMode = True Then Return 1

            ' Read straight from the lookup record's Bursary1Amt; no rounding, sign check or
            ' currency conversion is applied before it reaches the Formatted and Visible getters.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1Amt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            ' Formatting runs in two steps. UserGetFormattedValue may supply the text for this
            ' field, and only when it returns False is the amount formatted with the "c" currency
            ' specifier of the current culture.
            Dim formatted As String = ""
            ' Example: an amount of 1234.5 under an en-US culture gives "$1,234.50", and the
            ' design-mode value 1 gives "$1.00". The currency symbol and separators follow the
            ' thread culture.
            If UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_Bursary1Amt)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1Amt Name - Bursary1Amt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim label As String = ""
            ' The hook sees "Term1InvoiceLineID_Bursary1Amt", while the language lookup sees
            ' "Bursary1Amt" with default "Bursary 1 Amt". Configuring only one of them leaves the
            ' other path's text in place whenever that path is taken.
            If UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", label) = False Then Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary1Amt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Because design mode returns 1, the design-time value never meets this
                        ' zero test; a zero amount is hidden only with real data in Viewing mode.
                        If Term1InvoiceLineID_Bursary1Amt = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2Amt
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' Same design-mode sample of 1 as Bursary1Amt. Unless the hook hides it, this field
            ' stays visible and formats as one currency unit in the designer, for example "$1.00"
            ' under en-US.
            If IsDesignMode = True Then Return 1

            ' Returned exactly as the lookup record holds it, with no rounding; the currency
            ' format applied by the Formatted getter rounds only the displayed text.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2Amt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim formatted As String = ""
            ' The fallback formats by calling Term1InvoiceLineID_Bursary2Amt again, so it goes
            ' through the same design-mode and lookup path as the raw value.
            If UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_Bursary2Amt)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2Amt Name - Bursary2Amt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", label) = False Then Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Bursary2Amt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            ' Hook answers are checked before the value is read. A Show for a zero Bursary2Amt in
            ' Viewing mode returns True, and a Hide for an amount of 500 returns False.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Example: Viewing with Bursary2Amt 0 hides the field, while 0.01 shows
                        ' it, since the test is exact equality with zero.
                        If Term1InvoiceLineID_Bursary2Amt = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Remission
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
        Get
            ' As with the other Guid? columns, the design-mode result is non-null, so in Viewing
            ' mode with no hook answer the Remission field shows in the designer.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing lookup record returns Nothing here. The RemissionAmt getter reads the same
            ' record, so both depend on Term1InvoiceLineID_DLInvoiceLineLK holding a record.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Remission Name - Remission
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim label As String = ""
            ' The default text passed is the same as the language key, "Remission", and both are
            ' used only when UserGetLabelDsc returns False.
            If UserGetLabelDsc("Term1InvoiceLineID_Remission", label) = False Then Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Remission
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Reference and amount are tested independently. With Remission set and
                        ' RemissionAmt 0, this field shows in Viewing mode but the amount is
                        ' hidden, and the reverse is also possible.
                        If Term1InvoiceLineID_Remission.HasValue = False Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_RemissionAmt
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            ' Returns the sample amount 1 in design mode before the lookup is consulted; with real
            ' data, the value comes from the record's RemissionAmt.
            If IsDesignMode = True Then Return 1

            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_RemissionAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a RemissionAmt of 250 formats as "$250.00" under en-US, unless the hook for
            ' "Term1InvoiceLineID_RemissionAmt" supplies its own text.
            If UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_RemissionAmt)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_RemissionAmt Name - RemissionAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim label As String = ""
            ' The default text "Remission Amt" is used only when UserGetLabelDsc declines this
            ' field's name.
            If UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", label) = False Then Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_RemissionAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Viewing with RemissionAmt 0 hides the field. Outside Viewing mode the
                        ' same 0 is shown, since the zero test applies only to viewing.
                        If Term1InvoiceLineID_RemissionAmt = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeID
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' Design mode short-circuits with a non-null Guid before the lookup property is
            ' touched, so no lookup record is needed at design time.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' DiscountCodeAmt below is read from the same record; the two values are not checked
            ' against each other here.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeID Name - DiscountCodeID
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            ' Example: a hook that returns True for "Term1InvoiceLineID_DiscountCodeID" replaces
            ' this label, and the language entry for "DiscountCodeID" is never queried.
            If UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeID
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' In Viewing mode, a DiscountCodeID of Nothing hides the field. A set ID
                        ' shows it even when Term1InvoiceLineID_DiscountCodeAmt is 0 and hidden.
                        If Term1InvoiceLineID_DiscountCodeID.HasValue = False Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeAmt
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' The sample 1 returned here also drives the Formatted fallback, so the designer
            ' renders one currency unit for this amount.
            If IsDesignMode = True Then Return 1

            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a DiscountCodeAmt of 15 gives "$15.00" under en-US. A True answer from
            ' UserGetFormattedValue returns the hook's string instead, with no currency formatting
            ' applied.
            If UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_DiscountCodeAmt)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeAmt Name - DiscountCodeAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim label As String = ""
            ' Example: with no hook override, the label comes from key "DiscountCodeAmt" with
            ' default "Discount Code Amt".
            If UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountCodeAmt
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Example: Viewing with DiscountCodeAmt 0 and DiscountCodeID set shows the
                        ' ID but not this amount.
                        If Term1InvoiceLineID_DiscountCodeAmt = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountDsc
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            ' The design-mode sample is a fixed non-empty string, so the empty-text test in the
            ' Visible getter shows the field at design time.
            If IsDesignMode = True Then Return "(DiscountDsc Value)"
            ' Returns Nothing when the lookup record is Nothing. The text is returned as stored;
            ' the MaxLength of 255 on the VSEditor attribute is not applied by this getter.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountDsc Name - DiscountDsc
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim label As String = ""
            ' The language key is "DiscountDsc" but the default text is "Discount". That is also
            ' the default text of Term1InvoiceLineID_Discount_Label, so without overrides the two
            ' labels can read alike.
            If Me.UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", label) = False Then Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DiscountDsc
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            ' Unlike the other Visible getters here, the Viewing test for this String column
            ' compares with the empty string rather than with zero or HasValue.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' VB string equality treats Nothing as equal to "", so both a missing
                        ' lookup record and blank text hide the field in Viewing mode. Text of a
                        ' single space is not equal and shows.
                        If Term1InvoiceLineID_DiscountDsc = "" Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SiblingDiscount
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' Design mode returns 1 before the lookup is read; otherwise the record's
            ' SiblingDiscount is returned as stored.
            If IsDesignMode = True Then Return 1

            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SiblingDiscount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim formatted As String = ""
            ' Formatted as currency like the other amounts: 37.5 gives "$37.50" under en-US,
            ' unless the hook supplies text for "Term1InvoiceLineID_SiblingDiscount".
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_SiblingDiscount)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SiblingDiscount Name - SiblingDiscount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", label) = False Then Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_SiblingDiscount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' SiblingDiscount, MultiDiscount and Discount are tested separately.
                        ' Example: Viewing with SiblingDiscount 10, MultiDiscount 0 and Discount
                        ' 10 shows the first and third and hides MultiDiscount.
                        If Term1InvoiceLineID_SiblingDiscount = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_MultiDiscount
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            ' The sample 1 in design mode keeps this field past the zero test and gives the
            ' Formatted getter a value to render.
            If IsDesignMode = True Then Return 1

            ' Read from the same lookup record as SiblingDiscount and Discount; no total of the
            ' discount columns is computed in this file.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_MultiDiscount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a MultiDiscount of 5 gives "$5.00" under en-US when the hook returns False.
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_MultiDiscount Name - MultiDiscount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim label As String = ""
            ' The default text "Multi Discount" goes with the language key "MultiDiscount" when
            ' UserGetLabelDsc declines.
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", label) = False Then Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_MultiDiscount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' A hook answer of Show keeps this field visible at 0 in Viewing mode,
                        ' because the zero test is reached only on Notspecified.
                        If Term1InvoiceLineID_MultiDiscount = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Discount
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            ' In design mode the sample 1 is returned. With data, the value is the record's
            ' Discount column, independent of the other discount columns.
            If IsDesignMode = True Then Return 1

            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Discount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a Discount of 42.75 formats as "$42.75" under en-US; the symbol and decimal
            ' separator come from the current culture, not from the data.
            If UserGetFormattedValue("Term1InvoiceLineID_Discount", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_Discount)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Discount Name - Discount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", label) = False Then Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_Discount
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Viewing with Discount 0 hides the field; a negative Discount such as -5
                        ' is not equal to zero and shows.
                        If Term1InvoiceLineID_Discount = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DeliveryCharge
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' Returns 1 in design mode ahead of the lookup read, like every Decimal column in this
            ' file.
            If IsDesignMode = True Then Return 1

            ' DeliveryCharge is read from the same record as the goods and VAT amounts below; this
            ' file does not combine them.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DeliveryCharge
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a DeliveryCharge of 4.99 gives "$4.99" under en-US; when
            ' UserGetFormattedValue returns True, its string is used unchanged.
            If UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_DeliveryCharge)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DeliveryCharge Name - DeliveryCharge
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim label As String = ""
            ' The language fallback is keyed "DeliveryCharge" with default "Delivery Charge"; a
            ' True answer from the hook bypasses it.
            If UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", label) = False Then Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_DeliveryCharge
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Viewing with DeliveryCharge 0 hides the field. In any other ViewMode a
                        ' zero charge is still shown, unless the hook answers Hide.
                        If Term1InvoiceLineID_DeliveryCharge = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_GoodsValue
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            ' The design-mode sample 1 is returned before Term1InvoiceLineID_DLInvoiceLineLK is
            ' read, so no record is needed at design time.
            If IsDesignMode = True Then Return 1

            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_GoodsValue
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a GoodsValue of 1000 gives "$1,000.00" under en-US, with the group
            ' separator supplied by the currency format.
            If UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_GoodsValue Name - GoodsValue
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim label As String = ""
            ' The hook is asked with "Term1InvoiceLineID_GoodsValue", and its label wins over the
            ' language string for "GoodsValue" whenever it returns True.
            If UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", label) = False Then Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_GoodsValue
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Viewing with GoodsValue 0 hides the field. A value of 0.001 is not zero
                        ' and shows, even though the currency format rounds its text to "$0.00"
                        ' under en-US.
                        If Term1InvoiceLineID_GoodsValue = 0 Then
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
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_VATValue
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            ' Returns the sample 1 in design mode, which formats as one currency unit and passes
            ' the zero test below.
            If IsDesignMode = True Then Return 1

            ' VATValue is taken from the record as stored; no rate is applied to GoodsValue here
            ' to derive it.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property
    ''' <summary>
    ''' Formatted string of Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_VATValue
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim formatted As String = ""
            ' Example: a VATValue of 20 gives "$20.00" under en-US; the culture, not this code,
            ' decides the symbol.
            If UserGetFormattedValue("Term1InvoiceLineID_VATValue", formatted) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_VATValue)
            Return formatted
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_VATValue Name - VATValue
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim label As String = ""
            ' The default text passed here is "VATValue", identical to the language key, so the
            ' fallback default carries no added spacing.
            If UserGetLabelDsc("Term1InvoiceLineID_VATValue", label) = False Then Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Tortenix.Xperios.Core.TuitionApplicantFields.Term1InvoiceLineID_VATValue
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Viewing Then
                        ' Viewing with VATValue 0 hides the field, so a line with zero VAT and a
                        ' non-zero GoodsValue shows the goods amount but not the VAT.
                        If Term1InvoiceLineID_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' As in every Visible getter here, an unrecognised CheckVisibilityEnum result
                ' hides VATValue in every ViewMode.
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
