Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Term6InvoiceLineID_Prototypes"


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Bursary1Amt"

    Public ReadOnly Property Term6InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get

            ' The override key is a string literal, so renaming the property does not change
            ' the name this setting is looked up by.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1Amt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In insert mode Bursary1Amt is hidden while it is zero. Outside insert
                    ' mode it always shows unless a user setting hides it.
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        If Term6InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else


                    ' Any other CheckVisibilityEnum value hides the field.
                    Return False
            End Select

        End Get

    End Property


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Bursary2Amt"

    ''' <summary>
    ''' ReadOnly property to gain access to the Bursary2Amt property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt As Decimal
        Get

            ' Design mode returns a fixed sample before the linked line is read, so the
            ' designer can render the field with no data loaded. The sample 1 formats as one
            ' currency unit.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The linked line is fetched again on every read, and the Formatted and Visible
            ' properties call this getter, so they fetch it again too.
            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Return Nothing converts to 0D here because the property is Decimal, so a missing
            ' linked invoice line reads as zero. It then formats as a zero currency amount and
            ' is hidden in insert mode by the visibility rule.
            If oItem Is Nothing Then Return Nothing
            Return oItem.Bursary2Amt

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Formatted As String
        Get

            Dim sCustom As String = ""
            ' A user override takes precedence. When the call returns True, sCustom is
            ' returned as given, even if empty, and the built-in format is used only when it
            ' returns False.
            If Not UserGetFormattedValue("Term6InvoiceLineID_Bursary2Amt", sCustom) Then
                ' "{0:c}" uses the current culture's currency symbol and decimals. For
                ' example, 12.5 shows as "£12.50" under en-GB and "$12.50" under en-US.
                Return String.Format("{0:c}", Term6InvoiceLineID_Bursary2Amt)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim sCustom As String = ""
            ' A user caption comes first. Otherwise the language lookup uses key
            ' "Bursary2Amt", with "Bursary 2 Amt" as the fallback text.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary2Amt", sCustom) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get

            ' A user setting wins: Hide and Show are final, and only Notspecified falls back
            ' to the data rule below.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2Amt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In insert mode the field stays hidden while it is zero, so a new record
                    ' shows only figures that are already filled in. In every other view mode
                    ' it is always shown, zero or not.
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        If Term6InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else


                    ' Any CheckVisibilityEnum value besides the three handled above hides the
                    ' field.
                    Return False
            End Select

        End Get

    End Property


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Remission"

    ''' <summary>
    ''' ReadOnly property to gain access to the Remission property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term6InvoiceLineID_Remission As System.Guid?
        Get

            ' Design mode returns a parsed fixed Guid, so the field counts as set and stays
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Guid? keeps Nothing as a real null, so a missing linked line and a line with no
            ' remission look the same to callers.
            If oItem Is Nothing Then Return Nothing
            Return oItem.Remission

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_Remission_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Remission", sCustom) Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Remission_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Remission")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' With no linked line or no remission the Guid? is Nothing and the
                        ' field is hidden in insert mode. Any Guid value counts as set.
                        If Term6InvoiceLineID_Remission Is Nothing Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_RemissionAmt"

    ''' <summary>
    ''' ReadOnly property to gain access to the RemissionAmt property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives a remission amount of 0, which hides the field in
            ' insert mode and shows a zero currency amount elsewhere.
            If oItem Is Nothing Then Return Nothing
            Return oItem.RemissionAmt

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_RemissionAmt", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_RemissionAmt)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_RemissionAmt", sCustom) Then
                Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_RemissionAmt_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_RemissionAmt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' In insert mode a zero remission amount hides the field, whether it
                        ' came from the record or from a missing linked line.
                        If Term6InvoiceLineID_RemissionAmt = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DiscountCodeID"

    ''' <summary>
    ''' ReadOnly property to gain access to the DiscountCodeID property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID As System.Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If oItem Is Nothing Then Return Nothing
            Return oItem.DiscountCodeID

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeID", sCustom) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' A discount code counts as set whenever the Guid? has a value. A
                        ' missing linked line hides it in insert mode.
                        If Term6InvoiceLineID_DiscountCodeID Is Nothing Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DiscountCodeAmt"

    ''' <summary>
    ''' ReadOnly property to gain access to the DiscountCodeAmt property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives 0 here, the same value as a discount code with no
            ' amount.
            If oItem Is Nothing Then Return Nothing
            Return oItem.DiscountCodeAmt

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_DiscountCodeAmt", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_DiscountCodeAmt)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeAmt", sCustom) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeAmt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' In insert mode a zero discount code amount hides the field, even
                        ' when a discount code ID is set.
                        If Term6InvoiceLineID_DiscountCodeAmt = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DiscountDsc"

    ''' <summary>
    ''' ReadOnly property to gain access to the DiscountDsc property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives Nothing rather than "", which the visibility check
            ' below still treats as empty.
            If oItem Is Nothing Then Return Nothing
            Return oItem.DiscountDsc

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountDsc", sCustom) Then
                ' The fallback caption "Discount" matches the Discount field's fallback, so
                ' both can read "Discount" on screen unless translated or overridden. Their
                ' language keys differ, so each can be translated separately.
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DiscountDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' VB's string = operator treats Nothing as equal to "", so in insert
                        ' mode both a missing linked line and an empty description hide the
                        ' field.
                        If Term6InvoiceLineID_DiscountDsc = "" Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_SiblingDiscountType"

    ''' <summary>
    ''' ReadOnly property to gain access to the SiblingDiscountType property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType As String
        Get

            ' The design-time sample is "P", so the formatted field shows "Percentage" in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If oItem Is Nothing Then Return Nothing
            Return oItem.SiblingDiscountType

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountType", sCustom) Then

                ' Null and any code other than "P" or "V" both end as an empty string, so this
                ' early return does not change the result. It only skips the Select.
                If Term6InvoiceLineID_SiblingDiscountType Is Nothing Then
                    Return ""
                End If

                Select Case Term6InvoiceLineID_SiblingDiscountType

                    ' These captions are fixed text and do not go through XperiosLanguage the
                    ' way the labels do.
                    Case "P"
                        Return "Percentage"

                    Case "V"
                        Return "Value"

                    Case Else
                        Return ""

                End Select

            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountType", sCustom) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' Nothing and "" both count as unset here, so in insert mode the field
                        ' is hidden until a code such as "P" is present.
                        If Term6InvoiceLineID_SiblingDiscountType = "" Then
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

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get

            ' Unlike the value fields, Notspecified always shows this option, in every view
            ' mode and whatever SiblingDiscountType currently holds. Only a user Hide removes
            ' it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Percentage")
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

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get

            ' Same rule as the "P" option: with no user setting the "V" option shows
            ' regardless of view mode or the current code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Value")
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

#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_SiblingDiscountValue"

    ''' <summary>
    ''' ReadOnly property to gain access to the SiblingDiscountValue property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue As Single
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' In a Single property Nothing becomes 0, so a missing linked line looks the same
            ' as a sibling discount value of zero.
            If oItem Is Nothing Then Return Nothing
            Return oItem.SiblingDiscountValue

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountValue", sCustom) Then
                ' No currency or percent sign is added. The Single prints in its general form
                ' under the current culture, for example 10 shows as "10" and 12.5 as "12.5"
                ' (or "12,5" where the comma is the decimal separator).
                Return String.Format("{0}", Term6InvoiceLineID_SiblingDiscountValue)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountValue", sCustom) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' This is an exact comparison on a Single, so any nonzero value,
                        ' however small, counts as set and shows the field in insert mode.
                        If Term6InvoiceLineID_SiblingDiscountValue = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_SiblingDiscount"

    ''' <summary>
    ''' ReadOnly property to gain access to the SiblingDiscount property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives 0, so in insert mode the sibling discount hides just
            ' as it would for a real zero.
            If oItem Is Nothing Then Return Nothing
            Return oItem.SiblingDiscount

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_SiblingDiscount)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", sCustom) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' In insert mode a zero sibling discount hides the field even when
                        ' SiblingDiscountType holds a code.
                        If Term6InvoiceLineID_SiblingDiscount = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_MultiDiscountType"

    ''' <summary>
    ''' ReadOnly property to gain access to the MultiDiscountType property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If oItem Is Nothing Then Return Nothing
            Return oItem.MultiDiscountType

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountType", sCustom) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' Nothing and "" both count as unset, because VB's string = operator
                        ' treats Nothing as "".
                        If Term6InvoiceLineID_MultiDiscountType = "" Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_MultiDiscountValue"

    ''' <summary>
    ''' ReadOnly property to gain access to the MultiDiscountValue property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue As Single
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If oItem Is Nothing Then Return Nothing
            Return oItem.MultiDiscountValue

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscountValue", sCustom) Then
                ' Plain general format for a Single, for example 15 shows as "15", with no
                ' unit attached.
                Return String.Format("{0}", Term6InvoiceLineID_MultiDiscountValue)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountValue", sCustom) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' This is an exact zero test on a Single, so any nonzero value shows
                        ' the field in insert mode.
                        If Term6InvoiceLineID_MultiDiscountValue = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_MultiDiscount"

    ''' <summary>
    ''' ReadOnly property to gain access to the MultiDiscount property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives 0, so the multi discount hides in insert mode just
            ' as a real zero would.
            If oItem Is Nothing Then Return Nothing
            Return oItem.MultiDiscount

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_MultiDiscount)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", sCustom) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' In insert mode a zero multi discount hides the field, whatever
                        ' MultiDiscountType holds.
                        If Term6InvoiceLineID_MultiDiscount = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Discount"

    ''' <summary>
    ''' ReadOnly property to gain access to the Discount property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives a discount of 0.
            If oItem Is Nothing Then Return Nothing
            Return oItem.Discount

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_Discount", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_Discount)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_Discount", sCustom) Then
                ' This shares the fallback caption with the DiscountDsc field, whose key
                ' "DiscountDsc" is separate.
                Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        If Term6InvoiceLineID_Discount = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DeliveryCharge"

    ''' <summary>
    ''' ReadOnly property to gain access to the DeliveryCharge property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives a delivery charge of 0, which formats as a zero
            ' currency amount outside insert mode.
            If oItem Is Nothing Then Return Nothing
            Return oItem.DeliveryCharge

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_DeliveryCharge", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_DeliveryCharge)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DeliveryCharge", sCustom) Then
                Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DeliveryCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' A delivery charge of zero is hidden only in insert mode. Edit and
                        ' view modes still show it.
                        If Term6InvoiceLineID_DeliveryCharge = 0 Then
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


#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_UnitCharge"

    ''' <summary>
    ''' ReadOnly property to gain access to the UnitCharge property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term6InvoiceLineID_UnitCharge As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing linked line gives a unit charge of 0, which formats as a zero currency
            ' amount.
            If oItem Is Nothing Then Return Nothing
            Return oItem.UnitCharge

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_UnitCharge", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_UnitCharge)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_UnitCharge", sCustom) Then
                Return XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return sCustom
        End Get
    End Property


#End Region


#End Region

End Class
