' Exposes, on the hire view model, read-only copies of fields from two linked invoice lines, with
' a display label and a visibility flag for each field, and a formatted text for each money or
' rate field. Term1 fields read from Term1InvoiceLineID_DLInvoiceLineLK and Term2 fields read from
' Term2InvoiceLineID_DLInvoiceLineLK. Nothing is cached here, so every value tracks whatever those
' properties return at the moment of the call. Labels and formatted text first try a user-code
' hook keyed by the full property name, then fall back to XperiosLanguage or String.Format.
' Visibility first asks UserCodeCheckVisibility and, when that has no setting, hides a field in
' Edit mode if its own value getter reports it as empty. The visibility getters therefore depend
' on both ViewMode and the current linked line.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

    ''' <summary>
    ''' Label for the Term1 ActivityRate field. Every _Label property below follows this shape: the
    ''' override key is the full property stem, which is the same string the matching _Visible
    ''' getter passes to UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label As String
        Get
            Dim sLabel As String = ""
            ' When the override call returns True, sLabel is returned exactly as it stands after
            ' the call, and no language lookup is made. The empty initial value only matters if
            ' that call leaves sLabel untouched.
            If UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", sLabel) = False Then
                ' The language key drops the Term1InvoiceLineID_ prefix that the override key
                ' carries, so the fallback lookup uses the bare field name ActivityRate.
                sLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three tiers. An explicit Hide or Show from user code wins outright.
    ''' Notspecified falls back to a rule based on mode and value. Any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Emptiness matters only in Edit mode. In every other ViewMode, a field with
                    ' no user-code setting is shown even when its value is missing.
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' The value is read through its own getter on each call, so the answer
                        ' follows the current linked line. For example, in Edit mode with no value
                        ' this returns False, while the same state in another mode reaches the
                        ' True at 31.
                        If Term1InvoiceLineID_ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Reached for any CheckVisibilityEnum member other than the three named above,
                    ' so an unrecognised setting hides the field instead of showing it.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil identifier copied from the Term1 linked invoice line. The attribute tags it with
    ''' tblDLInvoiceLine and the PupilID column. There is no setter; this class only reads the
    ''' value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")> _
    Public ReadOnly Property Term1InvoiceLineID_PupilID As Guid?
        Get
            ' In design mode the linked view model is never touched and a fixed Guid is returned,
            ' so the getter does not depend on any loaded line in that mode. Because that value is
            ' not Nothing, the Edit-mode visibility test sees it as present.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The linked view model is read once into a local. This makes the null test and
                ' the field read use the same object, even if the property would return a
                ' different one on a second call.
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    ' For a Guid? property, Nothing is an empty nullable. The visibility rule at
                    ' 74 treats that the same as a line whose PupilID is itself Nothing.
                    Return Nothing
                Else
                    Return oParentVM.PupilID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PupilID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PupilID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' For nullable Guid fields, only Nothing counts as empty. Any Guid value
                        ' present on the linked line keeps the field visible in Edit mode.
                        If Term1InvoiceLineID_PupilID Is Nothing Then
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
    ''' Reference text from the Term1 linked line. The attribute carries MaxLength 100 alongside the
    ''' table and column names.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)> _
    Public ReadOnly Property Term1InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode literal is non-empty, so an Edit-mode designer view keeps this
                ' field visible.
                Return "(Reference Value)"
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    ' A missing line yields Nothing rather than an empty string. Callers testing
                    ' Is Nothing can tell the two apart, though the visibility rule below does
                    ' not.
                    Return Nothing
                Else
                    Return oParentVM.Reference
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Reference_Label As String
        Get
            Dim sLabel As String = ""
            ' The override key Term1InvoiceLineID_Reference must match the one used at 116, or a
            ' label override and a visibility override would apply to differently named fields.
            If UserGetLabelDsc("Term1InvoiceLineID_Reference", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' VB's string = treats Nothing as equal to "". This single test therefore
                        ' hides the field in Edit mode both when no line is linked and when the
                        ' line's Reference is empty. A Reference of a single space is not equal to
                        ' "" and stays visible.
                        If Term1InvoiceLineID_Reference = "" Then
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
    ''' Calculation text from the Term1 linked line, tagged with MaxLength 10000. It follows the
    ''' same read path, design literal and Nothing-on-missing behaviour as Reference.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)> _
    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(CalculationDsc Value)"
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.CalculationDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_CalculationDsc", sLabel) = False Then
                ' The language key is the field name CalculationDsc, but the text passed with it
                ' is "Calculation". The fallback label therefore need not match the property stem.
                sLabel = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Same combined test as Reference. A missing line and an empty calculation
                        ' text both hide the field in Edit mode.
                        If Term1InvoiceLineID_CalculationDsc = "" Then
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
    ''' From here on, every value reads from Term2InvoiceLineID_DLInvoiceLineLK instead of the Term1
    ''' link. TransID is a non-nullable Guid, unlike the Guid? fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")> _
    Public ReadOnly Property Term2InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    ' The property type is Guid, not Guid?, so Nothing converts to the Guid
                    ' default value. A missing line is then indistinguishable from a line that
                    ' carries that value.
                    Return Nothing
                Else
                    Return oParentVM.TransID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransID_Visible As Boolean
        Get
            ' Under Notspecified, both branches below return True, so TransID is shown in every
            ' mode regardless of its value. Only an explicit Hide, or an unrecognised enum value,
            ' hides it.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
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
    ''' Transaction line number from the Term2 linked line. Design mode returns 1, which is non-zero
    ''' and so visible in Edit mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")> _
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    ' Nothing converted to Integer is 0, so a missing line reads as line number 0.
                    Return Nothing
                Else
                    Return oParentVM.TransLineNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransLineNo", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Line number 0 counts as empty. In Edit mode, either a missing line or a
                        ' TransLineNo of 0 hides the field, while a value such as 3 keeps it
                        ' visible.
                        If Term2InvoiceLineID_TransLineNo = 0 Then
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
    ''' VATCode is a non-nullable Guid read like TransID. A missing line therefore gives the Guid
    ''' default value, not Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")> _
    Public ReadOnly Property Term2InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.VATCode
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATCode_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATCode", sLabel) = False Then
                ' Both the language key and the text passed with it are "VATCode", with no space
                ' inserted, unlike labels such as "Trans Line No".
                sLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with TransID, there is no emptiness test. With no user-code setting,
                    ' VATCode shows in Edit mode and in every other mode alike.
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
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
    ''' VAT rate from the Term2 linked line, as a Decimal. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")> _
    Public ReadOnly Property Term2InvoiceLineID_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    ' Nothing converted to Decimal is 0, so a missing line reports a zero rate
                    ' rather than failing.
                    Return Nothing
                Else
                    Return oParentVM.VATRate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The formatted text comes from the user-code hook if it returns True. Otherwise the rate gets
    ''' plain "{0}" formatting: no currency symbol, using the current culture's decimal separator.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATRate", sFormatted) = False Then
                ' This goes through the value getter, so a missing line formats as "0" and design
                ' mode as "1". For example, 17.5 becomes "17.5" under a culture with a point
                ' separator and "17,5" under one with a comma.
                sFormatted = String.Format("{0}", Me.Term2InvoiceLineID_VATRate)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATRate_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATRate", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' A rate of exactly 0 is treated as empty. In Edit mode, a zero-rated line
                        ' and a missing line are both hidden alike.
                        If Term2InvoiceLineID_VATRate = 0 Then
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
    ''' Cost from the Term2 linked line. A missing line reads as 0 through the Decimal conversion of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")> _
    Public ReadOnly Property Term2InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Cost
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Cost_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Cost", sFormatted) = False Then
                ' The "c" specifier formats as currency in the current culture. For example, 12.5
                ' gives "£12.50" under en-GB, and a missing line gives that culture's currency
                ' zero.
                sFormatted = String.Format("{0:c}", Me.Term2InvoiceLineID_Cost)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Cost_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Cost", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Only exactly 0 hides Cost in Edit mode. A negative cost such as -5 is
                        ' non-zero and stays visible.
                        If Term2InvoiceLineID_Cost = 0 Then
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
    ''' Subsidy reference from the Term2 linked line, as a Guid?. It is nullable, so a missing line
    ''' and an unset subsidy both come back as Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")> _
    Public ReadOnly Property Term2InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Subsidy
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Subsidy", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' This tests only Subsidy itself. In Edit mode, a present Subsidy can be
                        ' shown while a zero SubsidyAmt is hidden, because each field is judged on
                        ' its own value.
                        If Term2InvoiceLineID_Subsidy Is Nothing Then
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
    ''' Subsidy amount from the Term2 linked line. Nothing converts to 0 here, in the same way as
    ''' Cost.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")> _
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.SubsidyAmt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SubsidyAmt", sFormatted) = False Then
                ' Currency formatting, as for Cost. An amount of 250 under en-GB renders as
                ' "£250.00".
                sFormatted = String.Format("{0:c}", Me.Term2InvoiceLineID_SubsidyAmt)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyAmt", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' A zero subsidy amount hides the field in Edit mode even when a Subsidy
                        ' value is present.
                        If Term2InvoiceLineID_SubsidyAmt = 0 Then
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
    ''' Guid? link to a further transaction line, copied from the Term2 linked line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")> _
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.SubsidyTransLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyTransLineID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Hidden in Edit mode only when the value is Nothing, whether because no
                        ' line is linked or because the line holds no reference.
                        If Term2InvoiceLineID_SubsidyTransLineID Is Nothing Then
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
    ''' First bursary reference, as a Guid?. It is read and judged for visibility independently of
    ''' Bursary2 and of Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")> _
    Public ReadOnly Property Term2InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Bursary1
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1", sLabel) = False Then
                ' The text passed with the key inserts a space, "Bursary 1", while the key stays
                ' Bursary1.
                sLabel = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' In Edit mode, Bursary1 is hidden when it is Nothing, even if Bursary2 is
                        ' set; each bursary field is tested alone.
                        If Term2InvoiceLineID_Bursary1 Is Nothing Then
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
    ''' Second bursary reference. It reads from the same Term2 link as Bursary1 and follows the same
    ''' nullable rules.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")> _
    Public ReadOnly Property Term2InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Bursary2
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Hidden in Edit mode only when Bursary2 is Nothing.
                        If Term2InvoiceLineID_Bursary2 Is Nothing Then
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
    ''' Amount for the first bursary. A missing line reads as 0, which hides the field in Edit mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")> _
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Bursary1Amt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Bursary1Amt", sFormatted) = False Then
                ' Currency format as for Cost. This runs only when UserGetFormattedValue returns
                ' False for Term2InvoiceLineID_Bursary1Amt.
                sFormatted = String.Format("{0:c}", Me.Term2InvoiceLineID_Bursary1Amt)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1Amt", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Zero counts as empty. For example, in Edit mode Bursary1 set with
                        ' Bursary1Amt of 0 shows the reference and hides the amount.
                        If Term2InvoiceLineID_Bursary1Amt = 0 Then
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
    ''' Amount for the second bursary, following the same Decimal path as Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")> _
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Bursary2Amt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Bursary2Amt", sFormatted) = False Then
                ' Falls back to culture currency formatting when no user-code formatted text is
                ' supplied.
                sFormatted = String.Format("{0:c}", Me.Term2InvoiceLineID_Bursary2Amt)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2Amt", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' In Edit mode, hidden when the amount is exactly 0, including when no
                        ' Term2 line is linked.
                        If Term2InvoiceLineID_Bursary2Amt = 0 Then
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
    ''' Remission reference as a Guid? from the Term2 linked line, Nothing when no line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")> _
    Public ReadOnly Property Term2InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.Remission
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Remission_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Remission", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Only a Nothing remission hides this field in Edit mode.
                        If Term2InvoiceLineID_Remission Is Nothing Then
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
    ''' Remission amount. Design mode returns 1, and a missing line reads as 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")> _
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim oParentVM As LKDLInvoiceLineViewModel = Me.Term2InvoiceLineID_DLInvoiceLineLK
                If oParentVM Is Nothing = True Then
                    Return Nothing
                Else
                    Return oParentVM.RemissionAmt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_RemissionAmt", sFormatted) = False Then
                ' Currency format under the current culture. A RemissionAmt of 40 gives "£40.00"
                ' under en-GB.
                sFormatted = String.Format("{0:c}", Me.Term2InvoiceLineID_RemissionAmt)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_RemissionAmt", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.VMOperationMode.Edit Then
                        ' Zero hides the amount in Edit mode. This is independent of whether
                        ' Remission itself is set, so the two can differ in visibility.
                        If Term2InvoiceLineID_RemissionAmt = 0 Then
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

End Class
