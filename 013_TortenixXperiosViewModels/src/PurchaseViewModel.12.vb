' Exposes read-only display data for two linked invoice-line records on the purchase view model:
' column values, label texts, formatted texts and visibility flags. Each value getter reads one
' column from Term1InvoiceLineID_DLInvoiceLineLK or Term2InvoiceLineID_DLInvoiceLineLK through a
' null-conditional access, and returns fixed literals instead when Bootstrapper.IsDesignMode is
' set. Label and formatted getters first let UserGetLabelDsc or UserGetFormattedValue supply the
' text, and only fall back to XperiosLanguage or String.Format when those return False. Visibility
' getters ask UserCodeCheckVisibility with the same field key. When it gives no verdict, most of
' them hide an empty value while the view is in EditRecord mode. Nothing is cached here, so every
' read recomputes its result from the current record and view mode.
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Visibility of the HireCharge source-type field. Hide gives False, Show and Notspecified give
    ''' True, and any other enum value gives False. There is no view-mode test here, so an
    ''' unspecified answer means visible in every mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            ' The key is the property name without the _Visible suffix, which is the convention
            ' every getter in this file follows. Keep the string in step with the name when
            ' renaming.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any result outside the three named members lands here and hides the field. An
                ' unknown value is treated as hidden, not shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as the HireCharge flag, with the SchoolContract key. Notspecified shows
    ''' the field whatever the view mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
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
    ''' Same decision table for the TuitionSubsidy source-type key. There is no value-based test
    ''' because no value property is read.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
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
    ''' Same decision table for the HireSubsidy key. It is the last of the source-type flags that
    ''' ignore view mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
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
    ''' The attribute ties this property to the SourceID column of tblDLInvoiceLine on the Term1
    ''' line. The nullable Guid lets a missing link and an unset column both surface as Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID() As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned without touching the record. As a
            ' result, the EditRecord test in the matching _Visible getter sees a value and shows
            ' the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If the Term1 link is Nothing, the null-conditional yields Nothing instead of
            ' throwing. In EditRecord mode that hides the field through SourceID_Visible.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    ''' <summary>
    ''' Label text. A user-code override wins, and otherwise the language lookup is used.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label() As String
        Get
            Dim value As String = ""
            ' value starts as "" and is returned only when UserGetLabelDsc returns True. On False
            ' it is discarded, even if the call changed it.
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", value) Then Return value
            ' Fallback label, looked up under the key "SourceID" with the English text "Source
            ' ID".
            Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of SourceID. Only the Notspecified branch depends on the data.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only EditRecord is matched. Every other view mode leaves the inner Select
                    ' and reaches Return True below.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, the field is shown only when SourceID has a value.
                            ' For example, a record whose Term1 link is Nothing yields Nothing
                            ' here, so the result is False.
                            Return Not (Term1InvoiceLineID_SourceID Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is typed as a nullable Guid, not a number, so the visibility test below checks
    ''' for Nothing rather than zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate() As Guid?
        Get
            ' The design-mode Guid keeps the field visible at design time, because the EditRecord
            ' check finds a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing Term1 link yields Nothing.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", value) Then Return value
            ' Fallback label under the key "ActivityRate" with the text "Activity Rate".
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' In EditRecord mode the field is hidden when ActivityRate is Nothing
                            ' and shown when it holds any Guid.
                            Return Not (Term1InvoiceLineID_ActivityRate Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps the PupilID column of tblDLInvoiceLine on the Term1 line as a nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term1InvoiceLineID_PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads PupilID through the Term1 link. A missing link gives Nothing.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PupilID_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PupilID", value) Then Return value
            ' Fallback label under the key "PupilID" with the text "Pupil ID".
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, the field is hidden if PupilID is Nothing. Other view
                            ' modes show it regardless.
                            Return Not (Term1InvoiceLineID_PupilID Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference is a text column with a MaxLength of 100 declared on the attribute. No length
    ''' check happens in this getter.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term1InvoiceLineID_Reference() As String
        Get
            ' Design mode returns the literal "(Reference Value)". It is non-empty, so the field
            ' counts as filled at design time.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            ' A missing Term1 link returns Nothing, not an empty string.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Reference_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Reference", value) Then Return value
            ' Fallback label: key and text are both "Reference".
            Return XperiosLanguage.GetLanguageString("Reference", "Reference")
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' VB string equality treats Nothing as equal to "". So while editing,
                            ' both a Nothing and an empty Reference hide the field, while "A1"
                            ' shows it.
                            Return Not (Term1InvoiceLineID_Reference = "")
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CalculationDsc is a text column whose attribute declares MaxLength 10000.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc() As String
        Get
            ' The design-mode literal is non-empty, so the field shows at design time in
            ' EditRecord mode.
            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"
            ' Returns Nothing when the Term1 link is absent, and the visibility check then treats
            ' it as empty.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_CalculationDsc", value) Then Return value
            ' The fallback key is "CalculationDsc", but the default text is just "Calculation".
            Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' Same empty-string rule as Reference. Nothing and "" both hide the
                            ' field while editing.
                            Return Not (Term1InvoiceLineID_CalculationDsc = "")
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here on, the values come from the Term2 line. TransID is declared as a non-nullable
    ''' Guid, unlike the Term1 Guids.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term2InvoiceLineID_TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads TransID through the Term2 link with a null-conditional access.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransID_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransID", value) Then Return value
            ' Fallback label under the key "TransID" with the text "Trans ID".
            Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
        End Get
    End Property

    ''' <summary>
    ''' The visibility of TransID does not depend on its value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select matches no view mode, so Notspecified falls through to True
                    ' in every mode, including EditRecord.
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TransLineNo is an Integer column of the Term2 line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo() As Integer
        Get
            ' Design mode returns 1, which is non-zero, so the field shows at design time.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads TransLineNo through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.TransLineNo
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransLineNo", value) Then Return value
            ' Fallback label under the key "TransLineNo" with the text "Trans Line No".
            Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, a line number of 0 hides the field and 3 shows it.
                            ' Zero is the only hidden value.
                            Return Not (Term2InvoiceLineID_TransLineNo = 0)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode is a non-nullable Guid on the Term2 line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term2InvoiceLineID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads VATCode through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATCode_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATCode", value) Then Return value
            ' Fallback label. Both the key and the text are "VATCode", with no space inserted.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with TransID, no view mode is matched, so Notspecified always shows
                    ' VATCode.
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATRate is a Decimal, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term2InvoiceLineID_VATRate() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads VATRate through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.VATRate
        End Get
    End Property

    ''' <summary>
    ''' Display text for VATRate. A user-code format wins; otherwise the plain "{0}" format is used.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATRate", value) Then Return value
            ' "{0}" uses the current culture's general number format, with no currency symbol. For
            ' example, 17.5 gives "17.5", or "17,5" under a comma-decimal culture.
            Return String.Format("{0}", Term2InvoiceLineID_VATRate)
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_VATRate_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATRate", value) Then Return value
            ' Fallback label: the key and the text are both "VATRate".
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, a rate of exactly 0 hides the field. Any non-zero
                            ' rate, such as 0.2 or 20, shows it.
                            Return Not (Term2InvoiceLineID_VATRate = 0)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cost is a Decimal on the Term2 line, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term2InvoiceLineID_Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads Cost through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Cost
        End Get
    End Property

    ''' <summary>
    ''' Display text for Cost. This is the first currency-formatted field in this file.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Cost_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Cost", value) Then Return value
            ' "{0:c}" applies the current culture's currency format. Under en-GB, 12.5 becomes
            ' "£12.50".
            Return String.Format("{0:c}", Term2InvoiceLineID_Cost)
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_Cost_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Cost", value) Then Return value
            ' Fallback label: key and text are both "Cost".
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, a Cost of 0 is hidden. This applies to an explicit 0
                            ' stored on the record.
                            Return Not (Term2InvoiceLineID_Cost = 0)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy is a nullable Guid reference on the Term2 line, not an amount. The amount is
    ''' SubsidyAmt below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term2InvoiceLineID_Subsidy() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Subsidy through the Term2 link, so a missing link gives Nothing.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Subsidy", value) Then Return value
            ' Fallback label: key and text are both "Subsidy".
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property


    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, the field is hidden when no Subsidy Guid is set.
                            Return Not (Term2InvoiceLineID_Subsidy Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SubsidyAmt is a Decimal amount, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads SubsidyAmt through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SubsidyAmt", value) Then Return value
            ' Currency-formatted like Cost. For example, 5 becomes "£5.00" under en-GB.
            Return String.Format("{0:c}", Term2InvoiceLineID_SubsidyAmt)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyAmt", value) Then Return value
            ' Fallback label under the key "SubsidyAmt" with the text "Subsidy Amt".
            Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Visible() As Boolean
        Get

            ' The same three-way decision as the other value fields, keyed
            ' "Term2InvoiceLineID_SubsidyAmt".
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, a SubsidyAmt of 0 hides the field, even if a Subsidy
                            ' Guid is set. The two fields are tested independently.
                            Return Not (Term2InvoiceLineID_SubsidyAmt = 0)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SubsidyTransLineID is a nullable Guid on the Term2 line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads SubsidyTransLineID through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyTransLineID", value) Then Return value
            ' Fallback label under the key "SubsidyTransLineID" with the text "Subsidy Trans Line
            ' ID".
            Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, the field is hidden if SubsidyTransLineID is Nothing.
                            Return Not (Term2InvoiceLineID_SubsidyTransLineID Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 is a nullable Guid reference, paired with the Bursary1Amt amount below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Bursary1 through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1", value) Then Return value
            ' Fallback label under the key "Bursary1" with the text "Bursary 1".
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, the field is hidden when Bursary1 is Nothing.
                            Return Not (Term2InvoiceLineID_Bursary1 Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bursary2 is a nullable Guid reference, paired with Bursary2Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Bursary2 through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2", value) Then Return value
            ' Fallback label under the key "Bursary2" with the text "Bursary 2".
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, the field is hidden when Bursary2 is Nothing,
                            ' independently of Bursary1.
                            Return Not (Term2InvoiceLineID_Bursary2 Is Nothing)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bursary1Amt is a Decimal, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads Bursary1Amt through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Bursary1Amt", value) Then Return value
            ' Currency-formatted by the current culture, like Cost and SubsidyAmt.
            Return String.Format("{0:c}", Term2InvoiceLineID_Bursary1Amt)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1Amt", value) Then Return value
            ' Fallback label under the key "Bursary1Amt" with the text "Bursary 1 Amt".
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditRecord
                            ' While editing, a Bursary1Amt of 0 hides the field, and any non-zero
                            ' amount shows it.
                            Return Not (Term2InvoiceLineID_Bursary1Amt = 0)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bursary2Amt is a Decimal, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads Bursary2Amt through the Term2 link.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Bursary2Amt", value) Then Return value
            ' Currency-formatted unless UserGetFormattedValue supplies text. For example, 250
            ' becomes "£250.00" under en-GB.
            Return String.Format("{0:c}", Term2InvoiceLineID_Bursary2Amt)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Label() As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2Amt", value) Then Return value
            ' Fallback label under the key "Bursary2Amt" with the text "Bursary 2 Amt".
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property


End Class
