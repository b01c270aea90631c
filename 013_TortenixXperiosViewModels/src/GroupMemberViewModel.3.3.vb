' Binds the fields of one group-member record to the UI. Each field has a value property plus
' companion properties for its label and visibility, and most fields also have a tooltip; money
' and date fields add a formatted string. Getters read ItemModel when one is attached, otherwise
' LKGroupMemberViewModel by a string key through BaseViewModel.GetValue, and return fixed
' placeholders in design mode. Setters write only through ItemModel, raise change notifications,
' flag the item, parent collection and view model as modified, then report the old value to
' PropertyModified. Companion properties ask user hooks first and fall back to built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports System.ComponentModel

Partial Public Class GroupMemberViewModel

#Region "Debtor Property"

    Public Overrides Property Debtor As Guid?
        Get
            ' Each getter in this file follows the same order: design mode, then ItemModel, then
            ' LKGroupMemberViewModel. Debtor is a nullable Guid, so with neither source present
            ' the chain yields Nothing, HasValue is False and Debtor_IsChecked reads False.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.Debtor, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Guid?)("Debtor"), Nothing)))
        End Get
        Set(ByVal value As Guid?)
            ' With no ItemModel the assignment is dropped silently. No setter in this file ever
            ' writes to LKGroupMemberViewModel, so values reached through the lookup path cannot
            ' be edited here.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' This value is captured before ChangePropertyValue runs, so PropertyModified at the
            ' end receives the value from before this call, not the new one.
            Dim oldValue As Guid? = ItemModel.Debtor
            ' Notifications are raised only when ChangePropertyValue returns True. Debtor_Visible
            ' is included because its List-view default depends on whether Debtor is Nothing.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
                RaisePropertyChanged("Debtor_DebtorLK")
            End If

            ' This runs whether or not ChangePropertyValue reported a change. Assigning the value
            ' a field already holds still marks the item, the parent collection and this view
            ' model as modified.
            ItemModel.MarkAsModified()

            ' ParentCollection is touched only while Attached, so a detached view model flags only
            ' itself and its ItemModel.
            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            ' This is the last step, after every modified flag is already set, so a
            ' PropertyModified handler sees the new value in ItemModel and the old one as its
            ' argument.
            PropertyModified(Of Guid?)("Debtor", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim langDsc As String = ""
            ' When the user hook returns True, its text is the label. Otherwise the language table
            ' is asked with the field key and an English fallback text.
            If Not UserGetLabelDsc("Debtor", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The state is read before any change, so unchecking a set Debtor reports True as the
            ' old value.
            Dim oldValue As Boolean = Debtor.HasValue
            ' Unchecking clears Debtor through its own setter, which does nothing when ItemModel
            ' is Nothing. Checking leaves Debtor untouched, so the getter stays False until a
            ' Debtor is actually assigned.
            If Not value Then
                Debtor = Nothing
            End If
            ' These two notifications are raised on every set, even when nothing changed.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified(Of Boolean)("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final, UseDefault falls through to the
            ' built-in rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In List view a Debtor of Nothing is hidden; every other view mode shows the
                    ' field whether or not it is set.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(Debtor Is Nothing, False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            ' Whatever UserDefinedToolTip returns is the tooltip, including an empty string.
            ' Unlike labels, there is no language-table fallback.
            Dim userDefined As String = UserDefinedToolTip("Debtor")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "Discount Property"

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim formattedVal As String = ""
            ' A user hook may supply the text. Otherwise the currency format of the current
            ' culture is used; for example, 12.5 under en-US becomes $12.50.
            If Not UserGetFormattedValue("Discount", formattedVal) Then
                formattedVal = String.Format("{0:c}", Discount)
            End If

            Return formattedVal
        End Get
    End Property

    Public Overrides Property Discount As Decimal
        Get
            ' For Decimal the trailing Nothing converts to 0D, so with no model and no lookup the
            ' field reads as zero rather than empty.
            Return If(Bootstrapper.IsDesignMode, 1D, If(ItemModel IsNot Nothing, ItemModel.Discount, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Decimal)("Discount"), Nothing)))
        End Get
        Set(ByVal value As Decimal)
            ' As with Debtor, a missing ItemModel makes the whole setter a no-op, including the
            ' modified flags and PropertyModified.
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As Decimal = ItemModel.Discount
            ' Discount_Formatted is raised alongside Discount so bound text showing the currency
            ' string refreshes with the number.
            If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                RaisePropertyChanged("Discount")
                RaisePropertyChanged("Discount_Formatted")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of Decimal)("Discount", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("Discount", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Zero counts as empty here: in List view a Discount of 0 is hidden and 0.01
                    ' is shown, while other view modes always show it.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(Discount = 0, False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("Discount")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "DiscountDsc Property"

    Public Overrides Property DiscountDsc As String
        Get
            ' Being a String, this chain can return Nothing when neither ItemModel nor the lookup
            ' is present.
            Return If(Bootstrapper.IsDesignMode, "(DiscountDsc Value)", If(ItemModel IsNot Nothing, ItemModel.DiscountDsc, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of String)("DiscountDsc"), Nothing)))
        End Get
        Set(ByVal value As String)
            ' String setters also reject Nothing. The stored value can be set to "" but never
            ' cleared to Nothing through this property, and a Nothing assignment leaves every
            ' modified flag unchanged.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As String = ItemModel.DiscountDsc
            ' Only DiscountDsc itself is notified; this field has no formatted companion to
            ' refresh.
            If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                RaisePropertyChanged("DiscountDsc")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of String)("DiscountDsc", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("DiscountDsc", langDsc) Then
                ' The fallback text is the same one Discount_Label uses, so both fields read
                ' "Discount" unless a hook or the language table tells them apart.
                langDsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' VB string equality treats Nothing as equal to "", so a DiscountDsc that is
                    ' either Nothing or "" is hidden in List view.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(DiscountDsc = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("DiscountDsc")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "Experience Property"

    Public Overrides Property Experience As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Experience Value)", If(ItemModel IsNot Nothing, ItemModel.Experience, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of String)("Experience"), Nothing)))
        End Get
        Set(ByVal value As String)
            ' As with DiscountDsc, Nothing is ignored, and so is any assignment made before an
            ' ItemModel exists.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As String = ItemModel.Experience
            If ChangePropertyValue(ItemModel.Experience, value, "Experience") Then
                RaisePropertyChanged("Experience")
            End If

            ' This is reached for any non-Nothing string, so assigning the same text again still
            ' flags the record as modified.
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of String)("Experience", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Experience_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("Experience", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides ReadOnly Property Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' An Experience that is Nothing or "" counts as empty and is hidden in List
                    ' view.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(Experience = "", False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Experience_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("Experience")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "Fee Property"

    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim formattedVal As String = ""
            If Not UserGetFormattedValue("Fee", formattedVal) Then
                ' This uses the current culture for the currency symbol and decimals, like
                ' Discount_Formatted; FinishDate_Formatted uses the UI culture instead.
                formattedVal = String.Format("{0:c}", Fee)
            End If

            Return formattedVal
        End Get
    End Property

    Public Overrides Property Fee As Decimal
        Get
            ' If only the lookup view model is present, the value comes from its "Fee" key, and a
            ' missing ItemModel makes Fee read-only in effect because the setter exits.
            Return If(Bootstrapper.IsDesignMode, 1D, If(ItemModel IsNot Nothing, ItemModel.Fee, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Decimal)("Fee"), Nothing)))
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As Decimal = ItemModel.Fee
            If ChangePropertyValue(ItemModel.Fee, value, "Fee") Then
                RaisePropertyChanged("Fee")
                RaisePropertyChanged("Fee_Formatted")
            End If

            ' This sequence is shared by every setter here: mark ItemModel, then the parent
            ' collection if attached, then this view model, then call PropertyModified.
            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of Decimal)("Fee", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Fee_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("Fee", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides ReadOnly Property Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A Fee of exactly 0 is hidden in List view; any non-zero amount, negative
                    ' included, is shown.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(Fee = 0, False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Fee_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("Fee")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "FinishDate Property"

    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim formattedVal As String = ""
            If Not UserGetFormattedValue("FinishDate", formattedVal) Then
                ' Nothing formats as an empty string. Otherwise the pattern gives a two-digit day,
                ' the current UI culture's abbreviated month name and a two-digit year, joined by
                ' hyphens.
                formattedVal = If(FinishDate Is Nothing, "", String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate))
            End If

            Return formattedVal
        End Get
    End Property

    Public Overrides Property FinishDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode, New Date?(CType("01-Jan-2000", Date)), If(ItemModel IsNot Nothing, ItemModel.FinishDate, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Date?)("FinishDate"), Nothing)))
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As Date? = ItemModel.FinishDate
            ' FinishDate_Visible is raised with the value because the List-view default depends on
            ' whether a date is set.
            If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
                RaisePropertyChanged("FinishDate")
                RaisePropertyChanged("FinishDate_Formatted")
                RaisePropertyChanged("FinishDate_Visible")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of Date?)("FinishDate", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("FinishDate", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides Property FinishDate_IsChecked As Boolean
        Get
            Return FinishDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old state is captured first because the next line changes FinishDate through its
            ' setter.
            Dim oldValue As Boolean = FinishDate.HasValue
            ' Checking always stamps today's date with the time part removed, replacing any date
            ' already set; unchecking clears it. Either way the FinishDate setter runs its own
            ' notifications and modified flags before the lines below.
            FinishDate = If(value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")

            ' PropertyModified is called twice per toggle: once for FinishDate inside its setter,
            ' then here for FinishDate_IsChecked.
            PropertyModified(Of Boolean)("FinishDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In List view a FinishDate of Nothing is hidden; in any other mode the field
                    ' is shown, so it can be checked to add a date.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(FinishDate Is Nothing, False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("FinishDate")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "GoodsValue Property"

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim formattedVal As String = ""
            If Not UserGetFormattedValue("GoodsValue", formattedVal) Then
                ' The value is formatted as currency like Fee and Discount, unless the user hook
                ' supplies its own text.
                formattedVal = String.Format("{0:c}", GoodsValue)
            End If

            Return formattedVal
        End Get
    End Property

    Public Overrides Property GoodsValue As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, 1D, If(ItemModel IsNot Nothing, ItemModel.GoodsValue, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Decimal)("GoodsValue"), Nothing)))
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As Decimal = ItemModel.GoodsValue
            ' Both GoodsValue and GoodsValue_Formatted are notified, but only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of Decimal)("GoodsValue", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property GoodsValue_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("GoodsValue", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return langDsc
        End Get
    End Property

    Public Overrides ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A zero GoodsValue counts as empty and is hidden in List view.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.List, If(GoodsValue = 0, False, True), True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("GoodsValue")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "GroupID Property"

    <VSEditor("tblGroupMember", "GroupID")>
    Public Property GroupID As Guid
        Get
            ' ItemModel.GroupID is nullable, so an empty GroupID on an attached model reads as
            ' Guid.Empty. With no model and no lookup, Nothing becomes Guid.Empty because the
            ' result type is the non-nullable Guid.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.GroupID.GetValueOrDefault(), If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Guid)("GroupID"), Nothing)))
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If

            ' An empty stored GroupID is recorded as Guid.Empty for the old value.
            Dim oldValue As Guid = ItemModel.GroupID.GetValueOrDefault()
            ' The call is typed as Guid? because ItemModel.GroupID is nullable. The Guid argument
            ' widens, so a value written through this setter is never Nothing.
            If ChangePropertyValue(Of Guid?)(ItemModel.GroupID, value, "GroupID") Then
                RaisePropertyChanged("GroupID")
                RaisePropertyChanged("GroupID_GroupIDLK")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            ' The old value is reported as Guid rather than Guid?, matching this property's type
            ' instead of the model field's.
            PropertyModified(Of Guid)("GroupID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("GroupID", langDsc) Then
                ' A user hook can replace the label; otherwise the key "GroupID" is looked up with
                ' "Group ID" as the fallback.
                langDsc = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If

            Return langDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The inner Select has only Case Else, so under UseDefault GroupID is shown in
                    ' every view mode, List included, even when it holds no real value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID_ToolTip As String
        Get
            Dim userDefined As String = UserDefinedToolTip("GroupID")
            If userDefined = "" Then
                userDefined = ""
            End If

            Return userDefined
        End Get
    End Property

#End Region

#Region "GroupMemberID Property"

    <VSEditor("tblGroupMember", "GroupMemberID")>
    Public Property GroupMemberID As Guid
        Get
            ' Unlike every other field here, the lookup path asks GetValue for the key "ID" rather
            ' than the property's own name.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel IsNot Nothing, ItemModel.GroupMemberID, If(LKGroupMemberViewModel IsNot Nothing, (CType(LKGroupMemberViewModel, BaseViewModel)).GetValue(Of Guid)("ID"), Nothing)))
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If

            Dim oldValue As Guid = ItemModel.GroupMemberID
            ' Only GroupMemberID itself is notified; no visibility or formatted property depends
            ' on it.
            If ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                RaisePropertyChanged("GroupMemberID")
            End If

            ItemModel.MarkAsModified()

            If Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True

            PropertyModified(Of Guid)("GroupMemberID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("GroupMemberID", langDsc) Then
                ' The fallback text is "Group Member ID" when no hook or language entry applies.
                langDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If

            Return langDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' As with GroupID, there is no empty-value rule, so the identifier shows in
                    ' all view modes unless user code returns Hide.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
