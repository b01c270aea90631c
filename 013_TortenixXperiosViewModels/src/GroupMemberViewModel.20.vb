' Exposes read-only display properties for fields of two invoice lines, each reached through a
' lookup row (Term2InvoiceLineID_DLInvoiceLineLK and Term3InvoiceLineID_DLInvoiceLineLK). Most
' fields come as a set: a value property that returns a fixed placeholder in design mode and
' otherwise reads the lookup row with null-conditional access, a Label property that lets user
' code supply text before falling back to a language string, and a Visible property that asks user
' code first and otherwise hides empty values when ViewMode is None. The decimal fields add a
' Formatted property with its own user-code hook. A separate block of source-type flags stays
' visible unless user code decides otherwise. Every property is ReadOnly, so nothing here changes
' state; results depend only on the base-class hooks, ViewMode and the current lookup rows.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupMemberViewModel

#Region " Term2InvoiceLineID "

#Region "Term2InvoiceLineID Source Type Visibility"

    ''' <summary>
    ''' Visible by default: only an explicit answer from user code can hide this source type. Hide
    ''' gives False, Show gives True, and any other specified value also gives False, because the
    ''' test is equality with Show.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            ' User code is asked twice with the same key, once to see whether it has an opinion
            ' and once to read it. The result assumes both calls return the same value.
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventExtra") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventExtra") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            ' Reached only when user code returns Notspecified. In that case the source type is
            ' shown regardless of ViewMode or of any data.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other source-type flags: visible unless user code specifies a value other
    ''' than Show for this key.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionAccompanist") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionAccompanist") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule; for example, user code returning Hide for
    ''' "Term2InvoiceLineID_SourceType_DeliveryCharge" yields False, while Notspecified yields True.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_DeliveryCharge") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_DeliveryCharge") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule, keyed on
    ''' "Term2InvoiceLineID_SourceType_GroupMembership".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembership") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembership") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule, keyed on
    ''' "Term2InvoiceLineID_SourceType_ExamCertificateCost".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamCertificateCost_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamCertificateCost") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamCertificateCost") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule, keyed on
    ''' "Term2InvoiceLineID_SourceType_ResourcePurchase".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ResourcePurchase_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ResourcePurchase") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ResourcePurchase") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule, keyed on "Term2InvoiceLineID_SourceType_HireCharge".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireCharge") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireCharge") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule, keyed on
    ''' "Term2InvoiceLineID_SourceType_SchoolContract".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_SchoolContract") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_SchoolContract") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared source-type rule, keyed on
    ''' "Term2InvoiceLineID_SourceType_TuitionSubsidy".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionSubsidy") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionSubsidy") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Last of the source-type flags and keyed on "Term2InvoiceLineID_SourceType_HireSubsidy"; like
    ''' the others it does not look at the invoice line's data at all.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            If Not MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireSubsidy") = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then
                Return MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireSubsidy") = TortenixCoreEnums.CheckVisibilityEnum.Show
            End If

            Return True
        End Get
    End Property

#End Region 'Term2InvoiceLineID Source Type Visibility

#Region "Term2InvoiceLineID SourceID"

    ''' <summary>
    ''' Source ID of the Term2 invoice line. The attribute names the table and column it mirrors.
    ''' The null-conditional read returns Nothing when no lookup row is loaded, so callers must
    ''' handle an empty Guid?.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term2InvoiceLineID_SourceID() As Guid?
        Get
            ' Design mode returns a fixed placeholder before the lookup row is touched, so the
            ' designer can render the field without a loaded record.
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from user code when its hook reports success, since o then holds the text
    ''' it supplied. Otherwise the text comes from the language table under the key "SourceID".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceID_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term2InvoiceLineID_SourceID", o) Then
                ' Used only when user code did not supply a label; the second argument gives
                ' readable text to pair with the key.
                o = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in three steps: an explicit Hide or Show from user code wins outright.
    ''' With Notspecified, a ViewMode of None hides the field when it has no value. Every other
    ''' ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only this branch looks at ViewMode and the data; Hide and Show never read the
                ' lookup row.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' A missing lookup row and a null SourceID both leave HasValue False.
                            ' For example, with no Term2 row loaded in ViewMode None the field is
                            ' hidden, while in any other mode the outer Return True still shows
                            ' it.
                            If Term2InvoiceLineID_SourceID.HasValue = False Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            ' Reached only if user code returns a value other than Hide, Show or Notspecified;
            ' such a value hides the field.
            Return False

        End Get
    End Property

#End Region 'Term2InvoiceLineID SourceID

#Region "Term2InvoiceLineID ActivityRate"

    ''' <summary>
    ''' Activity rate of the Term2 invoice line, held as a Guid? rather than a number. It is Nothing
    ''' when the lookup row is absent or the column is null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term2InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term2InvoiceLineID_ActivityRate"; otherwise the
    ''' language string keyed "ActivityRate" is used.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term2InvoiceLineID_ActivityRate", o) Then
                o = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Same three-step visibility rule as SourceID: user code first, then emptiness in ViewMode
    ''' None, otherwise shown.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' An empty ActivityRate hides the field only in ViewMode None; in an
                            ' editing mode the field stays visible so a value can be seen as
                            ' missing.
                            If Term2InvoiceLineID_ActivityRate.HasValue = False Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            ' Only an unlisted user-code answer gets here; it hides the field.
            Return False

        End Get
    End Property

#End Region 'Term2InvoiceLineID ActivityRate

#Region "Term2InvoiceLineID PupilID"

    ''' <summary>
    ''' Pupil on the Term2 invoice line; Nothing when the lookup row is absent or the column is
    ''' null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term2InvoiceLineID_PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term2InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term2InvoiceLineID_PupilID", with the language key
    ''' "PupilID" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_PupilID_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term2InvoiceLineID_PupilID", o) Then
                o = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Shares the rule used by the other Term2 fields; emptiness is judged with HasValue on the
    ''' nullable Guid.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' With ViewMode None, a row whose PupilID is null hides the field; a
                            ' row with any pupil Guid shows it.
                            If Term2InvoiceLineID_PupilID.HasValue = False Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region 'Term2InvoiceLineID PupilID

#Region "Term2InvoiceLineID Reference"

    ''' <summary>
    ''' Free-text reference of the Term2 invoice line. The attribute records a maximum length of
    ''' 100. The value is Nothing when no lookup row is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term2InvoiceLineID_Reference() As [String]
        Get
            ' The placeholder text appears only in the designer and is never read from data.
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return "(Reference Value)"
            End If

            'Get field value from Look Up table value source
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term2InvoiceLineID_Reference", with the language
    ''' key "Reference" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Reference_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term2InvoiceLineID_Reference", o) Then
                o = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the nullable fields, but emptiness is tested on a string instead of
    ''' HasValue.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' VB string equality treats Nothing as equal to "", so this single
                            ' test hides the field in ViewMode None both when the lookup row is
                            ' missing and when the reference is blank. A value such as "ABC" keeps
                            ' it visible.
                            If Term2InvoiceLineID_Reference = "" Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region 'Term2InvoiceLineID Reference

#Region "Term2InvoiceLineID CalculationDsc"

    ''' <summary>
    ''' Calculation description of the Term2 invoice line, with a recorded maximum length of 10000.
    ''' The value is Nothing when no lookup row is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc() As [String]
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return "(CalculationDsc Value)"
            End If

            'Get field value from Look Up table value source
            Return Term2InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term2InvoiceLineID_CalculationDsc"; the language
    ''' fallback uses the key "CalculationDsc" with "Calculation" as the readable text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term2InvoiceLineID_CalculationDsc", o) Then
                o = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Same string-based visibility rule as Reference.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term2InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' Nothing and "" both count as empty here, so a missing row or a blank
                            ' description hides the field in ViewMode None.
                            If Term2InvoiceLineID_CalculationDsc = "" Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region 'Term2InvoiceLineID CalculationDsc

#End Region ' Term2InvoiceLineID

#Region "Term3InvoiceLineID"


#Region "Term3InvoiceLineID TransID"
    ''' <summary>
    ''' Transaction ID of the Term3 invoice line. Unlike the Term2 Guid fields this property is
    ''' declared as a non-nullable Guid, while the lookup read is still null-conditional.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term3InvoiceLineID_TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.TransID

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_TransID", with the language key
    ''' "TransID" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransID_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_TransID", o) Then
                o = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Unlike most fields here, no data check applies: with Notspecified, both the View case and
    ''' the fall-through return True. Only a Hide from user code, or an unlisted value, hides it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' ViewMode is inspected, but every path out of this Select returns True, so
                    ' the mode does not change the outcome.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.View
                            Return True
                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID TransID

#Region "Term3InvoiceLineID TransLineNo"
    ''' <summary>
    ''' Line number of the transaction on the Term3 invoice line, declared as Integer; the designer
    ''' sees 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return 1
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.TransLineNo

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_TransLineNo", with the language
    ''' key "TransLineNo" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_TransLineNo", o) Then
                o = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' For this Integer field, "empty" means zero: in ViewMode None a line number of 0 hides it and
    ''' 3 shows it. Other modes always show it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None
                            'Hide if none set and read only view only

                            If Term3InvoiceLineID_TransLineNo = 0 Then
                                ' Zero is treated the same as no value, so a genuine line number
                                ' of 0 would also be hidden in ViewMode None.
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID TransLineNo

#Region "Term3InvoiceLineID VATCode"
    ''' <summary>
    ''' VAT code of the Term3 invoice line, declared as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term3InvoiceLineID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.VATCode

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_VATCode"; the language fallback
    ''' key and text are both "VATCode".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_VATCode", o) Then
                o = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Like TransID, this field has no emptiness check: with Notspecified it is shown in every
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Both the View branch and the path after End Select return True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.View
                            Return True
                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID VATCode

#Region "Term3InvoiceLineID VATRate"
    ''' <summary>
    ''' VAT rate of the Term3 invoice line as a Decimal; the designer sees 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term3InvoiceLineID_VATRate() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return 1
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.VATRate

        End Get
    End Property

    ''' <summary>
    ''' Display text for the VAT rate. User code may supply its own text through
    ''' UserGetFormattedValue; otherwise the rate is formatted with no format specifier, so no
    ''' percent sign or fixed decimal count is added.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Formatted() As String
        Get
            Dim o As String = ""

            'Get value format (User Code Customisable)
            If Not UserGetFormattedValue("Term3InvoiceLineID_VATRate", o) Then
                ' With "{0}" the Decimal keeps its own scale under the current culture: 17.5 shows
                ' as "17.5" and 20.00 as "20.00".
                o = String.Format("{0}", Term3InvoiceLineID_VATRate)
            End If

            Return (o)
        End Get
    End Property
    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_VATRate"; the language fallback
    ''' key and text are both "VATRate".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_VATRate", o) Then
                o = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Numeric visibility rule: user code first; then, in ViewMode None, a zero rate counts as
    ''' empty and is hidden.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' A zero-rated line (0) is hidden in ViewMode None just like a missing
                            ' value; a rate of 20 is shown.
                            If Term3InvoiceLineID_VATRate = 0 Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID VATRate

#Region "Term3InvoiceLineID Cost"
    ''' <summary>
    ''' Cost of the Term3 invoice line as a Decimal; the designer sees 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term3InvoiceLineID_Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return 1
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Cost

        End Get
    End Property

    ''' <summary>
    ''' Display text for the cost. User code may override it; otherwise the value is formatted as
    ''' currency for the current culture.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Formatted() As String
        Get
            Dim o As String = ""

            'Get value format (User Code Customisable)
            If Not UserGetFormattedValue("Term3InvoiceLineID_Cost", o) Then
                ' The "c" specifier adds the culture's currency symbol and decimal places; for
                ' example, 12.5 becomes 12.50 with the symbol in a two-decimal currency.
                o = String.Format("{0:c}", Term3InvoiceLineID_Cost)
            End If

            Return (o)
        End Get
    End Property
    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_Cost", with the language key
    ''' "Cost" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_Cost", o) Then
                o = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Same numeric rule as VATRate: a zero cost is hidden only in ViewMode None; any other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' A free line with cost 0 disappears from a ViewMode None display,
                            ' while 0.01 is enough to show it.
                            If Term3InvoiceLineID_Cost = 0 Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID Cost

#Region "Term3InvoiceLineID Subsidy"
    ''' <summary>
    ''' Subsidy reference on the Term3 invoice line, held as a nullable Guid. It is Nothing when the
    ''' lookup row is absent or no subsidy is set.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Subsidy

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_Subsidy", with the language key
    ''' "Subsidy" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_Subsidy", o) Then
                o = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Nullable-Guid visibility rule: user code first, then hidden in ViewMode None when no subsidy
    ''' Guid is present.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' A line with no subsidy hides this field in ViewMode None. The amount
                            ' below is checked separately against zero, so the two fields can
                            ' differ in visibility.
                            If Term3InvoiceLineID_Subsidy.HasValue = False Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID Subsidy

#Region "Term3InvoiceLineID SubsidyAmt"
    ''' <summary>
    ''' Subsidy amount of the Term3 invoice line as a Decimal; the designer sees 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return 1
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt

        End Get
    End Property

    ''' <summary>
    ''' Display text for the subsidy amount. User code may override it; otherwise it uses the
    ''' current culture's currency format, as Cost does.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Formatted() As String
        Get
            Dim o As String = ""

            'Get value format (User Code Customisable)
            If Not UserGetFormattedValue("Term3InvoiceLineID_SubsidyAmt", o) Then
                ' For example, 5 formats as 5.00 with the currency symbol in a two-decimal
                ' currency.
                o = String.Format("{0:c}", Term3InvoiceLineID_SubsidyAmt)
            End If

            Return (o)
        End Get
    End Property
    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_SubsidyAmt"; the language
    ''' fallback uses the key "SubsidyAmt" with "Subsidy Amt" as the readable text.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_SubsidyAmt", o) Then
                o = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Numeric visibility rule: with ViewMode None, a subsidy amount of 0 is hidden and any
    ''' non-zero amount, including a negative one, is shown.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' Only exact zero counts as empty; -2.50 keeps the field visible.
                            If Term3InvoiceLineID_SubsidyAmt = 0 Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID SubsidyAmt

#Region "Term3InvoiceLineID SubsidyTransLineID"
    ''' <summary>
    ''' Transaction line linked to the subsidy, as a nullable Guid; Nothing when the lookup row is
    ''' absent or no link is stored.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_SubsidyTransLineID", with the
    ''' language key "SubsidyTransLineID" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_SubsidyTransLineID", o) Then
                o = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Nullable-Guid visibility rule, as for Subsidy.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' A line with no linked subsidy transaction hides this field in
                            ' ViewMode None.
                            If Term3InvoiceLineID_SubsidyTransLineID.HasValue = False Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID SubsidyTransLineID

#Region "Term3InvoiceLineID Bursary1"
    ''' <summary>
    ''' First bursary reference on the Term3 invoice line, as a nullable Guid; Nothing when the
    ''' lookup row is absent or no bursary is set.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_Bursary1"; the language fallback
    ''' uses the key "Bursary1" with "Bursary 1" as the readable text.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_Bursary1", o) Then
                o = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return (o)
        End Get
    End Property

    ''' <summary>
    ''' Nullable-Guid visibility rule: an explicit user-code answer wins; otherwise, in ViewMode
    ''' None, a null Bursary1 is hidden.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'Hide if none set and read only view only
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEAN.None

                            ' Each bursary is judged on its own, so Bursary1 can be hidden while
                            ' Bursary2 has a value.
                            If Term3InvoiceLineID_Bursary1.HasValue = False Then
                                Return False
                            End If
                            Return True

                    End Select

                    Return True
            End Select

            Return False

        End Get
    End Property
#End Region 'Term3InvoiceLineID Bursary1

#Region "Term3InvoiceLineID Bursary2"
    ''' <summary>
    ''' Second bursary reference on the Term3 invoice line, read the same way as Bursary1 and
    ''' Nothing when the row or column is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'Insert design time placeholder value
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Get field value from Look Up table value source
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2

        End Get
    End Property

    ''' <summary>
    ''' Label is overridable by user code under "Term3InvoiceLineID_Bursary2"; the language fallback
    ''' uses the key "Bursary2" with "Bursary 2" as the readable text.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Label() As String
        Get
            Dim o As String = ""

            'Get Label text (User Code Customisable)
            If Not MyBase.UserGetLabelDsc("Term3InvoiceLineID_Bursary2", o) Then
                o = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return (o)
        End Get
    End Property
#End Region 'Term3InvoiceLineID Bursary2

#End Region ' Term3InvoiceLineID

End Class
