Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' The attribute limits the stored type to a single character.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountType
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of String)("MultiDiscountType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here, as with the other text fields, so the stored type
            ' cannot be cleared to Nothing through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim orgValue As String = ItemModel.MultiDiscountType
                If ChangePropertyValue(Of String)(ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                    MyBase.RaisePropertyChanged("MultiDiscountType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MultiDiscountType", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("MultiDiscountType", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' Nothing and "" both hide the field in Auto mode.
                            If MultiDiscountType = "" Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property MultiDiscountType_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("MultiDiscountType")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    Public ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            Dim sResult As String = ""
            If UserGetFormattedValue("MultiDiscountValue", sResult) = False Then
                ' MultiDiscountValue is a Single and is shown without currency formatting. For
                ' example, 12.5 gives "12.5" under an invariant-style culture.
                Return String.Format("{0}", MultiDiscountValue)
            Else
                Return sResult
            End If
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscountValue
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Single)("MultiDiscountValue")
            Else
                ' With neither a stored line nor a linked view model, this returns 0 just as
                ' the Decimal fields do.
                Return 0.0F
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim orgValue As Single = ItemModel.MultiDiscountValue
                ' ChangePropertyValue is called with the Single type here, so the comparison
                ' is done on Single values rather than Decimal.
                If ChangePropertyValue(Of Single)(ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                    MyBase.RaisePropertyChanged("MultiDiscountValue")
                    MyBase.RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MultiDiscountValue", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("MultiDiscountValue", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' Nothing compared to a Single means 0, so a value of 0 hides the
                            ' field in Auto mode.
                            If MultiDiscountValue = Nothing Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property MultiDiscountValue_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("MultiDiscountValue")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    Public Overloads Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' An empty or Nothing narrative hides the field in Auto mode.
                            If Narrative = "" Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim sResult As String = ""
            If UserGetFormattedValue("PaidValue", sResult) = False Then
                ' With no user format, PaidValue is shown as currency in the current culture.
                Return String.Format("{0:c}", PaidValue)
            Else
                Return sResult
            End If
        End Get
    End Property
End Class
