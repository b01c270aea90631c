' Exposes read-only, bindable fields of the first term's invoice line on a hire record, each
' pulled from the lookup object returned by Term1InvoiceLineID_DLInvoiceLineLK. Most fields come
' as a group of getters: the value, a label, a visibility flag, and for amounts and codes a
' display string. A value getter returns a fixed literal in design mode. Otherwise it returns
' Nothing when the lookup is absent, which is zero for Decimal and Single, and the lookup's field
' when it is present. Label, formatted and visibility getters each ask an override hook first
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in
' rules. Visibility and formatting read the value getter again, so every result is recomputed from
' the current lookup on each call and no state is stored here.
Option Strict On
Option Explicit On
Option Infer On

Imports System
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


#Region "HS Bursary"


#Region "Term1"
#Region "Term1InvoiceLineID_SubsidyAmt"
    ''' <summary>
    ''' Label resolution runs in two steps. An override from UserGetLabelDsc wins, and only when
    ''' that call returns False is XperiosLanguage.GetLanguageString asked with the key "SubsidyAmt"
    ''' and the English default "Subsidy Amt". Every _Label getter below repeats this pattern with
    ''' its own key and default.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            ' _label starts as an empty string so the variable is defined before it is passed to
            ' UserGetLabelDsc; whatever it holds after a successful call is what gets returned.
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", _label) Then
                _label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Visibility mapping shared by the _Visible getters: Hidden gives False and Visible gives
    ''' True. Row makes the answer depend on the field's own value, but only while ViewMode is View.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    ' Under a Row setting in View mode, an amount that compares equal to zero is
                    ' hidden. In any other ViewMode the field is shown whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum member other than the three handled above lands here and
                ' hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#End Region


    ''' <summary>
    ''' VSEditor carries the table name tblDLInvoiceLine and the column name SubsidyTransLineID. The
    ''' getter itself only reads the lookup and never writes to it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As System.Nullable(Of System.Guid)
        Get
            ' The design-mode test comes first, so in a designer the lookup property is never
            ' evaluated and a fixed Guid literal is returned instead.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local, so the null test and the field read use
                ' the same instance. Each call of this property reads the lookup again.
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    ' Returning Nothing yields a Nullable(Of Guid) with no value, which the
                    ' matching _Visible getter treats as empty under a Row setting in View mode.
                    Return Nothing
                Else
                    Return _lk.SubsidyTransLineID
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", _label) Then
                _label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing on a Nullable(Of Guid) is True whenever HasValue is False.
                        ' That covers both an absent lookup and a lookup whose field carries no
                        ' value.
                        If Term1InvoiceLineID_SubsidyTransLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 is exposed as a nullable Guid, while the Bursary1Amt decimal below is a separate
    ''' property read independently from the same lookup. Nothing here ties one to the other, so an
    ''' amount can be non-zero while the Guid is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.Bursary1
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1", _label) Then
                _label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under a Row setting in View mode, only a Guid with no value hides the
                        ' field; any Guid value at all shows it.
                        If Term1InvoiceLineID_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.Bursary2
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2", _label) Then
                _label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount getters follow the same path as the Guid ones, but the design-mode literal is 1
    ''' rather than a Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    ' Returning Nothing from a Decimal property converts to 0D. A missing lookup
                    ' and a stored zero therefore look the same to callers, and both hide the
                    ' field under Row visibility in View mode.
                    Return Nothing
                Else
                    Return _lk.Bursary1Amt
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text comes first from UserGetFormattedValue. Failing that, "{0:c}" formats the
    ''' amount as currency in the current culture: under en-US, 1250.5 becomes "$1,250.50", and a
    ''' missing lookup shows as "$0.00".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", _formatted) Then
                ' Me.Term1InvoiceLineID_Bursary1Amt runs the value getter again, so the lookup is
                ' read a second time rather than reusing an earlier result.
                _formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary1Amt)
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", _label) Then
                ' The key passed to the language lookup is "Bursary1Amt"; the text "Bursary 1Amt"
                ' is used only as the default the call is given.
                _label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example in View mode with a Row setting: a lookup amount of 0 hides the
                        ' field, 0.01 shows it, and an absent lookup also hides it, because
                        ' Nothing became 0.
                        If Term1InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount, resolved exactly like Bursary1Amt: 1 in design mode, 0 with no
    ''' lookup, otherwise the lookup's Bursary2Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.Bursary2Amt
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same currency formatting as the other amounts; under en-US a Bursary2Amt of 300 shows as
    ''' "$300.00" unless UserGetFormattedValue supplies text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", _formatted) Then
                _formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary2Amt)
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", _label) Then
                _label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The override key "Term1InvoiceLineID_Bursary2Amt" is separate from Bursary1Amt's, so the two
    ''' amounts can be hidden or shown independently.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Remission is read as a nullable Guid through the same design-mode, null-lookup and
    ''' field-read path as Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.Remission
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Remission", _label) Then
                _label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under a Row setting in View mode, the remission is hidden only when the
                        ' Guid has no value.
                        If Term1InvoiceLineID_Remission Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' RemissionAmt is an independent Decimal read from the same lookup; Nothing again becomes 0
    ''' when no lookup exists.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.RemissionAmt
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Currency fallback as above, e.g. a RemissionAmt of 45.5 shows as "$45.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", _formatted) Then
                _formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_RemissionAmt)
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", _label) Then
                _label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero remission amount, including the 0 produced by an absent lookup,
                        ' hides the field in View mode under Row visibility.
                        If Term1InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeID is a nullable Guid resolved by the same lookup path; without a lookup it
    ''' returns a Nullable with no value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.DiscountCodeID
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", _label) Then
                _label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under a Row setting in View mode, the discount code is hidden only when
                        ' the Guid has no value.
                        If Term1InvoiceLineID_DiscountCodeID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeAmt is a Decimal read independently of DiscountCodeID, so a code can be present
    ''' with a zero amount and the two fields can differ in visibility.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.DiscountCodeAmt
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Currency fallback, e.g. a DiscountCodeAmt of 10 shows as "$10.00" under en-US.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", _formatted) Then
                _formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_DiscountCodeAmt)
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", _label) Then
                _label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero DiscountCodeAmt hides this field under Row visibility in View
                        ' mode, even when DiscountCodeID holds a value.
                        If Term1InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DiscountDsc is a string, and the attribute carries a MaxLength of 255. In design mode it
    ''' returns a literal description; without a lookup it returns Nothing rather than an empty
    ''' string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.DiscountDsc
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", _label) Then
                ' The label key is "DiscountDsc" with the default text "Discount", so the default
                ' label differs from the property name.
                _label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_DiscountDsc")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing and "" as equal. The field is therefore
                        ' hidden in View mode both when the lookup is absent and when the
                        ' description is empty, and the comparison raises no exception on Nothing.
                        If Term1InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SiblingDiscountType holds a one-character code, with a MaxLength of 1 on the attribute; "P"
    ''' is returned in design mode, so the formatted getter shows "Percentage" there.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.SiblingDiscountType
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text maps the code to a word: "P" gives "Percentage" and "V" gives "Value". Any
    ''' other code gives "", and so does Nothing. Under VB's default binary comparison, lowercase
    ''' "p" also gives "". A successful UserGetFormattedValue call bypasses this mapping entirely.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", _formatted) Then
                ' The explicit Nothing test returns "" directly. Letting Nothing reach Select Case
                ' would also end in Case Else, so both routes give the same text.
                If Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                    _formatted = ""
                Else
                    ' This reads the value getter a second time, so the lookup is consulted again
                    ' between the Nothing test and the Select Case.
                    Select Case Me.Term1InvoiceLineID_SiblingDiscountType
                        Case "P" : _formatted = "Percentage"
                        Case "V" : _formatted = "Value"
                        Case Else : _formatted = ""
                    End Select
                End If
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", _label) Then
                _label = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" here, so an absent lookup or an
                        ' empty code hides the field in View mode under Row visibility.
                        If Term1InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Percentage" choice of the sibling discount type has its own override
    ''' key. Unlike the field getters, Row returns True regardless of ViewMode or the current code,
    ''' so only Hidden or an unhandled setting hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "Value" choice behaves the same way: Row always shows it, and Hidden or
    ''' any unhandled setting hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SiblingDiscountValue is a Single, not a Decimal. It is 1 in design mode, and Nothing
    ''' converts to 0 when there is no lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.SiblingDiscountValue
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The fallback "{0}" uses general formatting with no currency symbol. For example, 12.5 shows
    ''' as "12.5" in a culture whose decimal separator is ".", and a missing lookup shows "0".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", _formatted) Then
                _formatted = String.Format("{0}", Me.Term1InvoiceLineID_SiblingDiscountValue)
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", _label) Then
                _label = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The Single value is compared with zero. Exactly 0 hides the field in
                        ' View mode under Row visibility, while any non-zero value such as 0.001
                        ' shows it.
                        If Term1InvoiceLineID_SiblingDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SiblingDiscount is a separate Decimal amount, distinct from the Single SiblingDiscountValue
    ''' above. It is formatted as currency, whereas the value is shown as a plain number.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.SiblingDiscount
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", _formatted) Then
                ' Currency fallback, e.g. a SiblingDiscount of 7.25 shows as "$7.25" under en-US.
                _formatted = String.Format("{0:c}", Me.Term1InvoiceLineID_SiblingDiscount)
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", _label) Then
                _label = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Dim _visibility = UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
            Select Case _visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Row
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero SiblingDiscount, including one from a missing lookup, hides the
                        ' field in View mode when the setting is Row.
                        If Term1InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MultiDiscountType is a string read from the lookup the same way as SiblingDiscountType. It
    ''' returns a design-mode literal in a designer and Nothing when the lookup is absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                Dim _lk = Me.Term1InvoiceLineID_DLInvoiceLineLK
                If _lk Is Nothing Then
                    Return Nothing
                Else
                    Return _lk.MultiDiscountType
                End If
            End If

        End Get
    End Property


#End Region

End Class
