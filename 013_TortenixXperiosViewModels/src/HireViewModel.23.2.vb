Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
    Inherits Tortenix.Xperios.Shared.ViewModels.PupilActivityViewModel

#Region "DLInvoiceLine Fields"
#Region "TransID"
    ''' <summary>
    ''' The label is rebuilt on every read from the hook or the language lookup, so a changed
    ''' override or language shows on the next read without extra state.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_TransID_Label As String
        Get
            Dim value As String = ""
            ' If the hook returns True, its text is returned unchanged. Otherwise the language
            ' lookup supplies the label for the key "TransID", with "Trans ID" as the fallback
            ' text. The key passed to the hook must stay equal to the property name without the
            ' _Label suffix.
            If Not UserGetLabelDsc("Term4InvoiceLineID_TransID", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_TransID_Visible AS Boolean
        Get
            ' The hook's result decides visibility. NoAllowEdit hides the field, while
            ' NoClearValue and NoUserCode show it. Any other result, including enum members added
            ' later, falls to Case Else and hides the field. There is no value property for
            ' TransID here, so unlike most fields below it is never hidden for being empty.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "TransLineNo"
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term4InvoiceLineID_TransLineNo As Integer
        Get
            ' Design mode is checked before the lookup is touched. The designer gets a fixed
            ' sample of 1 and never reads a linked invoice line.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Integer = Me.Term4InvoiceLineID_DLInvoiceLineLK?.TransLineNo
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_TransLineNo", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    ' Only Browse mode hides an empty value, so in every other view mode a line
                    ' number of 0 is still shown. The check reads Term4InvoiceLineID_TransLineNo
                    ' again, so at design time it sees the sample value 1 and the field stays
                    ' visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.Term4InvoiceLineID_TransLineNo = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region

#Region "VATCode"
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term4InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample keeps the designer from reading the linked invoice line,
                ' as the numeric fields also do.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid = Me.Term4InvoiceLineID_DLInvoiceLineLK?.VATCode
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATCode", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATCode_Visible As Boolean
        Get
            ' VATCode has no empty check, so under NoUserCode it is shown in every view mode,
            ' whatever its value.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "VATRate"
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term4InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A sample rate of 1 formats as "1" through the plain format below and keeps the
                ' field visible in Browse.
                Return 1
            End If
            Dim retVal As Single = Me.Term4InvoiceLineID_DLInvoiceLineLK?.VATRate
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATRate", value) Then
                ' "{0}" gives the plain number in the current culture, with no currency symbol or
                ' percent sign. For example, 20 shows as "20" and 17.5 as "17.5", or as "17,5"
                ' under a culture that uses a decimal comma.
                value = String.Format("{0}", Me.Term4InvoiceLineID_VATRate)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATRate", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' VATRate is a Single compared exactly with 0, so only a rate of exactly
                        ' zero hides the field in Browse. A small nonzero rate such as 0.001 stays
                        ' visible.
                        If Me.Term4InvoiceLineID_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Cost"
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term4InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A sample cost of 1 formats as "£1.00" under en-GB and is non-zero, so the
                ' designer always shows the field.
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Cost
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Cost_Formatted As String
        Get
            Dim value As String = ""
            ' If the hook returns True, its output is returned as it stands and no default format
            ' is applied. The key string must stay equal to the property name without the
            ' _Formatted suffix, or an override set for this field will not be matched.
            If Not UserGetFormattedValue("Term4InvoiceLineID_Cost", value) Then
                ' "{0:c}" applies the current culture's currency symbol and decimal places. For
                ' example, 12.5 becomes "£12.50" under en-GB and "$12.50" under en-US. A zero cost
                ' still formats, as "£0.00".
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_Cost)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Cost_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Cost", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Under NoUserCode, Browse mode hides a Cost of exactly 0, while other
                        ' modes still show it. None of these properties caches anything, so each
                        ' visibility check reads the linked invoice line again.
                        If Me.Term4InvoiceLineID_Cost = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Subsidy"
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy As Guid?
        Get
            ' The design-time sample is a non-null Guid?, so HasValue is True and the Browse rule
            ' keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' If Term4InvoiceLineID_DLInvoiceLineLK is Nothing, the ?. operator yields Nothing
            ' instead of throwing, so this property returns Nothing.
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Subsidy
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Subsidy", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Subsidy is nullable, so emptiness is tested with HasValue rather than
                        ' against zero. If there is no linked invoice line the value is Nothing,
                        ' and the field is hidden in Browse.
                        If Me.Term4InvoiceLineID_Subsidy.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "SubsidyAmt"
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SubsidyAmt", value) Then
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_SubsidyAmt)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SubsidyAmt", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Same rule as Cost: in Browse, a subsidy amount of 0 hides the field, and
                        ' at design time the sample value 1 keeps it visible.
                        If Me.Term4InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "SubsidyTransLineID"
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SubsidyTransLineID", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The empty test is HasValue, so a missing subsidy transaction line hides
                        ' the field in Browse only.
                        If Me.Term4InvoiceLineID_SubsidyTransLineID.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Bursary1"
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary1", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Bursary1 is nullable, so in Browse the field hides only when no value is
                        ' set.
                        If Me.Term4InvoiceLineID_Bursary1.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Bursary2"
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary2", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Bursary2 follows the same rule as Bursary1, and the two are checked
                        ' independently of each other.
                        If Me.Term4InvoiceLineID_Bursary2.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Bursary1Amt"
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Bursary1Amt", value) Then
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_Bursary1Amt)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary1Amt", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse, the Bursary1 amount hides at 0 whether or not Bursary1 itself
                        ' has a value, because each field tests only its own property.
                        If Me.Term4InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Bursary2Amt"
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Bursary2Amt", value) Then
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_Bursary2Amt)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary2Amt", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse, the Bursary2 amount hides at 0, independent of Bursary2.
                        If Me.Term4InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "Remission"
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term4InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.Remission
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Remission_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Remission", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Remission is nullable, so in Browse the field hides only when it has no
                        ' value.
                        If Me.Term4InvoiceLineID_Remission.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "RemissionAmt"
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_RemissionAmt", value) Then
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_RemissionAmt)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_RemissionAmt", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse, a remission amount of 0 hides the field, independent of
                        ' Remission.
                        If Me.Term4InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "DiscountCodeID"
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim retVal As Guid? = Me.Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeID", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoAllowEdit
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoClearValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' DiscountCodeID is nullable, so in Browse the field hides only when no
                        ' discount code is set.
                        If Me.Term4InvoiceLineID_DiscountCodeID.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region
#Region "DiscountCodeAmt"
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim retVal As Decimal = Me.Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
            Return retVal
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_DiscountCodeAmt", value) Then
                ' The discount amount uses the same currency format as the other amounts, for
                ' example "£5.00" under en-GB, unless the hook supplies its own text.
                value = String.Format("{0:c}", Me.Term4InvoiceLineID_DiscountCodeAmt)
            End If

            Return value
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeAmt", value) Then
                value = [Shared].ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return value
        End Get
    End Property

#End Region
#End Region

End Class
