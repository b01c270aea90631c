' Exposes columns of the invoice line held in Term1InvoiceLineID_DLInvoiceLineLK as read-only
' properties of this partial GroupMemberViewModel, so a view can bind to them. Each column gets a
' value property, and most also get a _Label property, a _Visible property and, for numeric
' amounts, a _Formatted property. The extra properties look up the value property by its NameOf
' string and ask the User* hooks first. They fall back to fixed rules only when a hook reports
' False. In design mode the value getters never touch the lookup and return placeholders instead,
' so the visibility rules work on those placeholders.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Property Access"

#Region "Term1InvoiceLineID fields"

#Region "Table Columns"

#Region "TransLineNo"

    ''' <summary>
    ''' VSEditor ties this property to column TransLineNo of table tblDLInvoiceLine. The getter is
    ''' read-only because the value always comes from the looked-up invoice line, never from this
    ''' view model.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Integer
        Get
            ' The design-mode test comes first, so a designer surface never reaches the lookup.
            ' The placeholder 1 is non-zero, so the VisibleIfHidden rule below keeps the field
            ' shown in design mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The ?. operator stops a missing lookup row from being dereferenced. The result
                ' is whatever the null-conditional yields, converted to this property's Integer
                ' type.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.TransLineNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption in two steps: a user hook keyed by the value property's name, then a
    ''' language-table lookup.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
        Get
            ' dsc starts empty, and the label returned on the hook path is dsc as it stands after
            ' the call.
            Dim dsc As String = ""
            ' The hook wins whenever it reports True, even if it leaves dsc empty. In that case
            ' the caption is blank and the language table is not consulted.
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_TransLineNo), dsc) = False Then
                ' The first argument is the language key and the second is the text used when the
                ' key has no entry.
                Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Combines the user visibility hook with the current ViewMode. The hook's answer decides the
    ''' case, and only VisibleIfHidden looks at the field's own value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            ' NameOf passes the literal property name to the hook. Renaming the property changes
            ' the key that any hook configuration must match.
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_TransLineNo))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' VisibleIfHidden hides an unpopulated field only while editing. For example, with
                ' ViewMode Edit and TransLineNo 0 the result is False. With TransLineNo 3, or in
                ' any non-Edit mode, the result is True.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' Any ViewMode other than Edit skips the populated test and falls through to
                    ' Return True.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_TransLineNo = 0 Then Return False
                    End If
                    Return True
                ' A hook result outside the three handled values hides the field, so a new enum
                ' member stays invisible until a case is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VATCode"

    ''' <summary>
    ''' VATCode is a non-nullable Guid, so no Nothing test is possible. In design mode it returns a
    ''' Guid parsed from a constant string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional result is converted to Guid here, the same way TransLineNo
                ' converts its result to Integer.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.VATCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default caption for this field matches the key text exactly, with no added spacing.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_VATCode), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same case structure as the other _Visible properties. Because VATCode has no Nothing-able
    ''' value, the Edit branch below performs no test.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_VATCode))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' The Edit branch is empty, so VisibleIfHidden returns True for VATCode in
                    ' every ViewMode.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VATRate"

    ''' <summary>
    ''' VATRate is a Single. The design-mode value 1 keeps it non-zero for the visibility rule.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term1InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.VATRate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the hook first say over the display text and falls back to a plain culture-formatted
    ''' number.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim _value As String = ""
            ' The fallback pattern "{0}" applies no currency or fixed decimals, so a rate of 17.5
            ' shows as "17.5" and 20 shows as "20". Output depends on the current culture's
            ' decimal separator. The hook's text in _value is returned only when the hook reports
            ' True.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_VATRate), _value) = False Then Return String.Format("{0}", Term1InvoiceLineID_VATRate)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_VATRate), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_VATRate))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' In Edit mode a rate of exactly 0 hides the field. A zero rate therefore
                    ' cannot be distinguished from a missing line while editing.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_VATRate = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Cost"

    ''' <summary>
    ''' Cost is a Decimal amount. In design mode the placeholder 1 keeps the field visible and gives
    ''' the currency formatter a sample value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Cost
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim _value As String = ""
            ' The fallback "{0:c}" uses the current culture's currency format. For example, 12.5
            ' under en-GB formats as "£12.50", and under en-US as "$12.50".
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_Cost), _value) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_Cost)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Cost), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Cost follows the shared pattern. The populated test compares the Decimal
    ''' against 0.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Cost))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' While editing, a Cost of 0 hides the field even if the lookup row exists.
                    ' That is because the test checks the value, not whether the row exists.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Cost = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Subsidy"

    ''' <summary>
    ''' Subsidy is a nullable Guid. It is Nothing when the lookup row is missing or when the row's
    ''' Subsidy is Nothing, and both cases count as unpopulated below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional on a Guid? member yields Nothing directly when the lookup
                ' is absent, so no conversion to a non-nullable type happens here.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Subsidy), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Subsidy))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' For nullable Guid fields the populated test is Is Nothing rather than a zero
                    ' comparison. Any non-Nothing Guid, including the design-mode placeholder,
                    ' counts as populated.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Subsidy Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SubsidyAmt"

    ''' <summary>
    ''' SubsidyAmt is the Decimal amount that pairs with the Subsidy Guid. The two are read and
    ''' tested independently, so one can be shown while the other is hidden.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim _value As String = ""
            ' Same fallback as Cost: a SubsidyAmt of 5 under en-GB becomes "£5.00" unless the hook
            ' supplies its own text.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_SubsidyAmt), _value) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_SubsidyAmt)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_SubsidyAmt), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            ' The hook is keyed by "Term1InvoiceLineID_SubsidyAmt", separately from the Subsidy
            ' key, so each can be configured on its own.
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_SubsidyAmt))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_SubsidyAmt = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "SubsidyTransLineID"

    ''' <summary>
    ''' SubsidyTransLineID is a nullable Guid read straight from the lookup row. Nothing here
    ''' validates it against any other line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_SubsidyTransLineID), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_SubsidyTransLineID))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' A missing lookup row and a Nothing column look the same to this test: both
                    ' hide the field in Edit mode.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_SubsidyTransLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary1"

    ''' <summary>
    ''' Bursary1 and Bursary2 are separate nullable Guid columns. Each has its own label and
    ''' visibility keys, so hooks can treat them differently.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Bursary1), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Bursary1))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' Only Edit mode checks whether Bursary1 is Nothing. In other modes
                    ' VisibleIfHidden shows the field even when it is empty.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Bursary1 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary2"

    ''' <summary>
    ''' Mirrors Bursary1 but reads the Bursary2 column of the same lookup row.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Bursary2), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Bursary2))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' Same Edit-mode Nothing test as Bursary1, keyed separately by property name.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Bursary2 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary1Amt"

    ''' <summary>
    ''' Bursary1Amt is the Decimal amount that pairs with Bursary1. Its zero test is independent of
    ''' whether Bursary1 itself is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim _value As String = ""
            ' Falls back to currency format: 0 formats as the culture's zero amount, such as
            ' "£0.00" under en-GB. Visibility still treats 0 as unpopulated in Edit mode.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_Bursary1Amt), _value) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_Bursary1Amt)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Bursary1Amt), dsc) = False Then
                ' The language key is the column name, and the second argument is the caption used
                ' when the key has no entry.
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Bursary1Amt))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Bursary1Amt = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Bursary2Amt"

    ''' <summary>
    ''' Bursary2Amt pairs with Bursary2 in the same way that Bursary1Amt pairs with Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim _value As String = ""
            ' Hook first, then "{0:c}". A negative amount such as -3 follows the culture's
            ' negative currency pattern, for example "-£3.00" under en-GB.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_Bursary2Amt), _value) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_Bursary2Amt)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Bursary2Amt), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Bursary2Amt))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' In Edit mode a zero Bursary2Amt hides the field whether or not Bursary2 is
                    ' set.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Bursary2Amt = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Remission"

    ''' <summary>
    ''' Remission is a nullable Guid read from the lookup row. Its amount is held separately in
    ''' RemissionAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Remission
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_Remission), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_Remission))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' A Remission of Nothing hides the field only while editing. Outside Edit mode
                    ' VisibleIfHidden still returns True.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_Remission Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "RemissionAmt"

    ''' <summary>
    ''' RemissionAmt is a Decimal. The design-mode value 1 keeps it visible and gives formatting a
    ''' sample.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim _value As String = ""
            ' The fallback renders the amount as currency, so 7.5 shows as "£7.50" under en-GB
            ' unless the hook returns its own text.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_RemissionAmt), _value) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_RemissionAmt)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_RemissionAmt), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            ' The visibility hook is keyed by "Term1InvoiceLineID_RemissionAmt", distinct from the
            ' Remission key.
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_RemissionAmt))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_RemissionAmt = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID"

    ''' <summary>
    ''' DiscountCodeID is a nullable Guid read from the lookup row. It is Nothing when the row is
    ''' missing or the column is Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_DiscountCodeID), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_DiscountCodeID))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' While editing, a DiscountCodeID of Nothing hides the field. Any Guid value,
                    ' including the design-mode placeholder, keeps it shown.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_DiscountCodeID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeAmt"

    ''' <summary>
    ''' DiscountCodeAmt is the Decimal amount paired with DiscountCodeID. It is read and tested
    ''' independently of that ID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim _value As String = ""
            ' A hook returning True supplies the text. Otherwise the amount is currency-formatted
            ' under the current culture.
            If UserGetFormattedValue(NameOf(Term1InvoiceLineID_DiscountCodeAmt), _value) = False Then Return String.Format("{0:c}", Term1InvoiceLineID_DiscountCodeAmt)
            Return _value
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Term1InvoiceLineID_DiscountCodeAmt), dsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1InvoiceLineID_DiscountCodeAmt))
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHidden
                    ' A zero DiscountCodeAmt hides the field in Edit mode even when a
                    ' DiscountCodeID is present.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        'hide it if it is not populated
                        If Term1InvoiceLineID_DiscountCodeAmt = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountDsc"

    ''' <summary>
    ''' MaxLength 255 on VSEditor records the column's length for the editor. This property is
    ''' read-only and has no label, visibility or formatted companion.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed placeholder string stands in for the description so the
                ' layout has text to show.
                Return "(DiscountDsc Value)"
            Else
                ' A missing lookup row yields Nothing from the null-conditional. Bindings must
                ' therefore accept a null string here, not only empty text.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

End Class
