' Exposes read-only display properties for the term-1 invoice line reached through
' Term1InvoiceLineID_DLInvoiceLineLK, plus one visibility flag for DiscountCodeID_Archive. Each
' invoice-line field has a value getter, a label getter and a visibility getter, and the money and
' rate fields also have a formatted getter. The value getter returns a placeholder in design mode
' and otherwise reads the LK record. The label and formatted getters first ask the user-code hooks
' (UserGetLabelDsc, UserGetFormattedValue) and fall back to GetLanguageString or String.Format.
' Visibility asks UserCodeCheckVisibility first, and ViewMode decides only when that returns
' Notspecified. Several Add-mode rules call the value getters, so the shared LK record should be
' loaded before visibility is read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.XperiosLanguage

Partial Public Class HireViewModel

#Region "Properties"

#Region "Discount Code ID (Archive)"
    ''' <summary>
    ''' The archived discount code has no value-based rule. Once the hook returns Notspecified,
    ''' every ViewMode branch yields True, so only an explicit Hide, or an enum value outside the
    ''' three handled cases, hides it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            ' The per-field override is checked before ViewMode, so a Show or Hide returned for
            ' this key beats every mode rule. The key is a literal string, so renaming the
            ' property leaves the key unchanged.
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Add, Edit, Browse and any other mode all return True here. The branches
                    ' behave the same at present, and changing one affects only that mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified lands here
                ' and hides the field. A new enum member therefore means hidden until a case is
                ' written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Term 1 Invoice Line"

#Region "Term 1 In Lin ID - Trans ID"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_TransID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term1InvoiceLineID_TransID As Guid
        Get
            ' In the designer this returns a fixed placeholder without touching the LK property,
            ' so a design surface can render with no invoice line loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' TransID is read through the null-conditional operator on the shared LK record. There
            ' is no setter, so the value changes only when the LK record, or its TransID, changes.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved in two stages. UserGetLabelDsc gets the first chance with the prefixed
    ''' key Term1InvoiceLineID_TransID. Only when it returns False is the language table asked, with
    ''' the bare column name and the English default Trans ID.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
        Get
            ' retVal is initialised before it goes to the hook. When the hook reports success,
            ' retVal is returned as the hook left it.
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_TransID", retVal) Then
                ' The language key is the unprefixed column name, so any field whose language key
                ' is TransID shares this translation. The override key above belongs to this
                ' term-1 field alone.
                retVal = GetLanguageString("TransID", "Trans ID")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike TransLineNo and the amount fields, TransID has no Add-mode emptiness test. Without an
    ''' override it is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every ViewMode branch returns True here, so with Notspecified this getter
                    ' never returns False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                ' An unhandled enum value hides the field, the same as in every other visibility
                ' getter here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Trans Line No"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_TransLineNo.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Int32
        Get
            ' Design mode returns 1 rather than 0. That non-zero value also stops the Add-mode
            ' zero test in TransLineNo_Visible from hiding the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' TransLineNo is an Int32 from the LK record. The Add-mode visibility rule below
            ' treats 0 as having no line number.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.TransLineNo
        End Get
    End Property

    ''' <summary>
    ''' When no override label exists, this falls back to the language key TransLineNo with the
    ''' default text Trans Line No.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_TransLineNo", retVal) Then
                retVal = GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            ' The order is an explicit Hide or Show from the hook first, then the view mode, and
            ' finally, for Add only, a test on the value itself.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In Add mode the line number is hidden while it is 0. For example, an
                            ' invoice line with TransLineNo 3 shows the field, while one at 0
                            ' hides it. This calls the value getter, so the LK record is read on
                            ' each evaluation.
                            If Me.Term1InvoiceLineID_TransLineNo = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Edit and Browse show the field even when its value is 0. Only Add
                            ' applies the value test.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - VAT Code"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_VATCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
        Get
            ' The placeholder is used only in design mode; at run time the Guid comes from the LK
            ' record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' VATCode is declared as a plain Guid, not a nullable one, and its visibility getter
            ' has no value test at all.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.VATCode
        End Get
    End Property

    ''' <summary>
    ''' The default text VATCode has no space, unlike most fallbacks here. Whatever the language
    ''' table holds under VATCode is what users see when no override exists.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATCode", retVal) Then
                retVal = GetLanguageString("VATCode", "VATCode")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' No value test applies in any mode. The field shows whenever the hook returns Show or
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - VAT Rate"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_VATRate.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term1InvoiceLineID_VATRate As Decimal
        Get
            ' Design mode yields 1, a non-zero rate, so the Add-mode zero test in VATRate_Visible
            ' keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The Decimal rate is read from the LK record with the null-conditional operator, like
            ' the other value getters.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.VATRate
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the whole display string. Otherwise the rate is printed
    ''' with a plain {0} placeholder, not the currency format used by the money fields.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_VATRate", retVal) Then
                ' String.Format uses the current culture with no currency symbol or percent sign.
                ' A rate of 17.5 prints as 17.5, or 17,5 in a culture that uses a decimal comma.
                ' Because this goes through the value getter, design mode prints the placeholder
                ' 1.
                retVal = String.Format("{0}", Me.Term1InvoiceLineID_VATRate)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATRate", retVal) Then
                ' The default text VATRate has no space; the language entry keyed VATRate supplies
                ' any friendlier wording.
                retVal = GetLanguageString("VATRate", "VATRate")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A zero rate hides the field in Add mode, so a zero-rated line shows
                            ' no VATRate while adding, even though the LK record holds 0. Edit and
                            ' Browse still show it.
                            If Me.Term1InvoiceLineID_VATRate = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Cost"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Cost.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            ' The design-mode Cost of 1 is non-zero, so Cost_Visible shows the field in the
            ' designer even in Add mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Cost comes straight from the LK record; nothing here recalculates it from the
            ' subsidy, bursary, remission or discount fields.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Cost
        End Get
    End Property

    ''' <summary>
    ''' The money fields share one pattern: the hook may return finished text, otherwise the value
    ''' is formatted as currency.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Cost", retVal) Then
                ' {0:c} uses the current culture's currency symbol and decimal places. A Cost of
                ' 12.5 shows as $12.50 under en-US or £12.50 under en-GB.
                retVal = String.Format("{0:c}", Me.Term1InvoiceLineID_Cost)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Cost", retVal) Then
                ' Both the language key and the default text are Cost.
                retVal = GetLanguageString("Cost", "Cost")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Add mode hides Cost while it equals 0. Edit and Browse show it
                            ' regardless.
                            If Me.Term1InvoiceLineID_Cost = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Subsidy"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Subsidy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            ' The design placeholder is a non-Nothing Guid?, so the Is Nothing test in
            ' Subsidy_Visible does not hide the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Subsidy is a nullable Guid. The result is Nothing when the LK record is Nothing and
            ' when the record's Subsidy is empty.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Subsidy", retVal) Then
                ' The language key Subsidy is the same short column name used for the other
                ' Subsidy-named fields.
                retVal = GetLanguageString("Subsidy", "Subsidy")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In Add mode the field is hidden when no subsidy is linked. Because
                            ' the null-conditional read returns Nothing, this includes the case
                            ' where the LK record is not loaded.
                            If Me.Term1InvoiceLineID_Subsidy Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Subsidy Amt"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_SubsidyAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' The placeholder 1 keeps SubsidyAmt visible in the designer under the Add-mode zero
            ' test.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' SubsidyAmt is read independently of Subsidy, so the two are not checked against each
            ' other here.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", retVal) Then
                ' A SubsidyAmt of 0 still formats, for example as $0.00 under en-US. Hiding zero
                ' amounts is left to the visibility property, and only in Add mode.
                retVal = String.Format("{0:c}", Me.Term1InvoiceLineID_SubsidyAmt)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", retVal) Then
                ' When no override exists, the fallback text is Subsidy Amt under the language key
                ' SubsidyAmt.
                retVal = GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' The amount and its Subsidy link are tested separately in Add mode. A
                            ' linked subsidy with SubsidyAmt 0 shows Subsidy but hides SubsidyAmt.
                            If Me.Term1InvoiceLineID_SubsidyAmt = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Subsidy Trans Line ID"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_SubsidyTransLineID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' Design mode returns a non-Nothing placeholder, so the Add-mode Is Nothing check
            ' leaves the field visible.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' This is a nullable Guid from the LK record, and Nothing when either the record or
            ' the link is absent.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", retVal) Then
                ' The fallback text is Subsidy Trans Line ID under the key SubsidyTransLineID.
                retVal = GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' The field is hidden in Add mode while no subsidy transaction line is
                            ' linked. Edit and Browse show it even when empty.
                            If Me.Term1InvoiceLineID_SubsidyTransLineID Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Bursary 1"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
        Get
            ' As with the other nullable Guid fields, the designer placeholder is non-Nothing so
            ' the field renders.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Bursary1 is a nullable Guid read from the LK record; Nothing means no first bursary
            ' is linked, or no record is loaded.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1", retVal) Then
                ' The fallback text is Bursary 1 under the key Bursary1.
                retVal = GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In Add mode the Bursary1 link is tested on its own. A linked bursary
                            ' with a Bursary1Amt of 0 shows this field while Bursary1Amt_Visible
                            ' hides the amount.
                            If Me.Term1InvoiceLineID_Bursary1 Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Bursary 2"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Bursary2.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
        Get
            ' The designer placeholder is non-Nothing, so the Is Nothing test in Bursary2_Visible
            ' passes in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Bursary2 mirrors Bursary1: a nullable Guid from the same LK record.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2", retVal) Then
                ' The fallback text is Bursary 2 under the key Bursary2.
                retVal = GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Hidden in Add mode only while Bursary2 is Nothing. Whether Bursary1
                            ' is set has no effect here.
                            If Me.Term1InvoiceLineID_Bursary2 Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Bursary 1 Amt"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' The design-mode value 1 keeps this amount visible in the designer under the Add-mode
            ' zero test.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The first bursary amount is read from the LK record as a Decimal.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", retVal) Then
                ' Currency formatting follows the current culture; a Bursary1Amt of 250 shows as
                ' $250.00 under en-US.
                retVal = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary1Amt)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", retVal) Then
                ' The fallback text is Bursary 1 Amt under the key Bursary1Amt.
                retVal = GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A zero first-bursary amount hides the field in Add mode. The check
                            ' does not look at the Bursary1 link.
                            If Me.Term1InvoiceLineID_Bursary1Amt = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Bursary 2 Amt"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Bursary2Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' The non-zero design-mode value keeps Bursary2Amt visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The second bursary amount is read from the LK record as a Decimal.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", retVal) Then
                ' This uses the same {0:c} currency fallback as the other amounts, used only when
                ' UserGetFormattedValue returns False.
                retVal = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary2Amt)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", retVal) Then
                ' The fallback text is Bursary 2 Amt under the key Bursary2Amt.
                retVal = GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In Add mode the field is hidden while Bursary2Amt is 0, whatever
                            ' Bursary2 holds.
                            If Me.Term1InvoiceLineID_Bursary2Amt = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Remission"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_Remission.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
        Get
            ' The designer placeholder is non-Nothing, so the remission link is visible in design
            ' mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Remission is a nullable Guid from the LK record, and Nothing when no remission is
            ' linked or no record is loaded.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Remission", retVal) Then
                ' Both the language key and the default text are Remission.
                retVal = GetLanguageString("Remission", "Remission")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' The field is hidden in Add mode while no remission is linked. Edit
                            ' and Browse still show an empty value.
                            If Me.Term1InvoiceLineID_Remission Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Remission Amt"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_RemissionAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            ' The design-mode value 1 passes the Add-mode zero test in RemissionAmt_Visible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The remission amount is read from the LK record as a Decimal.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", retVal) Then
                ' With no override, a RemissionAmt of 40 shows as £40.00 under en-GB culture.
                retVal = String.Format("{0:c}", Me.Term1InvoiceLineID_RemissionAmt)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", retVal) Then
                ' The fallback text is Remission Amt under the key RemissionAmt.
                retVal = GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In Add mode the field is hidden while the remission amount is 0,
                            ' independently of the Remission link.
                            If Me.Term1InvoiceLineID_RemissionAmt = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Discount Code ID"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_DiscountCodeID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' The designer placeholder is non-Nothing, keeping the discount code visible in design
            ' mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' DiscountCodeID is a nullable Guid from the term-1 LK record; it is separate from the
            ' DiscountCodeID_Archive visibility rule at the top of this class.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", retVal) Then
                ' The fallback text is Discount Code ID under the key DiscountCodeID.
                retVal = GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' The field is hidden in Add mode while no discount code is linked,
                            ' including when the LK record is Nothing.
                            If Me.Term1InvoiceLineID_DiscountCodeID Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Discount Code Amt"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_DiscountCodeAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' The design-mode value 1 keeps the discount amount visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The discount amount is read from the LK record as a Decimal.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim retVal As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", retVal) Then
                ' The fallback currency text applies when the hook supplies nothing; a
                ' DiscountCodeAmt of 5 shows as $5.00 under en-US.
                retVal = String.Format("{0:c}", Me.Term1InvoiceLineID_DiscountCodeAmt)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", retVal) Then
                ' The fallback text is Discount Code Amt under the key DiscountCodeAmt.
                retVal = GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' In Add mode the field is hidden while the discount amount is 0. The
                            ' DiscountCodeID link is tested separately.
                            If Me.Term1InvoiceLineID_DiscountCodeAmt = 0 Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term 1 In Lin ID - Discount Dsc"
    ''' <summary>
    ''' Mapping to the LK data model of Term1InvoiceLineID_DLInvoiceLineLK. Ensure this LK is loaded and decides the value of Term1InvoiceLineID_DiscountDsc.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns readable sample text, which is not an empty string, so the
            ' Add-mode emptiness test does not hide it in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If

            ' This is a String from the LK record, and Nothing when the record is not loaded. The
            ' VSEditor attribute above caps it at 255 characters.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", retVal) Then
                ' The default text Discount differs from the language key DiscountDsc, so a
                ' missing translation shows Discount rather than the column name.
                retVal = GetLanguageString("DiscountDsc", "Discount")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' VB's = operator treats Nothing and the empty string as equal. The
                            ' description is therefore hidden in Add mode both when it is blank
                            ' and when the LK record or its DiscountDsc is Nothing.
                            If Me.Term1InvoiceLineID_DiscountDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' As in every visibility getter here, an unrecognised CheckVisibilityEnum
                    ' value hides the field.
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#End Region

#Region "Flag Scopes"

#End Region

#Region "Navigation Entities (For Javascript Code)"

#End Region

End Class
