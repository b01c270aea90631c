' Presents one group-member billing record to bound views, giving each column a value property
' plus label, visibility and tooltip companions, and each money column a currency-text companion.
' Getters return fixed placeholders in design mode, otherwise read the typed item model when one
' is loaded, and otherwise read the LKGroupMemberBillingViewModel row by column name. Setters pass
' the new value through ChangePropertyValue, raise notifications for the column and any text
' derived from it, then flag the model, this item and, when attached, the parent collection as
' modified before handing the old value to PropertyModified. Bursary1_IsChecked drives the
' nullable Bursary1 from a check box, choosing the first available bursary when checked. Label,
' visibility and tooltip text come first from user hooks and fall back to built-in defaults.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberBillingViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection; assign it through the property so the base class's
    ''' ParentListCollection is updated with it.
    ''' </summary>
    Private m_ParentCollection As GroupMemberBillingViewModelCollection
    ''' <summary>
    ''' Lookup lists, one per lookup view model type; there is a single bursary list, while Bursary1
    ''' and Bursary2 each get their own selected-entry field of the same LKBursaryViewModel type
    ''' below.
    ''' </summary>
    Private m_GroupMemberLK As List(Of LKGroupMemberViewModel)
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    ''' <summary>
    ''' Selected lookup entries, each typed to the lookup class of the column it sits beside in
    ''' name.
    ''' </summary>
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    Private m_Remission_RemissionLK As LKRemissionViewModel
    Private m_Package_PackageLK As LKPackageViewModel
    Private m_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection

    Public Property ParentCollection As GroupMemberBillingViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As GroupMemberBillingViewModelCollection)
            ' Only a different collection gets past ChangePropertyValue, so the notification and
            ' the copy into ParentListCollection happen together; after a change made here both
            ' references name the same collection.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#Region " Item Model "
    ''' <summary>
    ''' No field of its own: this is a typed view of the base's ItemModelBase, so setting either
    ''' changes what the other returns. Option Strict Off lets the getter convert the base object
    ''' implicitly, which throws an InvalidCastException at run time if the base holds a model of
    ''' another type.
    ''' </summary>
    Public Overloads Property ItemModel As Models.GroupMemberBillingModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Models.GroupMemberBillingModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region


    ' ***** Class Members *****
    <VSEditor("tblGroupMemberBilling", "GroupMemberBilling")>
    Public Property GroupMemberBilling As System.Guid
        Get
            ' Source order is design mode, then the loaded item model, then the lookup row. The
            ' lookup column read for this key is "ID", not the property name, so renaming either
            ' side breaks the fallback.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.GroupMemberBilling
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of System.Guid)("ID")

            ' Reached when there is neither an item model nor a lookup row; for a Guid property
            ' Nothing becomes the type's default value rather than a null.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The old value is captured before ChangePropertyValue runs so PropertyModified can be
            ' given the pre-change value. The setter reads ItemModel with no null check, so it
            ' needs an item model loaded; an instance backed only by the lookup row throws here.
            Dim saveValue = ItemModel.GroupMemberBilling
            If ChangePropertyValue(ItemModel.GroupMemberBilling, value, "GroupMemberBilling") Then
                RaisePropertyChanged("GroupMemberBilling")
            End If
            ' These steps run on every assignment, not only when ChangePropertyValue reported a
            ' change, so writing back the same value still marks the model and this item as
            ' modified.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only when Attached is True, so a detached item can be
            ' edited without a parent; an attached item must have ParentCollection set or this
            ' line throws.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Receives the column name and the value captured before the change, not the new one.
            PropertyModified("GroupMemberBilling", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupMemberBilling_Label As String
        Get
            Dim lblDsc As String = ""
            ' UserGetLabelDsc fills lblDsc by reference and returns True when a user label exists;
            ' otherwise the text lookup is asked for the key, with the English default as its
            ' fallback.
            If Not UserGetLabelDsc("GroupMemberBilling", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("GroupMemberBilling", "Group Member Billing")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberBilling_Visible As Boolean
        Get
            ' The result of UserCodeCheckVisibility picks the branch. Under OnCondition both
            ' branches return True, so this column shows in every view mode; the columns further
            ' down differ only by hiding an empty value in ViewExisting.
            Select Case UserCodeCheckVisibility("GroupMemberBilling")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for visibility values not named in the cases above.
            Return False
        End Get
    End Property

    Public ReadOnly Property GroupMemberBilling_ToolTip As String
        Get
            ' UserDefinedToolTip may supply a custom tip.
            Dim retStr As String = UserDefinedToolTip("GroupMemberBilling")
            ' VB string comparison treats Nothing as equal to "", so a null result from the hook
            ' also falls back to the generated text.
            If retStr = "" Then
                retStr = "Enter GroupMemberBilling"
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "GroupMemberID")>
    Public Property GroupMemberID As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.GroupMemberID
            ' Unlike the record key, this lookup column has the same name as the property.
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of System.Guid)("GroupMemberID")

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Same write path as GroupMemberBilling: capture old value, gated notification,
            ' unconditional modified flags, then PropertyModified.
            Dim saveValue = ItemModel.GroupMemberID
            If ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                RaisePropertyChanged("GroupMemberID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("GroupMemberID", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("GroupMemberID", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("GroupMemberID", "Group Member ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            ' Shown in every view mode when the hook returns OnCondition, as both branches return
            ' True.
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("GroupMemberID")
            If retStr = "" Then
                retStr = "Enter GroupMemberID"
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "AcademicYear")>
    Public Property AcademicYear As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear
            ' The lookup row is read by the column name "AcademicYear", so a row lacking that
            ' column cannot serve this property.
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of System.Guid)("AcademicYear")

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Needs ItemModel loaded, like every setter in this class.
            Dim saveValue = ItemModel.AcademicYear
            If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                RaisePropertyChanged("AcademicYear")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AcademicYear", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("AcademicYear")
            If retStr = "" Then
                retStr = "Enter AcademicYear"
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Debtor")>
    Public Property Debtor As System.Guid
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Debtor
            ' Read from the lookup row only when no item model is present.
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of System.Guid)("Debtor")

            Return Nothing
        End Get
        Set(value As System.Guid)
            Dim saveValue = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The old Debtor Guid is what PropertyModified sees.
            PropertyModified("Debtor", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Debtor", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("Debtor")
            If retStr = "" Then
                retStr = "Enter Debtor"
            End If
            Return retStr
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim retStr As String = ""
            ' A user formatter takes precedence when it returns True.
            If Not UserGetFormattedValue("Cost", retStr) Then
                ' "{0:c}" formats as currency in the current culture; for example 1234.5 under
                ' en-US gives "$1,234.50". The text is built from Cost on every read, so it never
                ' goes stale by itself.
                retStr = String.Format("{0:c}", Cost)
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Cost")>
    Public Property Cost As Decimal
        Get
            ' Design mode returns 1 rather than 0 so the formatted text and the zero-hiding
            ' visibility rule both have a non-empty sample to render.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Cost
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("Cost")

            ' For Decimal, Nothing converts to 0, which Cost_Visible treats as empty in
            ' ViewExisting.
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim saveValue = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                RaisePropertyChanged("Cost")
                ' Cost_Formatted is derived from Cost, so it must be raised too or a binding on
                ' the formatted text keeps showing the old amount.
                RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Cost", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Cost", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        ' When viewing an existing record a zero cost is hidden: Cost 0 gives
                        ' False, Cost 25 gives True. In any other ViewMode the field is shown
                        ' whatever its value.
                        If Cost = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("Cost")
            If retStr = "" Then
                retStr = "Enter Cost"
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            ' Design mode returns a literal placeholder string so the editor has visible text.
            If Bootstrapper.isDesignMode Then Return "(DiscountDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DiscountDsc
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of String)("DiscountDsc")

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the model keeps its text, no notification is
            ' raised and nothing is marked modified. Assigning "" goes through the normal path and
            ' does clear the text.
            If value IsNot Nothing Then
                Dim saveValue = ItemModel.DiscountDsc
                If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    RaisePropertyChanged("DiscountDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DiscountDsc", saveValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("DiscountDsc", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        ' Because Nothing equals "" in VB, both a null and an empty description
                        ' hide the field when viewing an existing record.
                        If DiscountDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("DiscountDsc")
            If retStr = "" Then
                retStr = "Enter DiscountDsc"
            End If
            Return retStr
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim retStr As String = ""
            ' Same precedence as Cost_Formatted: user formatter first, then culture currency text.
            If Not UserGetFormattedValue("Discount", retStr) Then
                retStr = String.Format("{0:c}", Discount)
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Discount
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("Discount")

            ' Falls back to 0 with no model and no lookup row.
            Return Nothing
        End Get
        Set(value As Decimal)
            Dim saveValue = ItemModel.Discount
            If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                RaisePropertyChanged("Discount")
                ' Discount_Formatted is derived from Discount and is refreshed alongside it.
                RaisePropertyChanged("Discount_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Discount", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Discount", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        ' A zero discount is hidden only in ViewExisting; for example Discount 0
                        ' gives False there but True in any other mode.
                        If Discount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("Discount")
            If retStr = "" Then
                retStr = "Enter Discount"
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Bursary1")>
    Public Property Bursary1 As System.Nullable(Of System.Guid)
        Get
            ' The design-mode Guid widens to a Nullable that has a value, so in design mode
            ' Bursary1_IsChecked reads as checked.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary1
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of System.Nullable(Of System.Guid))("Bursary1")

            ' Here Nothing gives a Nullable with no value, which Bursary1_IsChecked reads as
            ' unchecked.
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Unlike DiscountDsc, a Nothing assignment is not filtered out, because no value is
            ' the valid "no bursary" state; it is recorded and marked modified like any other
            ' change.
            Dim saveValue = ItemModel.Bursary1
            If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then
                RaisePropertyChanged("Bursary1")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Bursary1", saveValue, True)
        End Set
    End Property


    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Bursary1", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of Bursary1 with no backing field: checked means Bursary1 has a value.
    ''' </summary>
    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(value As Boolean)
            ' PropertyModified receives the old checked state, a Boolean, rather than the old
            ' Guid.
            Dim saveValue = Bursary1.HasValue
            If Not value Then
                ' Clearing goes through the Bursary1 setter, so it raises Bursary1, marks the
                ' model modified and reports the old Guid.
                Bursary1 = Nothing
            Else
                ' Set to first value
                If AvailableBursaryLK.Count = 0 Then
                    ' With no bursaries available only a message is shown and Bursary1 keeps no
                    ' value, so the getter still returns False; the Bursary1_IsChecked
                    ' notification raised afterwards lets a bound check box re-read that and
                    ' revert.
                    DisplayMessage("Select " & Bursary1_Label,
                                   "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Checking selects index 0 of AvailableBursaryLK. This also runs when the box
                    ' was already checked, so it replaces whichever bursary was chosen with the
                    ' first one.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            ' Raised on every set, whichever branch ran.
            RaisePropertyChanged("Bursary1_IsChecked")
            ' Bursary1_Visible depends on Bursary1.HasValue in ViewExisting, so it must be
            ' refreshed whenever the checked state may have changed.
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified("Bursary1_IsChecked", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        ' With no bursary set, the field is hidden when viewing an existing record
                        ' and shown in every other mode.
                        If Not Bursary1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("Bursary1")
            If retStr = "" Then
                retStr = "Enter Bursary1"
            End If
            Return retStr
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim retStr As String = ""
            If Not UserGetFormattedValue("Bursary1Amt", retStr) Then
                ' Same culture currency formatting as Cost_Formatted, applied to Bursary1Amt.
                retStr = String.Format("{0:c}", Bursary1Amt)
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary1Amt
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of Decimal)("Bursary1Amt")

            Return Nothing
        End Get
        Set(value As Decimal)
            Dim saveValue = ItemModel.Bursary1Amt
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                RaisePropertyChanged("Bursary1Amt")
                ' Keeps Bursary1Amt_Formatted in step with the amount.
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Bursary1Amt", saveValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NotInAnyCase : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnCondition
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        ' The amount is judged on its own: with Bursary1 set but Bursary1Amt 0,
                        ' Bursary1 shows while the amount is hidden in ViewExisting.
                        If Bursary1Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim retStr As String = UserDefinedToolTip("Bursary1Amt")
            If retStr = "" Then
                retStr = "Enter Bursary1Amt"
            End If
            Return retStr
        End Get
    End Property

    <VSEditor("tblGroupMemberBilling", "Bursary2")>
    Public Property Bursary2 As System.Nullable(Of System.Guid)
        Get
            ' Same nullable handling as Bursary1; design mode yields a value and the final
            ' fallback yields none.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary2
            If LKGroupMemberBillingViewModel IsNot Nothing Then Return LKGroupMemberBillingViewModel.GetValue(Of System.Nullable(Of System.Guid))("Bursary2")

            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Same write path as Bursary1, so assigning Nothing clears the bursary and is recorded
            ' as a modification.
            Dim saveValue = ItemModel.Bursary2
            If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then
                RaisePropertyChanged("Bursary2")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Bursary2", saveValue, True)
        End Set
    End Property


    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim lblDsc As String = ""
            ' The user hook wins; otherwise the text lookup for "Bursary2" falls back to "Bursary
            ' 2".
            If Not UserGetLabelDsc("Bursary2", lblDsc) Then
                lblDsc = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return lblDsc
        End Get
    End Property


End Class
