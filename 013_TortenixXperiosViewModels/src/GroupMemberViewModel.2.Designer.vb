Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " Property: 'Pupil Invoice Lines'.'Discount Dsc' "

    ReadOnly Property Term6InvoiceLineID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_DiscountDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Type' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Type' ( [tblDLInvoiceLine].[SiblingDiscountType] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.SiblingDiscountType, String)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Type' ( [tblDLInvoiceLine].[SiblingDiscountType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountType", Result) Then
                If Term6InvoiceLineID_SiblingDiscountType Is Nothing Then Return ""
                Select Case Term6InvoiceLineID_SiblingDiscountType
                    Case "P" : Return "Percentage"
                    Case "V" : Return "Value"
                    Case Else : Return ""
                End Select
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Type' ( [tblDLInvoiceLine].[SiblingDiscountType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountType", Result) Then
                Result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Type' ( [tblDLInvoiceLine].[SiblingDiscountType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_SiblingDiscountType = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Type'.'Percentage' "

    ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Type'.'Value' "

    ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Value_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount Value' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Value' ( [tblDLInvoiceLine].[SiblingDiscountValue] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.SiblingDiscountValue, Single)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Value' ( [tblDLInvoiceLine].[SiblingDiscountValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountValue", Result) Then
                Return String.Format("{0}", Term6InvoiceLineID_SiblingDiscountValue)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Value' ( [tblDLInvoiceLine].[SiblingDiscountValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount Value' ( [tblDLInvoiceLine].[SiblingDiscountValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_SiblingDiscountValue = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Sibling Discount' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount' ( [tblDLInvoiceLine].[SiblingDiscount] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.SiblingDiscount, Decimal)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount' ( [tblDLInvoiceLine].[SiblingDiscount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscount", Result) Then
                Return String.Format(FormatProvider, "{0:c}", Term6InvoiceLineID_SiblingDiscount)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount' ( [tblDLInvoiceLine].[SiblingDiscount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscount", Result) Then
                Result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Sibling Discount' ( [tblDLInvoiceLine].[SiblingDiscount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_SiblingDiscount = 0.00 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Multi Discount Type' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Type' ( [tblDLInvoiceLine].[MultiDiscountType] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.MultiDiscountType, String)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Type' ( [tblDLInvoiceLine].[MultiDiscountType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountType", Result) Then
                Result = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Type' ( [tblDLInvoiceLine].[MultiDiscountType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Multi Discount Value' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Value' ( [tblDLInvoiceLine].[MultiDiscountValue] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.MultiDiscountValue, Single)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Value' ( [tblDLInvoiceLine].[MultiDiscountValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscountValue", Result) Then
                Return String.Format("{0}", Term6InvoiceLineID_MultiDiscountValue)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Value' ( [tblDLInvoiceLine].[MultiDiscountValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount Value' ( [tblDLInvoiceLine].[MultiDiscountValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_MultiDiscountValue = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Multi Discount' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount' ( [tblDLInvoiceLine].[MultiDiscount] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.MultiDiscount, Decimal)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount' ( [tblDLInvoiceLine].[MultiDiscount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", Result) Then
                Return String.Format(FormatProvider, "{0:c}", Term6InvoiceLineID_MultiDiscount)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount' ( [tblDLInvoiceLine].[MultiDiscount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", Result) Then
                Result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Multi Discount' ( [tblDLInvoiceLine].[MultiDiscount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_MultiDiscount = 0.00 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Discount' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Discount' ( [tblDLInvoiceLine].[Discount] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.Discount, Decimal)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Discount' ( [tblDLInvoiceLine].[Discount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_Discount_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_Discount", Result) Then
                Return String.Format(FormatProvider, "{0:c}", Term6InvoiceLineID_Discount)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Discount' ( [tblDLInvoiceLine].[Discount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_Discount_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_Discount", Result) Then
                Result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Discount' ( [tblDLInvoiceLine].[Discount] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_Discount = 0.00 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Goods Value' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Goods Value' ( [tblDLInvoiceLine].[GoodsValue] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.GoodsValue, Decimal)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Goods Value' ( [tblDLInvoiceLine].[GoodsValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", Result) Then
                Return String.Format(FormatProvider, "{0:c}", Term6InvoiceLineID_GoodsValue)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Goods Value' ( [tblDLInvoiceLine].[GoodsValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Goods Value' ( [tblDLInvoiceLine].[GoodsValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_GoodsValue = 0.00 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'VATValue' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'VATValue' ( [tblDLInvoiceLine].[VATValue] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term6InvoiceLineID_VATValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.VATValue, Decimal)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'VATValue' ( [tblDLInvoiceLine].[VATValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_VATValue", Result) Then
                Return String.Format(FormatProvider, "{0:c}", Term6InvoiceLineID_VATValue)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'VATValue' ( [tblDLInvoiceLine].[VATValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_VATValue_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_VATValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'VATValue' ( [tblDLInvoiceLine].[VATValue] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_VATValue = 0.00 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Narrative' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Narrative' ( [tblDLInvoiceLine].[Narrative] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_Narrative As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.Narrative, String)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Narrative' ( [tblDLInvoiceLine].[Narrative] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_Narrative_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_Narrative", Result) Then
                Result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Narrative' ( [tblDLInvoiceLine].[Narrative] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit
                            If Term6InvoiceLineID_Narrative = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Ledger Code' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Ledger Code' ( [tblDLInvoiceLine].[LedgerCode] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.LedgerCode, Guid)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Ledger Code' ( [tblDLInvoiceLine].[LedgerCode] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_LedgerCode_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Ledger Code' ( [tblDLInvoiceLine].[LedgerCode] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Service Type' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Service Type' ( [tblDLInvoiceLine].[ServiceType] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.ServiceType, Guid)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Service Type' ( [tblDLInvoiceLine].[ServiceType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_ServiceType_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_ServiceType", Result) Then
                Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Service Type' ( [tblDLInvoiceLine].[ServiceType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Source Type' "

    ''' <summary>
    ''' Pupil Invoice Lines'.'Source Type' ( [tblDLInvoiceLine].[SourceType] )
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term6InvoiceLineID_SourceType As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Dim obj As LKDLInvoiceLineViewModel = Term6InvoiceLineID_DLInvoiceLineLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return CType(obj.SourceType, Byte)
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Pupil Invoice Lines'.'Source Type' ( [tblDLInvoiceLine].[SourceType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("Term6InvoiceLineID_SourceType", Result) Then
                Select Case Term6InvoiceLineID_SourceType
                    Case 0 : Return "Manual"
                    Case 1 : Return "Tuition Charge"
                    Case 11 : Return "Audition"
                    Case 12 : Return "Event Charge"
                    Case 13 : Return "Study Charge"
                    Case 15 : Return "Exam Session Charge"
                    Case 16 : Return "Group Membership Extra"
                    Case 17 : Return "Event Extra"
                    Case 18 : Return "Exam Session Accompanist"
                    Case 19 : Return "Delivery Charge"
                    Case 2 : Return "Group Membership"
                    Case 3 : Return "Hire Charge"
                    Case 4 : Return "School Contract"
                    Case 5 : Return "Tuition Subsidy"
                    Case 6 : Return "Hire Subsidy"
                    Case Else : Return ""
                End Select
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Source Type' ( [tblDLInvoiceLine].[SourceType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SourceType_Label() As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc("Term6InvoiceLineID_SourceType", Result) Then
                Result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Pupil Invoice Lines'.'Source Type' ( [tblDLInvoiceLine].[SourceType] )
    ''' </summary>
    ReadOnly Property Term6InvoiceLineID_SourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.BrowseEdit : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Property: 'Pupil Invoice Lines'.'Source Type'.'Manual' "

    ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
