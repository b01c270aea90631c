Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' The properties in this class follow one pattern per field. Each has a value read from
    ''' the stored line and written back to it, plus a label, a visibility rule, a tooltip and
    ''' sometimes a formatted text.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            ' Reads use a fixed order: the design-mode placeholder, then the stored line, then
            ' the linked line view model, and otherwise the type default. For a Decimal,
            ' Nothing returns 0D.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountCodeAmt
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                ' The stored value is read before ChangePropertyValue runs, so
                ' PropertyModified is given the value from before this edit.
                Dim orgValue As Decimal = ItemModel.DiscountCodeAmt
                If ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                    MyBase.RaisePropertyChanged("DiscountCodeAmt")
                    MyBase.RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                ' Modified flags are set even when ChangePropertyValue reports no change. Only
                ' the change notifications above depend on its result.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this line is attached to it.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DiscountCodeAmt", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim sResult As String = ""
            ' A user-defined label takes precedence. Only when UserGetLabelDsc returns False
            ' does the label come from XperiosLanguage, keyed by the field name.
            If UserGetLabelDsc("DiscountCodeAmt", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            ' Hidden and Show are explicit overrides. Auto shows the field in design view and
            ' otherwise only when it holds a value. Any other result hides it.
            Select Case MyBase.UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' In Auto mode a zero amount hides the field. Nothing compared to
                            ' a Decimal means 0D, so 0.00 is treated as empty.
                            If DiscountCodeAmt = Nothing Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property DiscountCodeAmt_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("DiscountCodeAmt")
            ' VB string equality treats Nothing as equal to "", so a Nothing tooltip is
            ' returned as "".
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public Property DiscountCodeID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the stored Nullable unchanged, so an unset discount
                ' code reads as Nothing rather than a Guid.
                If ItemModel.DiscountCodeID.HasValue Then
                    Return ItemModel.DiscountCodeID
                Else
                    Return Nothing
                End If
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of System.Nullable(Of Guid))("DiscountCodeID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim orgValue As System.Nullable(Of Guid) = ItemModel.DiscountCodeID
                ' The discount code lookup is refreshed along with the ID so the selected
                ' entry in the list matches the stored code.
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    MyBase.RaisePropertyChanged("DiscountCodeID")
                    ' Visibility in Auto mode depends on DiscountCodeID.HasValue, so the
                    ' visible state is refreshed together with the value and its lookup.
                    MyBase.RaisePropertyChanged("DiscountCodeID_Visible")
                    MyBase.RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DiscountCodeID", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("DiscountCodeID", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads Property DiscountCodeID_IsChecked() As Boolean
        Get
            ' The checkbox state is derived entirely from whether a discount code is set. It
            ' holds no flag of its own.
            Return DiscountCodeID.HasValue
        End Get
        Set
            ' The old checked state is captured before any change so that PropertyModified
            ' receives what the box showed before this set.
            Dim bOrgValue As Boolean = DiscountCodeID.HasValue
            ' Unticking clears the discount code outright. The DiscountCodeID setter then does
            ' the usual modified bookkeeping.
            If Value = False Then
                DiscountCodeID = Nothing
            Else
                ' Ticking the box when no discount codes exist leaves DiscountCodeID empty and
                ' only shows a message. The change notifications below still fire, so the
                ' bound checkbox re-reads the getter and falls back to unchecked.
                If AvailableDiscountCodeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
                Else
                    ' Ticking the box selects the first available discount code as a starting
                    ' choice. The user can then pick a different one from the lookup.
                    DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
                    MyBase.RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
                End If
            End If
            ' These notifications are raised on every set, even when nothing changed, so the
            ' UI always re-reads the checked and visible state.
            MyBase.RaisePropertyChanged("DiscountCodeID_IsChecked")
            MyBase.RaisePropertyChanged("DiscountCodeID_Visible")
            MyBase.PropertyModified("DiscountCodeID_IsChecked", bOrgValue, True)
        End Set
    End Property
    Public Overloads ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' In Auto mode the field is shown only when a discount code is
                            ' set.
                            If Not DiscountCodeID.HasValue Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property DiscountCodeID_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("DiscountCodeID")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of String)("DiscountDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored and leaves the stored text and the modified flags
            ' untouched. An empty string is still written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim orgValue As String = ItemModel.DiscountDsc
                ' DiscountDsc has no formatted companion, so only the value itself is
                ' refreshed.
                If ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    MyBase.RaisePropertyChanged("DiscountDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DiscountDsc", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property DiscountDsc_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("DiscountDsc", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' VB string equality treats Nothing as "", so in Auto mode the
                            ' field is hidden for both Nothing and empty text.
                            If DiscountDsc = "" Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("DiscountDsc")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim sResult As String = ""
            ' A user-defined format takes precedence over the default currency format.
            If UserGetFormattedValue("GoodsValue", sResult) = False Then
                ' With no user format, the value is shown as currency in the current culture.
                ' For example, 1234.5 under en-GB gives "£1,234.50".
                Return String.Format("{0:c}", GoodsValue)
            Else
                Return sResult
            End If
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("GoodsValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim orgValue As Decimal = ItemModel.GoodsValue
                ' ChangePropertyValue decides whether notifications fire. Its result does not
                ' affect the modified flags set below.
                If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
                    MyBase.RaisePropertyChanged("GoodsValue")
                    ' The formatted text depends on GoodsValue, so it is refreshed whenever
                    ' the value changes.
                    MyBase.RaisePropertyChanged("GoodsValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GoodsValue", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property GoodsValue_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("GoodsValue", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' In Auto mode a goods value of 0 hides the field.
                            If GoodsValue = Nothing Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("GoodsValue")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCode
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Guid)("LedgerCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim orgValue As Guid = ItemModel.LedgerCode
                If ChangePropertyValue(Of Guid)(ItemModel.LedgerCode, value, "LedgerCode") Then
                    MyBase.RaisePropertyChanged("LedgerCode")
                    ' The ledger lookup is refreshed together with the code so the displayed
                    ' ledger stays in step with the stored one.
                    MyBase.RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LedgerCode", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property LedgerCode_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("LedgerCode", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' Unlike the other fields, LedgerCode stays visible in Auto mode
                            ' whatever its value. It is hidden only by an explicit Hidden
                            ' result or an unrecognised visibility value.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property LedgerCode_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("LedgerCode")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim sResult As String = ""
            If UserGetFormattedValue("MultiDiscount", sResult) = False Then
                ' MultiDiscount is formatted as currency in the current culture, the same way
                ' as GoodsValue.
                Return String.Format("{0:c}", MultiDiscount)
            Else
                Return sResult
            End If
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MultiDiscount
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("MultiDiscount")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim orgValue As Decimal = ItemModel.MultiDiscount
                If ChangePropertyValue(Of Decimal)(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    MyBase.RaisePropertyChanged("MultiDiscount")
                    MyBase.RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("MultiDiscount", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property MultiDiscount_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("MultiDiscount", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Else
                Return sResult
            End If
        End Get
    End Property
    Public Overloads ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Design
                            Return True
                        Case Else
                            ' In Auto mode a multi-discount of 0 hides the field.
                            If MultiDiscount = Nothing Then Return False Else Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property MultiDiscount_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("MultiDiscount")
            If sDTT = "" Then sDTT = ""
            Return sDTT
        End Get
    End Property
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
    ''' <summary>
    ''' This overrides the base class Narrative, so code in the base that reads Narrative gets
    ''' this line's stored text.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKDLInvoiceLineViewModel IsNot Nothing Then
                Return LKDLInvoiceLineViewModel.GetValue(Of String)("Narrative")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing narrative is ignored, while an empty string is stored and marked as
            ' modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim orgValue As String = ItemModel.Narrative
                If ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
                    MyBase.RaisePropertyChanged("Narrative")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Narrative", orgValue, True)
            End If
        End Set
    End Property
    Public Overloads Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim sResult As String = ""
            If UserGetLabelDsc("Narrative", sResult) = False Then
                Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Else
                Return sResult
            End If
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
    Public Overloads Overrides ReadOnly Property Narrative_ToolTip() As String
        Get
            Dim sDTT As String = MyBase.UserDefinedToolTip("Narrative")
            If sDTT = "" Then sDTT = ""
            Return sDTT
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
