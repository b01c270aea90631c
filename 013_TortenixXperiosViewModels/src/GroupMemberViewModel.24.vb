' Exposes one group member's term-five invoice line as read-only properties, each a field of the
' row returned by Term5InvoiceLineID_DLInvoiceLineLK. Every value getter returns a fixed value in
' designer mode. Otherwise it returns Nothing when the lookup is absent, which becomes 0 for
' Decimal and null for Guid? and String. Each value has _Label and _Visible companions, and each
' Decimal value except VATRate also has a _Formatted companion; these first ask a user hook, keyed
' by the property's own name, and fall back to built-in formatting, a language-string lookup or a
' value test only when the hook gives no answer. No field is stored here, so every getter
' recomputes from the lookup each time it is read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Controls
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "Term5InvoiceLineID_VATRate"
    ''' <summary>
    ''' Binds the property to the VATRate column of tblDLInvoiceLine. The value comes from the
    ''' looked-up invoice line rather than this view model's own record, so there is no setter, and
    ''' it changes only when the lookup property returns a different row.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term5InvoiceLineID_VATRate As Decimal
        Get
            ' In the designer, the Decimal fields return 1. Because that is nonzero, the matching
            ' _Visible property shows the field outside Search whenever the hook answers
            ' Notspecified.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Reading the lookup once into a local means the null test and the member read act on
            ' the same object instead of evaluating the lookup property twice.
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            ' Returning Nothing from a Decimal property yields 0 in Visual Basic. A missing
            ' invoice line therefore reads the same as a stored rate of zero, and the visibility
            ' rule below cannot tell the two apart.
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.VATRate

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Formatted As String
        Get
            Dim FC As String = ""
            ' The rate uses plain {0} with no currency symbol, unlike the money fields. Decimal
            ' keeps its stored scale, so 20.00 formats as "20.00" and 0.2 as "0.2"; a missing line
            ' formats as "0".
            If Not UserGetFormattedValue("Term5InvoiceLineID_VATRate", FC) Then FC = String.Format("{0}", Term5InvoiceLineID_VATRate)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Label As String
        Get
            Dim FL As String = ""
            ' The literal is the property's own name and is the key the hook receives, so renaming
            ' the property without changing the literal leaves the hook answering for the old
            ' name. With no hook answer, the label comes from XperiosLanguage under the column
            ' key.
            If Not UserGetLabelDsc("Term5InvoiceLineID_VATRate", FL) Then FL = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Visible As Boolean
        Get
            ' Visibility is decided in three tiers. An explicit Hide or Show from the hook wins
            ' outright; otherwise Search mode shows the field regardless of its value; otherwise
            ' the field shows only when it holds a value.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Example: with no invoice line the getter gives 0, so outside Search the
                        ' rate is hidden; a rate of 5 shows.
                        If Term5InvoiceLineID_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            ' Reached only when the hook returns a value other than the three cases handled above,
            ' and that result hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Cost"
    ''' <summary>
    ''' Cost of the looked-up invoice line. Like every Decimal field in this file, it reads 0 when
    ''' no line is found, because Nothing converts to the type's default.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term5InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Cost

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Cost_Formatted As String
        Get
            Dim FC As String = ""
            ' {0:c} formats with the current culture's currency, so 12.5 under en-GB gives £12.50.
            ' A missing line shows £0.00 rather than a blank, because the getter has already
            ' turned it into 0.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Cost", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_Cost)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Cost_Label As String
        Get
            Dim FL As String = ""
            ' Only the fallback key and text differ from region to region; the hook call, keyed by
            ' property name, always comes first.
            If Not UserGetLabelDsc("Term5InvoiceLineID_Cost", FL) Then FL = XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' A cost of exactly 0, whether stored or from a missing line, hides the
                        ' field outside Search. A negative cost still shows, because the test is
                        ' equality with zero rather than greater-than.
                        If Term5InvoiceLineID_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Subsidy"
    ''' <summary>
    ''' For this Guid? field, Nothing is a real null rather than a default value. That is why its
    ''' visibility test uses Is Nothing instead of a comparison with 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer mode returns a parsed, non-null Guid, so the field counts as set and
                ' shows outside Search when the hook answers Notspecified.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Subsidy

        End Get
    End Property
    ''' <summary>
    ''' Guid fields here pair the value only with a label and a visibility flag; no formatted string
    ''' is built for them.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Subsidy", FL) Then FL = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Only null hides the field here; any Guid value shows, whatever it holds.
                        If Term5InvoiceLineID_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_SubsidyAmt"
    ''' <summary>
    ''' Read independently of Subsidy, so this amount can be visible while the Subsidy Guid is
    ''' hidden, or the other way round.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.SubsidyAmt

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim FC As String = ""
            ' Example: 7.5 gives £7.50 under en-GB. The culture changes the symbol and separators
            ' but not the value.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SubsidyAmt", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_SubsidyAmt)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim FL As String = ""
            ' The fallback passes the column key and a spaced form of it as the second argument.
            ' When the hook supplies a label, neither is used.
            If Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyAmt", FL) Then FL = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' An amount of 0 hides the field outside Search, just as a missing invoice
                        ' line does.
                        If Term5InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_SubsidyTransLineID"
    ''' <summary>
    ''' Guid reference held on the invoice line; it is handled exactly like Subsidy, but under its
    ''' own hook key.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.SubsidyTransLineID

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim FL As String = ""
            ' As in every _Label getter, FL starts as an empty string and is returned as whatever
            ' the hook left in it when the hook reports success.
            If Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyTransLineID", FL) Then FL = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Null, whether it comes from the lookup or from a missing line, hides the
                        ' field outside Search.
                        If Term5InvoiceLineID_SubsidyTransLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Bursary1"
    ''' <summary>
    ''' Bursary1 and Bursary2 are separate Guid columns with identical handling. Each has its own
    ''' hook key, so one can be forced visible while the other follows the null rule.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Bursary1

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1", FL) Then FL = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' When the invoice line is missing, the getter returns null and the field
                        ' hides here outside Search.
                        If Term5InvoiceLineID_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Bursary2"
    ''' <summary>
    ''' Same pattern as Bursary1, reading the Bursary2 column of the same looked-up line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Bursary2

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2", FL) Then FL = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' The getter is evaluated again here, so the result reflects the lookup at
                        ' the moment visibility is asked, not when the value was last displayed.
                        If Term5InvoiceLineID_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Bursary1Amt"
    ''' <summary>
    ''' Amount paired with Bursary1; it is read and shown independently of whether the Bursary1 Guid
    ''' is set.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Bursary1Amt

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim FC As String = ""
            ' A negative amount formats with the culture's negative currency pattern, so -3 under
            ' en-GB gives -£3.00.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary1Amt", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_Bursary1Amt)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1Amt", FL) Then FL = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' The check is equality with zero, so negative amounts such as -3 remain
                        ' visible outside Search.
                        If Term5InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Bursary2Amt"
    ''' <summary>
    ''' Amount paired with Bursary2, with the same design-mode value of 1 and the same 0-on-missing
    ''' rule.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Bursary2Amt

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim FC As String = ""
            ' With no hook answer, the result always carries a currency symbol, even for 0 from a
            ' missing line.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary2Amt", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_Bursary2Amt)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2Amt", FL) Then FL = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Outside Search, a value of 0 from a missing line and a stored 0 both
                        ' hide the field.
                        If Term5InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Remission"
    ''' <summary>
    ''' Guid reference for the remission on the invoice line; its nullability drives its visibility.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term5InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Remission

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Remission_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Remission", FL) Then FL = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Only null hides the field outside Search; designer mode returns a
                        ' non-null Guid and so shows it.
                        If Term5InvoiceLineID_Remission Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_RemissionAmt"
    ''' <summary>
    ''' Amount paired with Remission, read from the same lookup object on each access.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.RemissionAmt

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim FC As String = ""
            ' Example: 100 under en-GB gives £100.00. A hook that returns True replaces this
            ' string entirely.
            If Not UserGetFormattedValue("Term5InvoiceLineID_RemissionAmt", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_RemissionAmt)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_RemissionAmt", FL) Then FL = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Because the getter turns a missing line into 0, the field stays hidden
                        ' outside Search until a line with a nonzero amount is present.
                        If Term5InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DiscountCodeID"
    ''' <summary>
    ''' Guid of the discount code applied to the line; it sits alongside DiscountCodeAmt and
    ''' DiscountDsc but is read independently of them.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.DiscountCodeID

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeID", FL) Then FL = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Null hides the field outside Search; Search mode always shows it unless
                        ' the hook says Hide.
                        If Term5InvoiceLineID_DiscountCodeID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DiscountCodeAmt"
    ''' <summary>
    ''' Amount for the discount code; it is 0 when no line is found.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.DiscountCodeAmt

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim FC As String = ""
            ' Formatted as currency, so 2.25 under en-GB gives £2.25.
            If Not UserGetFormattedValue("Term5InvoiceLineID_DiscountCodeAmt", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_DiscountCodeAmt)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeAmt", FL) Then FL = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' A zero amount hides the field outside Search, even when DiscountCodeID
                        ' is set.
                        If Term5InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_DiscountDsc"
    ''' <summary>
    ''' MaxLength:=255 on the attribute is the only extra editor setting in this file. The value is
    ''' passed through as the lookup holds it, without trimming or truncation.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer mode returns non-empty text, so the field shows there outside Search
                ' when the hook answers Notspecified.
                Return "(DiscountDsc Value)"
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            ' For a String property, Nothing stays a null reference rather than becoming an empty
            ' string.
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.DiscountDsc

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim FL As String = ""
            ' The fallback text "Discount" matches the fallback for the Discount field below. A
            ' form showing both fields needs a hook answer to give them different labels.
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountDsc", FL) Then FL = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' In Visual Basic, = treats a Nothing string as equal to "", so both a
                        ' missing line and a blank description hide the field. A string holding
                        ' only a space is not equal to "" and shows.
                        If Term5InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_SiblingDiscount"
    ''' <summary>
    ''' Sibling discount amount from the looked-up line; it has the same Decimal rules as Cost.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.SiblingDiscount

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim FC As String = ""
            ' Example: 4 under en-GB gives £4.00. A missing line gives £0.00.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_SiblingDiscount)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", FL) Then FL = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' A zero sibling discount hides the field outside Search.
                        If Term5InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_MultiDiscount"
    ''' <summary>
    ''' Multi discount amount from the looked-up line, handled like the other currency amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.MultiDiscount

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim FC As String = ""
            ' Formatted as currency when the hook gives no string, so 1.5 under en-GB gives £1.50.
            If Not UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_MultiDiscount)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim FL As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", FL) Then FL = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return FL
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = AppViewMode.Search Then
                        Return True
                    Else
                        ' Zero hides the field outside Search; any nonzero value, including a
                        ' negative one, shows.
                        If Term5InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Discount"
    ''' <summary>
    ''' Only a value, a formatted string and a label are defined for Discount; it follows the same
    ''' design-mode and 0-on-missing rules as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim LKobj As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
            If LKobj Is Nothing Then Return Nothing

            Return LKobj.Discount

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
        Get
            Dim FC As String = ""
            ' Example: 10 under en-GB gives £10.00. A missing line shows £0.00.
            If Not UserGetFormattedValue("Term5InvoiceLineID_Discount", FC) Then FC = String.Format("{0:c}", Term5InvoiceLineID_Discount)
            Return FC

        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
        Get
            Dim FL As String = ""
            ' The same fallback text, "Discount", is used here as for DiscountDsc above, so
            ' without a hook answer the two labels read alike.
            If Not UserGetLabelDsc("Term5InvoiceLineID_Discount", FL) Then FL = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return FL
        End Get
    End Property
#End Region

End Class
