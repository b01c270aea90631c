' Flattens one invoice line, reached through Term6InvoiceLineID_DLInvoiceLineLK, into read-only
' properties on the group member view model so each column can be bound on its own. Each column
' follows the same set of properties: a value getter that reads the lookup, a label, for some
' columns a formatted string, and for most a visibility flag. Label, format and visibility first
' ask the inherited user hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility)
' using a key of the form "Term6InvoiceLineID_" plus the column name, and use built-in defaults
' only when the hook declines. Values are read again on every access and nothing is cached, so the
' only shared state is the lookup property, ViewMode and the design-mode flag.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.PersonModule
Imports Tortenix.Xperios.ViewModels.PersonModule
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "Term6InvoiceLineID"

    '+++ Start Field Term6InvoiceLineID - TransLineNo
    Public ReadOnly Property Term6InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            ' Visibility is decided in two layers. The UserCodeCheckVisibility hook is asked first
            ' with the field key, and the view model applies its own rule from ViewMode and the
            ' current value only when the hook answers Auto.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In View mode an empty value hides the field. In any other ViewMode the field
                    ' is shown whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A line number of 0 counts as empty. A TransLineNo of 0 is hidden in View
                        ' mode, while 3 is shown.
                        If Me.Term6InvoiceLineID_TransLineNo = 0 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' Reached only when the hook returns a member other than Hide, Show or Auto, and then
            ' the field is hidden.
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - VATCode
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term6InvoiceLineID_VATCode As Guid
        Get
            ' When Bootstrapper.IsDesignMode is set, the getter returns a fixed Guid parsed from a
            ' literal and never reads the lookup property.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Every value getter reads Term6InvoiceLineID_DLInvoiceLineLK again on each access.
            ' The result therefore follows whatever that property returns at the moment of the
            ' read.
            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' The property type is a non-nullable Guid, so Nothing becomes that type's default
                ' value rather than a null. A missing lookup is therefore indistinguishable here
                ' from a line that holds the default Guid.
                Return Nothing
            Else
                Return varVal.VATCode
            End If

        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that hook returns True. Otherwise it comes from
    ''' XperiosLanguage.GetLanguageString, called with the key "VATCode" and the literal given as
    ''' the second argument.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATCode_Label As String
        Get
            Dim strReturnValue As String = ""
            ' strReturnValue is handed to the hook, and whatever it holds afterwards is returned
            ' when the hook answers True. The hook's text therefore takes precedence over the
            ' language string.
            If UserGetLabelDsc("Term6InvoiceLineID_VATCode", strReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Auto both branches return True, so this column is visible in View mode as
                ' well, and a missing lookup never hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' The field is hidden when the hook's answer is none of the three handled members.
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - VATRate
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term6InvoiceLineID_VATRate As Single
        Get
            ' In design mode the rate is 1.0F, so the Auto check below sees a non-zero rate and
            ' keeps the field visible.
            If Bootstrapper.IsDesignMode Then Return 1.0F

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' For a Single, Nothing converts to 0.0F. VATRate_Visible therefore treats a
                ' missing lookup exactly like a stored rate of zero.
                Return Nothing
            Else
                Return varVal.VATRate
            End If

        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue is asked first for the display string. The default formatting below
    ''' runs only when the hook returns something other than True.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Formatted As String
        Get
            Dim strReturnValue As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_VATRate", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' "{0}" applies no number format, so a rate of 20 renders as "20" and 17.5 as "17.5",
            ' using the current culture's decimal separator. No percent sign is added.
            Return String.Format("{0}", Me.Term6InvoiceLineID_VATRate)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_VATRate_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_VATRate", strReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The comparison with 0.0F is exact. Any non-zero rate, even 0.01, keeps
                        ' the field visible in View mode.
                        If Me.Term6InvoiceLineID_VATRate = 0.0F Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Cost
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term6InvoiceLineID_Cost As Decimal
        Get
            ' In design mode the getter returns 1.0, so both the currency formatting and the Auto
            ' visibility check get a non-zero amount.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' For a Decimal, Nothing converts to 0. With no lookup the Cost is therefore 0,
                ' and in View mode the Auto rule hides it.
                Return Nothing
            Else
                Return varVal.Cost
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Cost_Formatted As String
        Get
            Dim strReturnValue As String = ""
            ' Only an explicit True from the hook replaces the currency text. False, and any other
            ' outcome, fall through to String.Format.
            If UserGetFormattedValue("Term6InvoiceLineID_Cost", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' "{0:c}" formats the amount as currency under the current culture. Under a culture
            ' that uses US dollars, 12.5 becomes "$12.50".
            Return String.Format("{0:c}", Me.Term6InvoiceLineID_Cost)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Cost_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Cost", strReturnValue) = False Then
                ' When no user label is supplied, the key and the display text are both "Cost".
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a Cost of 0.00 returns False here, while 0.01 falls through
                        ' to True. In any non-View mode this comparison is never evaluated.
                        If Me.Term6InvoiceLineID_Cost = 0.00 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Subsidy
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term6InvoiceLineID_Subsidy As Guid?
        Get
            ' Subsidy is a nullable Guid, so the design-mode value is an actual Guid that the Is
            ' Nothing test below treats as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' With Guid? this Nothing means no value at all, unlike the non-nullable VATCode
                ' getter. Subsidy_Visible relies on that distinction.
                Return Nothing
            Else
                Return varVal.Subsidy
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Subsidy_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Subsidy", strReturnValue) = False Then
                ' The key and the display text match here because the column name needs no
                ' spacing.
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing is True only when the nullable holds no value. Any Guid that
                        ' comes back from the lookup, whatever its value, keeps the field visible
                        ' in View mode.
                        If Me.Term6InvoiceLineID_Subsidy Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - SubsidyAmt
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' In design mode the getter returns 1.0, like the other Decimal columns, so the field
            ' is visible and formatted in design mode.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' A missing lookup yields 0, which formats as a zero currency amount and is hidden
                ' in View mode.
                Return Nothing
            Else
                Return varVal.SubsidyAmt
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim strReturnValue As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_SubsidyAmt", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' This uses the same currency format as Cost. A negative amount such as -5 is rendered
            ' with the current culture's negative currency pattern.
            Return String.Format("{0:c}", Me.Term6InvoiceLineID_SubsidyAmt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SubsidyAmt", strReturnValue) = False Then
                ' The key stays "SubsidyAmt", while the text passed with it is spaced as "Subsidy
                ' Amt".
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A SubsidyAmt of exactly 0 hides the field in View mode. Any non-zero
                        ' amount, positive or negative, shows it.
                        If Me.Term6InvoiceLineID_SubsidyAmt = 0.00 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - SubsidyTransLineID
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' In design mode the getter returns the same fixed Guid literal as the other Guid
            ' columns, and the lookup is not read.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' No lookup gives a Guid? without a value, which SubsidyTransLineID_Visible reads
                ' as empty.
                Return Nothing
            Else
                Return varVal.SubsidyTransLineID
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SubsidyTransLineID", strReturnValue) = False Then
                ' The key "SubsidyTransLineID" is paired with the spaced text "Subsidy Trans Line
                ' ID".
                Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when the nullable Guid holds no value,
                        ' including the case where the lookup itself is missing.
                        If Me.Term6InvoiceLineID_SubsidyTransLineID Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Bursary1
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1 As Guid?
        Get
            ' Bursary1 follows the nullable Guid pattern of Subsidy. The design-mode value skips
            ' the lookup entirely.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' A missing lookup and a line with no Bursary1 both produce a Guid? without a
                ' value.
                Return Nothing
            Else
                Return varVal.Bursary1
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary1", strReturnValue) = False Then
                ' The key "Bursary1" is paired with the text "Bursary 1".
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode only when no Bursary1 Guid is held.
                        If Me.Term6InvoiceLineID_Bursary1 Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Bursary2
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2 As Guid?
        Get
            ' Bursary2 mirrors Bursary1 and reads the same lookup object on each call.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                Return Nothing
            Else
                ' The value is passed through as the lookup returns it, with no conversion.
                Return varVal.Bursary2
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary2", strReturnValue) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is shown in View mode whenever a Guid is present, whatever
                        ' value it has.
                        If Me.Term6InvoiceLineID_Bursary2 Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Bursary1Amt
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' In design mode Bursary1Amt is 1.0, so its formatted and visible properties have a
            ' non-zero amount to show.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' A missing lookup makes this amount 0, so Bursary1Amt_Visible hides it in View
                ' mode.
                Return Nothing
            Else
                Return varVal.Bursary1Amt
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim strReturnValue As String = ""
            ' A True from the hook returns the hook's string directly, and String.Format is never
            ' called.
            If UserGetFormattedValue("Term6InvoiceLineID_Bursary1Amt", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' Under a culture that uses US dollars, a Bursary1Amt of 250 is shown as "$250.00".
            Return String.Format("{0:c}", Me.Term6InvoiceLineID_Bursary1Amt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary1Amt", strReturnValue) = False Then
                ' The key "Bursary1Amt" is paired with the literal "Bursary 1Amt", which is used
                ' as written.
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an amount of 0.00 hides the field and 0.01 shows it.
                        ' Decimal equality is exact, so no rounding is applied before the test.
                        If Me.Term6InvoiceLineID_Bursary1Amt = 0.00 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Bursary2Amt
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' In design mode Bursary2Amt is 1.0, matching Bursary1Amt.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' With no lookup, the amount is 0.
                Return Nothing
            Else
                Return varVal.Bursary2Amt
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim strReturnValue As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_Bursary2Amt", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' This column is formatted as currency like the other amount columns, so its output
            ' depends on the current culture.
            Return String.Format("{0:c}", Me.Term6InvoiceLineID_Bursary2Amt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Bursary2Amt", strReturnValue) = False Then
                ' The key "Bursary2Amt" is paired with the literal "Bursary 2Amt".
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Bursary2Amt of 0 hides the field in View mode. Any other value, or any
                        ' non-View mode, shows it.
                        If Me.Term6InvoiceLineID_Bursary2Amt = 0.00 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - Remission
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term6InvoiceLineID_Remission As Guid?
        Get
            ' In design mode Remission returns the fixed Guid literal without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' A missing lookup gives a Guid? with no value, so Remission_Visible hides the
                ' field in View mode.
                Return Nothing
            Else
                Return varVal.Remission
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Remission_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Remission", strReturnValue) = False Then
                ' The key and the display text are both "Remission".
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The presence test is on the nullable only. A line that has a Remission
                        ' Guid but a zero RemissionAmt still shows this field, while RemissionAmt
                        ' itself is hidden.
                        If Me.Term6InvoiceLineID_Remission Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - RemissionAmt
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt As Decimal
        Get
            ' In design mode RemissionAmt returns 1.0.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' Nothing becomes 0 for this Decimal, so a missing lookup reads as no remission
                ' amount.
                Return Nothing
            Else
                Return varVal.RemissionAmt
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim strReturnValue As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_RemissionAmt", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' Under a culture that uses US dollars, a RemissionAmt of 40.5 is shown as "$40.50".
            Return String.Format("{0:c}", Me.Term6InvoiceLineID_RemissionAmt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_RemissionAmt", strReturnValue) = False Then
                ' The key "RemissionAmt" is paired with the spaced text "Remission Amt".
                Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden only when the amount equals 0. In
                        ' non-View modes it is always visible unless the hook says Hide.
                        If Me.Term6InvoiceLineID_RemissionAmt = 0.00 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - DiscountCodeID
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' In design mode DiscountCodeID returns the fixed Guid literal.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' A missing lookup yields a Guid? without a value, which DiscountCodeID_Visible
                ' treats as empty.
                Return Nothing
            Else
                Return varVal.DiscountCodeID
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeID", strReturnValue) = False Then
                ' The key "DiscountCodeID" is paired with the text "Discount Code ID".
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode when no discount code Guid is held. It
                        ' is shown when any Guid is present.
                        If Me.Term6InvoiceLineID_DiscountCodeID Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - DiscountCodeAmt
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' In design mode DiscountCodeAmt returns 1.0.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' With no lookup, the discount amount is 0.
                Return Nothing
            Else
                Return varVal.DiscountCodeAmt
            End If

        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim strReturnValue As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_DiscountCodeAmt", strReturnValue) = True Then
                Return strReturnValue
            End If
            ' This column is formatted as currency under the current culture, the same as the
            ' other amount columns.
            Return String.Format("{0:c}", Me.Term6InvoiceLineID_DiscountCodeAmt)
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeAmt", strReturnValue) = False Then
                ' The key "DiscountCodeAmt" is paired with the text "Discount Code Amt".
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A DiscountCodeAmt of 0 hides the field in View mode. In View mode,
                        ' whether the amount and the code ID are shown is decided independently.
                        If Me.Term6InvoiceLineID_DiscountCodeAmt = 0.00 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    '--- End Field Term6InvoiceLineID

    '+++ Start Field Term6InvoiceLineID - DiscountDsc
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc As String
        Get
            ' In design mode the getter returns a readable sample string instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"

            Dim varVal As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If varVal Is Nothing Then
                ' For a String, Nothing is a null reference rather than text. Bindings to this
                ' property receive null when the lookup is missing.
                Return Nothing
            Else
                ' The description is returned as stored on the lookup. Its MaxLength of 255
                ' appears only as an argument to the VSEditor attribute and is not checked in this
                ' getter.
                Return varVal.DiscountDsc
            End If

        End Get
    End Property

    ''' <summary>
    ''' The label is resolved the same way as for the other columns, but the display text differs
    ''' from the key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_DiscountDsc", strReturnValue) = False Then
                ' The key "DiscountDsc" is paired with the shorter text "Discount".
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Else
                Return strReturnValue
            End If
        End Get
    End Property

    '--- End Field Term6InvoiceLineID

#End Region

End Class
