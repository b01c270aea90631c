' Presents one group member billing row to a bound form: two bursary and remission choices, their
' amounts, goods value, VAT rate and value, and a package. Each value getter reads ItemModel, or
' the lookup view model from InitLookupViewModel when there is no ItemModel. Each setter writes
' ItemModel, raises change notifications, flags the row and its attached parent collection as
' modified, and reports the previous value to PropertyModified. The label, tooltip, formatted and
' visible companions ask the user hooks first and fall back to built-in defaults. Lookup lists
' come from the parent collection when there is one, so every row of that collection shares the
' same lists.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports System.Collections.ObjectModel

Partial Public Class GroupMemberBillingViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Check box bound to whether Bursary2 holds a value. Ticking it does not store a flag; it
    ''' selects a bursary, so the tick only sticks if a bursary is available.
    ''' </summary>
    Public Property Bursary2_IsChecked As Boolean
        Get
            ' The tick state is derived, so it follows any direct change to Bursary2.
            Return Bursary2.HasValue
        End Get
        Set
            ' Captured before any change so PropertyModified receives the state the user saw
            ' before clicking.
            Dim OldVal As Boolean = Bursary2.HasValue
            If Value Then
                ' AvailableBursaryLK returns an empty list rather than Nothing when no list
                ' exists, which lets this Count check run without a null test.
                If AvailableBursaryLK.Count = 0 Then
                    ' No bursary is assigned on this path, so Bursary2 keeps no value and the
                    ' getter reports False again after the notifications below.
                    BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first available bursary becomes the default. For example, if the
                    ' available list holds a non-archived bursary A followed by B, ticking the box
                    ' selects A.
                    Bursary2_BursaryLK = AvailableBursaryLK.Item(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            Else
                ' Unticking clears the selection, which also hides the field in Browse mode
                ' through Bursary2_Visible.
                Bursary2 = Nothing
            End If
            ' Both notifications are raised on every path, including the path with no bursaries,
            ' so the bound check box goes back to the real state.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified("Bursary2_IsChecked", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Determines if Bursary2 is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            ' A user hook decides first. Only when it returns NotSet does the built-in rule apply,
            ' and any other result hides the field.
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In Browse mode a field with nothing chosen is hidden. In every other view
                    ' mode it stays visible so it can be filled in.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nullable.Equals with Nothing is True when Bursary2 has no value, so the
                        ' field shows only when a bursary has been chosen.
                        If Not Nullable.Equals(Bursary2, Nothing) Then
                            Return True
                        Else
                            Return False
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
    ''' Tooltip for Bursary2
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            ' An empty string from the user hook means no custom tooltip, so the built-in text is
            ' used.
            Dim sToolTip As String = UserDefinedToolTip("Bursary2")
            If sToolTip = "" Then
                sToolTip = "Enter Bursary2"
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Text shown for Bursary2Amt. A user hook may supply the text; otherwise the amount is
    ''' formatted as currency.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("Bursary2Amt", sValue) Then
                ' "{0:c}" uses the current culture's currency format. For example, 12.5 gives
                ' "£12.50" under en-GB and "$12.50" under en-US.
                sValue = String.Format("{0:c}", (Bursary2Amt))
            End If
            Return sValue
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            ' In design mode the getter returns 1 and reads neither ItemModel nor the lookup view
            ' model.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else


                ' The edited record takes priority. The lookup view model is consulted only when
                ' there is no ItemModel.
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Bursary2Amt

                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    ' The lookup view model is read by the field name as a string, so renaming
                    ' this property does not change that key.
                    Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("Bursary2Amt")
                Else
                    ' Nothing converts to 0D for a Decimal, so a row with no data reads as zero
                    ' and is hidden in Browse mode.
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' The setter dereferences ItemModel directly, unlike the getter, so it needs an
            ' ItemModel to be present.
            Dim OldVal As Decimal = ItemModel.Bursary2Amt
            ' Notifications for the value and its formatted text are raised only when
            ' ChangePropertyValue reports a change. Both are raised together because the formatted
            ' text is derived from the value.
            If ChangePropertyValue(ItemModel.Bursary2Amt, Value, "Bursary2Amt") Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If
            ' These modification flags are set even when the value was unchanged, so assigning the
            ' same amount still marks the row as modified.
            ItemModel.MarkAsModified()
            ' Only an attached row flags its parent collection. A detached row changes only its
            ' own Modified state.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The old value from before the change is passed along with the property name.
            PropertyModified("Bursary2Amt", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Label text: from a user hook if one supplies it, otherwise from
    ''' EnsembleViewModel.GetTextString with "Bursary 2Amt" as the default.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Determines if Bursary2Amt is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            ' Same three-way rule as the other fields, except that in Browse mode an amount counts
            ' as empty when it is zero.
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' For example, in Browse mode 0 hides the field and 25.00 shows it. A
                        ' negative amount is not zero, so it shows.
                        If Bursary2Amt = 0 Then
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
    ''' Tooltip for Bursary2Amt
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            ' The fallback text is used only when the user hook returns an empty string.
            Dim sToolTip As String = UserDefinedToolTip("Bursary2Amt")
            If sToolTip = "" Then
                sToolTip = "Enter Bursary2Amt"
            End If
            Return sToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional remission reference. A Guid with no value means no remission is selected.
    ''' </summary>
    <VSEditor("tblGroupMemberBilling", "Remission")>
    Public Property Remission As Nullable(Of Guid)
        Get
            ' In design mode a fixed Guid is returned without reading any model.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else


                If Not ItemModel Is Nothing Then
                    ' An ItemModel with no remission gives a Nullable with no value, which
                    ' Remission_IsChecked reads as unticked.
                    If ItemModel.Remission.HasValue Then
                        Return ItemModel.Remission
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    ' Used only when there is no ItemModel. The value is read from the lookup view
                    ' model by field name.
                    Return LKGroupMemberBillingViewModel.GetValue(Of Nullable(Of Guid))("Remission")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            ' Old value captured before ChangePropertyValue writes into ItemModel.Remission.
            Dim OldVal As Nullable(Of Guid) = ItemModel.Remission
            ' Only Remission itself is notified here. Remission_IsChecked and Remission_Visible
            ' are derived from it and are notified by the check box setter.
            If ChangePropertyValue(ItemModel.Remission, Value, "Remission") Then
                RaisePropertyChanged("Remission")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Remission", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The user hook's label takes priority. Otherwise GetTextString supplies the text, defaulting
    ''' to "Remission".
    ''' </summary>
    Public ReadOnly Property Remission_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Remission", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Check box bound to whether a remission is selected. It follows the same steps as
    ''' Bursary2_IsChecked, but uses the remission lookups.
    ''' </summary>
    Public Property Remission_IsChecked As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set
            Dim OldVal As Boolean = Remission.HasValue
            If Value Then
                ' When no non-archived remission exists, the user is told why, and Remission keeps
                ' no value.
                If AvailableRemissionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' Ticking the box picks the first entry of AvailableRemissionLK as the default
                    ' remission.
                    Remission_RemissionLK = AvailableRemissionLK.Item(0)
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
            Else
                ' Unticking clears Remission through its setter, so the row is marked as modified
                ' and the change is reported.
                Remission = Nothing
            End If
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            PropertyModified("Remission_IsChecked", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Determines if Remission is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property Remission_Visible As Boolean
        Get
            ' The user hook result wins. Under NotSet the field is hidden in Browse mode when no
            ' remission is chosen, and shown in other modes.
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' True when Remission has a value, which is exactly the case
                        ' Remission_IsChecked reports as ticked.
                        If Not Nullable.Equals(Remission, Nothing) Then
                            Return True
                        Else
                            Return False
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
    ''' Tooltip for Remission
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property Remission_ToolTip As String
        Get
            ' A blank user tooltip falls back to "Enter Remission".
            Dim sToolTip As String = UserDefinedToolTip("Remission")
            If sToolTip = "" Then
                sToolTip = "Enter Remission"
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user-formatted value wins. Otherwise RemissionAmt is formatted with the current culture's
    ''' currency format.
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("RemissionAmt", sValue) Then
                sValue = String.Format("{0:c}", (RemissionAmt))
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Remission amount, read and written through ItemModel in the same way as Bursary2Amt.
    ''' </summary>
    <VSEditor("tblGroupMemberBilling", "RemissionAmt")>
    Public Property RemissionAmt As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else


                If Not ItemModel Is Nothing Then
                    Return ItemModel.RemissionAmt

                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("RemissionAmt")
                Else
                    ' With neither an ItemModel nor a lookup view model, this returns 0D.
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' The previous amount is kept for PropertyModified before ChangePropertyValue
            ' overwrites it.
            Dim OldVal As Decimal = ItemModel.RemissionAmt
            If ChangePropertyValue(ItemModel.RemissionAmt, Value, "RemissionAmt") Then
                RaisePropertyChanged("RemissionAmt")
                RaisePropertyChanged("RemissionAmt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("RemissionAmt", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label defaults to "Remission Amt" when the user hook supplies none.
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("RemissionAmt", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Determines if RemissionAmt is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            ' Under NotSet, a zero amount is hidden only in Browse mode. For example, 0 in Browse
            ' mode gives False, and 0 in any other mode gives True.
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If RemissionAmt = 0 Then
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
    ''' Tooltip for RemissionAmt
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("RemissionAmt")
            If sToolTip = "" Then
                sToolTip = "Enter RemissionAmt"
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Goods value as text. A user-formatted value wins; otherwise the current culture's currency
    ''' format is used.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("GoodsValue", sValue) Then
                sValue = String.Format("{0:c}", (GoodsValue))
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Goods value, read and written through ItemModel with the same notification and modification
    ''' steps as the other amounts.
    ''' </summary>
    <VSEditor("tblGroupMemberBilling", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else


                If Not ItemModel Is Nothing Then
                    Return ItemModel.GoodsValue

                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("GoodsValue")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' Old value captured first, then written through ChangePropertyValue.
            ' GoodsValue_Formatted is notified together with GoodsValue.
            Dim OldVal As Decimal = ItemModel.GoodsValue
            If ChangePropertyValue(ItemModel.GoodsValue, Value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("GoodsValue", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label falls back to "Goods Value" through GetTextString.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("GoodsValue", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Determines if GoodsValue is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            ' A user hook decides first. Under NotSet a zero goods value is hidden in Browse mode.
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If GoodsValue = 0 Then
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
    ''' Tooltip for GoodsValue
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("GoodsValue")
            If sToolTip = "" Then
                sToolTip = "Enter GoodsValue"
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' VAT rate stored as a Single. It has no _Formatted companion, so its display format is left
    ''' to the binding.
    ''' </summary>
    <VSEditor("tblGroupMemberBilling", "VATRate")>
    Public Property VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else


                If Not ItemModel Is Nothing Then
                    Return ItemModel.VATRate

                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    Return LKGroupMemberBillingViewModel.GetValue(Of Single)("VATRate")
                Else
                    ' Nothing converts to 0 for a Single, so VATRate_Visible treats a row with no
                    ' data as zero.
                    Return Nothing
                End If
            End If
        End Get
        Set
            Dim OldVal As Single = ItemModel.VATRate
            ' Only VATRate is notified, because no derived text property depends on it here.
            If ChangePropertyValue(ItemModel.VATRate, Value, "VATRate") Then
                RaisePropertyChanged("VATRate")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VATRate", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label defaults to "VATRate" when the user hook does not supply one.
    ''' </summary>
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VATRate", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Determines if VATRate is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            ' A user hook decides first. Under NotSet the rate is hidden in Browse mode when it is
            ' exactly 0, and shown otherwise.
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The comparison is against the Single 0, so any non-zero rate such as 0.2
                        ' or 20 keeps the field visible.
                        If VATRate = 0 Then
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
    ''' Tooltip for VATRate
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("VATRate")
            If sToolTip = "" Then
                sToolTip = "Enter VATRate"
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' The VAT value is shown as currency unless a user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("VATValue", sValue) Then
                sValue = String.Format("{0:c}", (VATValue))
            End If
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' VAT value held on ItemModel. Nothing here recalculates it from GoodsValue or VATRate; it is
    ''' stored exactly as set.
    ''' </summary>
    <VSEditor("tblGroupMemberBilling", "VATValue")>
    Public Property VATValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else


                If Not ItemModel Is Nothing Then
                    Return ItemModel.VATValue

                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("VATValue")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set
            ' The previous VAT value is kept for PropertyModified. VATValue_Formatted is notified
            ' only when ChangePropertyValue reports a change.
            Dim OldVal As Decimal = ItemModel.VATValue
            If ChangePropertyValue(ItemModel.VATValue, Value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                RaisePropertyChanged("VATValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VATValue", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The label falls back to "VATValue" through GetTextString.
    ''' </summary>
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("VATValue", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Determines if VATValue is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            ' Same rule as the other amounts: a user hook decides first, and under NotSet a zero
            ' value is hidden in Browse mode.
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If VATValue = 0 Then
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
    ''' Tooltip for VATValue
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("VATValue")
            If sToolTip = "" Then
                sToolTip = "Enter VATValue"
            End If
            Return sToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional package reference, with the same read and write path as Remission.
    ''' </summary>
    <VSEditor("tblGroupMemberBilling", "Package")>
    Public Property Package As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else


                If Not ItemModel Is Nothing Then
                    ' No value on ItemModel.Package is returned as a Nullable with no value, so
                    ' Package_IsChecked reads False.
                    If ItemModel.Package.HasValue Then
                        Return ItemModel.Package
                    Else
                        Return Nothing
                    End If
                ElseIf Not LKGroupMemberBillingViewModel Is Nothing Then
                    Return LKGroupMemberBillingViewModel.GetValue(Of Nullable(Of Guid))("Package")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            ' The old Nullable value is captured before ChangePropertyValue updates
            ' ItemModel.Package.
            Dim OldVal As Nullable(Of Guid) = ItemModel.Package
            If ChangePropertyValue(ItemModel.Package, Value, "Package") Then
                RaisePropertyChanged("Package")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Package", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' The user hook's label takes priority over the GetTextString default "Package".
    ''' </summary>
    Public ReadOnly Property Package_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Package", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Package", "Package")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Check box derived from Package.HasValue. Ticking it assigns no package, so the tick shows
    ''' only once Package has a value from elsewhere.
    ''' </summary>
    Public Property Package_IsChecked As Boolean
        Get
            Return Package.HasValue
        End Get
        Set
            Dim OldVal As Boolean = Package.HasValue
            If Value Then
            Else
                ' Unticking clears Package through its setter, which marks the row as modified.
                Package = Nothing
            End If
            RaisePropertyChanged("Package_IsChecked")
            RaisePropertyChanged("Package_Visible")
            PropertyModified("Package_IsChecked", OldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Determines if Package is visible
    ''' </summary>
    ''' <value>Method determines visiblity</value>
    ''' <returns>True or False</returns>
    Public ReadOnly Property Package_Visible As Boolean
        Get
            ' The user hook decides first. Under NotSet, Browse mode shows the field only when a
            ' package is set.
            Select Case UserCodeCheckVisibility("Package")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCodeIsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Not Nullable.Equals(Package, Nothing) Then
                            Return True
                        Else
                            Return False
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
    ''' Tooltip for Package
    ''' </summary>
    ''' <value>Method determines tool tip</value>
    ''' <returns>String tooltip text</returns>
    Public ReadOnly Property Package_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("Package")
            If sToolTip = "" Then
                sToolTip = "Enter Package"
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Form width comes from the user hook when it returns a positive number. For example, 0 or -1
    ''' gives 800, and 1024 gives 1024.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' The hook is called a second time for the returned value, so it should give the same
            ' result on both calls.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Form height follows the same rule: a positive hook value wins, and otherwise the height is
    ''' 710.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 710
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKGroupMemberBillingViewModel)

    ''' <summary>
    ''' Typed access to the lookup view model that InitLookupViewModel stores in LKViewModel. The
    ''' value getters read from it when there is no ItemModel.
    ''' </summary>
    Public ReadOnly Property LKGroupMemberBillingViewModel As LKGroupMemberBillingViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' The <see cref="IRecordCardBaseViewModel"/>
    ''' that the current <see cref="GroupMemberBillingViewModel"/> is linked to.
    ''' This property is made available to properties and functions.
    ''' Whilst it is technically possible to use the <see cref="ParentRecordCardViewModel"/>
    ''' to traverse the "surrounding" <see cref="EnsembleViewModel"/> objects it is not advised.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' A row built without a parent collection has no record card, so Nothing is returned
            ' instead of following a null reference.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property
    ''' <summary>
    ''' The <see cref="ParentContainerViewModel"/>
    ''' that the current <see cref="GroupMemberBillingViewModel"/> is linked to.
    ''' This property is made available to properties and functions.
    ''' Use the <see cref="ParentContainerViewModel"/> where possible.
    ''' For legacy support the <see cref="ParentRecordCardViewModel"/> is also available and can be used
    ''' to traverse the "surrounding" <see cref="EnsembleViewModel"/> objects.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same guard as ParentRecordCardViewModel: no parent collection means no container.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection is assigned before the Attach check because vmList.Add goes through
    ''' Me.ParentCollection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As GroupMemberBillingViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection

        Me.Attached = Attach
        ' Only an attached row is added to the collection's vmList. A detached row keeps the
        ' collection as its parent but is not listed in it.
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Runs last, after the parent and the attach state are set.
        ViewModelInitialisation()

    End Sub

    ''' <summary>
    ''' Sets the starting tab and the item type description. The menu toolbar is built only at run
    ''' time, not in design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "GroupMemberBillings"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Creates a fresh lookup view model with an empty LKGroupMemberBillingModel and stores it in
    ''' LKViewModel, where LKGroupMemberBillingViewModel reads it.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKGroupMemberBilling As New LKGroupMemberBillingViewModel
        LKGroupMemberBilling.LKGroupMemberBillingModel = New LKGroupMemberBillingModel
        LKViewModel = LKGroupMemberBilling
    End Sub
    ''' <summary>
    ''' Group member lookup list. With a parent collection, the collection's shared list is returned
    ''' and the local field is ignored.
    ''' </summary>
    Public Property GroupMemberLK() As List(Of LKGroupMemberViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.GroupMemberLK
            End If
            Return m_GroupMemberLK
        End Get
        Set(ByVal value As List(Of LKGroupMemberViewModel))
            ' The setter writes m_GroupMemberLK, which the getter returns only when there is no
            ' parent collection.
            If ChangePropertyValue(m_GroupMemberLK, value, "") Then
                RaisePropertyChanged("GroupMember")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK takes priority. Otherwise the group members not archived are offered, and
    ''' Nothing is returned when no list exists at all.
    ''' </summary>
    Public ReadOnly Property AvailableGroupMemberLK As List(Of LKGroupMemberViewModel)
        Get
            ' A non-Nothing result from GetAvailableLK is used as the whole list, with no archive
            ' filter applied here.
            Dim _LK = GetAvailableLK(Of LKGroupMemberViewModel)()
            If _LK IsNot Nothing Then
                Return _LK.ToList()
            End If
            If GroupMemberLK IsNot Nothing Then
                ' Archived members are left out. For example, a list of three members with one
                ' archived yields two.
                Return GroupMemberLK.Where(Function(x) x.Archive = False).ToList()
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Academic year lookup list, taken from the parent collection when there is one and from
    ''' m_AcademicYearLK otherwise.
    ''' </summary>
    Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.AcademicYearLK
            End If
            Return m_AcademicYearLK
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Offers the academic years for the current date unless GetAvailableLK supplies a list. It
    ''' returns Nothing when there is no list.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim _LK = GetAvailableLK(Of LKAcademicYearViewModel)()
            If _LK IsNot Nothing Then
                Return _LK.ToList()
            End If
            If AcademicYearLK IsNot Nothing Then
                ' Date.Now is the local date and time, so the years offered depend on the
                ' machine's clock when this is read.
                Return AcademicYearLK.Where(Function(x) x.IsAcademicYearForDate(Date.Now)).ToList()
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Bursary lookup list, shared through the parent collection when there is one.
    ''' </summary>
    Public Property BursaryLK() As List(Of LKBursaryViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.BursaryLK
            End If
            Return m_BursaryLK
        End Get
        Set(ByVal value As List(Of LKBursaryViewModel))
            If ChangePropertyValue(m_BursaryLK, value, "") Then
                RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The bursaries and remissions offered for choice: those not archived, as the other lookup
    ''' lists' Available properties give them.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            ' A list from GetAvailableLK replaces the archive filter below.
            Dim _LK = GetAvailableLK(Of LKBursaryViewModel)()
            If _LK IsNot Nothing Then Return _LK.ToList()
            If BursaryLK IsNot Nothing Then Return BursaryLK.Where(Function(x) Not x.Archive).ToList()
            ' An empty list rather than Nothing, because Bursary2_IsChecked calls Count on this
            ' result.
            Return New List(Of LKBursaryViewModel)
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for remissions: GetAvailableLK first, then RemissionLK without archived
    ''' entries, then an empty list so Remission_IsChecked can call Count.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Dim _LK = GetAvailableLK(Of LKRemissionViewModel)()
            If _LK IsNot Nothing Then Return _LK.ToList()
            If RemissionLK IsNot Nothing Then Return RemissionLK.Where(Function(x) Not x.Archive).ToList()
            Return New List(Of LKRemissionViewModel)
        End Get
    End Property
End Class
