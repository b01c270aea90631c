Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Form Property Access Methods"

#Region " Property: Debtor"

    '''<summary>
    ''' The LookupCombo view should implement a 'Blank Check box' such that if assigned a null value,
    ''' then the value of the property passed to the view will default to an empty Guid "00000000-0000-0000-0000-000000000000",
    ''' therefore the set routine must cater for the setting of a value of null/nothing
    '''</summary>
    ''' <value>Reflects the value of property Debtor</value>
    ''' <remarks>Object's property may not be set to nothing if the underlying database field does not allow nulls</remarks>
    <VSEditor("tblApplication", "Debtor")>
    Public Property Debtor() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed non-null Guid is returned, so HasValue is True and
                ' the designer shows the lookup as set and visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor IsNot Nothing Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without an ItemModel the assigned value is dropped: no notification is raised
            ' and no modified flag is set.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified gets the value from before the edit rather than the new
                ' one.
                Dim oldValue As Guid? = ItemModel.Debtor
                ' Property-changed notifications are raised only when ChangePropertyValue
                ' reports a real change. The modified flags below are set either way.
                If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    ' Debtor_Visible is raised together with Debtor because in Edit mode its
                    ' result depends on whether Debtor is Nothing.
                    RaisePropertyChanged("Debtor_Visible")
                End If
                ' The item is marked modified even when ChangePropertyValue reports no change.
                ' Assigning the value that is already stored still makes the record dirty and
                ' is still passed to PropertyModified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it.
                ' This item's own Modified flag is always set.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim lText As String = ""
            ' A label supplied by user code takes precedence. Otherwise the language string
            ' for the key "Debtor" is used, with the second argument as the default text.
            If Not UserGetLabelDsc("Debtor", lText) Then lText = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' The LookupCombo view should implement a 'Blank Check box' such that if assigned a null value,
    ''' then the value of the property passed to the view will default to an empty Guid "00000000-0000-0000-0000-000000000000",
    ''' therefore the set routine must cater for the setting of a value of null/nothing
    '''</summary>
    ''' <value>Reflects the value of property Debtor</value>
    ''' <remarks>Object's property may not be set to nothing if the underlying database field does not allow nulls</remarks>
    Public Property Debtor_IsChecked() As Boolean
        Get
            ' The check box state is not stored anywhere. It is derived each time from whether
            ' Debtor holds a value.
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read before Debtor is assigned so PropertyModified receives the
            ' state from before the edit.
            Dim oldValue As Boolean = Debtor.HasValue
            If value = False Then
                Debtor = Nothing
            End If
            ' The view re-reads the check box and the visibility after the assignment, because
            ' both are derived from Debtor.HasValue.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    '''<summary>
    ''' Reflects the visibility of the LookupCombo view. The visibility of this control
    ''' should depend the value returned by the Debtor.
    ''' If the Debtor is Visible, but the Debtor_IsChecked = false, then the Debtor
    ''' is disabled for edit
    '''</summary>
    ''' <value>Reflects the visibility of the LookupCombo`Debtor' view</value>
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            ' User code decides visibility first. Hidden and Visible are final.
            ' ProcessSpecific shows the field everywhere except Edit mode, where it appears
            ' only when Debtor has a value.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Debtor Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any result other than the three handled values falls through to here and hides
            ' the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            ' A tooltip supplied by user code is returned as it is. An empty result leaves the
            ' control without a tooltip.
            Dim lText As String = UserDefinedToolTip("Debtor")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: GAAgreed"

    '''<value>Reflects the value of property GAAgreed</value>
    ''' <remarks>Object's property may not be set to nothing</remarks>
    <VSEditor("tblApplication", "GAAgreed")>
    Public Property GAAgreed() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GAAgreed
            Else
                ' Nothing converts to False for a Boolean, so without an ItemModel the check
                ' box reads as unchecked.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.GAAgreed
                If ChangePropertyValue(ItemModel.GAAgreed, value, "GAAgreed") Then
                    RaisePropertyChanged("GAAgreed")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GAAgreed", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GAAgreed_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("GAAgreed", lText) Then lText = XperiosLanguage.GetLanguageString("GAAgreed", "GAAgreed")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' Reflects the visibility of the CheckBoxBase view.
    ''' </summary>
    ''' <value>Reflects the visibility of the CheckBox`GAAgreed' view</value>
    Public ReadOnly Property GAAgreed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GAAgreed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    ' In Edit mode the Edit-mode branch is empty, so ProcessSpecific shows the
                    ' check box in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    Else
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GAAgreed_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("GAAgreed")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: GAAsked"

    '''<value>Reflects the value of property GAAsked</value>
    ''' <remarks>Object's property may not be set to nothing</remarks>
    <VSEditor("tblApplication", "GAAsked")>
    Public Property GAAsked() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GAAsked
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.GAAsked
                If ChangePropertyValue(ItemModel.GAAsked, value, "GAAsked") Then
                    RaisePropertyChanged("GAAsked")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GAAsked", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GAAsked_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("GAAsked", lText) Then lText = XperiosLanguage.GetLanguageString("GAAsked", "GAAsked")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' Reflects the visibility of the CheckBoxBase view.
    ''' </summary>
    ''' <value>Reflects the visibility of the CheckBox`GAAsked' view</value>
    Public ReadOnly Property GAAsked_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GAAsked")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    ' In Edit mode the Edit-mode branch is empty, so ProcessSpecific shows the
                    ' check box in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    Else
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GAAsked_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("GAAsked")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: GoodsValue"

    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim lText As String = ""
            ' A user-supplied format wins. Otherwise "{0:c}" formats as currency in the
            ' current culture, for example 1234.5 under en-US gives "$1,234.50".
            If Not UserGetFormattedValue("GoodsValue", lText) Then lText = String.Format("{0:c}", Me.GoodsValue)
            Return lText
        End Get
    End Property

    '''<value>Reflects the value of property GoodsValue</value>
    ''' <remarks>Object's property may not be set to nothing</remarks>
    <VSEditor("tblApplication", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode the value 1 is returned, which is nonzero and keeps the field
                ' visible under ProcessSpecific in Edit mode.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GoodsValue
            Else
                ' Nothing converts to 0 for a Decimal. Without an ItemModel the value
                ' therefore reads as zero, which also hides the field under ProcessSpecific in
                ' Edit mode.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.GoodsValue
                If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                    RaisePropertyChanged("GoodsValue")
                    ' GoodsValue_Formatted is derived from GoodsValue, so it is raised with it
                    ' to refresh the displayed text.
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GoodsValue", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim lText As String = ""
            ' The language key stays "GoodsValue" while the default text is spaced for
            ' display. A translation is looked up by the key, not by the default.
            If Not UserGetLabelDsc("GoodsValue", lText) Then lText = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' Reflects the visibility of the NumericEntryBase view.
    ''' </summary>
    ''' <value>Reflects the visibility of the NumericEntry`GoodsValue' view</value>
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Under ProcessSpecific in Edit mode a zero goods value hides the
                        ' field, and any nonzero amount, including a negative one, shows it.
                        If GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("GoodsValue")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: InitialEmailSent"

    '''<value>Reflects the value of property InitialEmailSent</value>
    ''' <remarks>Object's property may not be set to nothing</remarks>
    <VSEditor("tblApplication", "InitialEmailSent")>
    Public Property InitialEmailSent() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InitialEmailSent
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.InitialEmailSent
                If ChangePropertyValue(ItemModel.InitialEmailSent, value, "InitialEmailSent") Then
                    RaisePropertyChanged("InitialEmailSent")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InitialEmailSent", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InitialEmailSent_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("InitialEmailSent", lText) Then lText = XperiosLanguage.GetLanguageString("InitialEmailSent", "Initial Email Sent")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' Reflects the visibility of the CheckBoxBase view.
    ''' </summary>
    ''' <value>Reflects the visibility of the CheckBox`InitialEmailSent' view</value>
    Public ReadOnly Property InitialEmailSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InitialEmailSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    ' In Edit mode the Edit-mode branch is empty, so ProcessSpecific shows the
                    ' check box in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    Else
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InitialEmailSent_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("InitialEmailSent")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: InterestSource"

    '''<summary>
    ''' The LookupCombo view should implement a 'Blank Check box' such that if assigned a null value,
    ''' then the value of the property passed to the view will default to an empty Guid "00000000-0000-0000-0000-000000000000",
    ''' therefore the set routine must cater for the setting of a value of null/nothing
    '''</summary>
    ''' <value>Reflects the value of property InterestSource</value>
    ''' <remarks>Object's property may not be set to nothing if the underlying database field does not allow nulls</remarks>
    <VSEditor("tblApplication", "InterestSource")>
    Public Property InterestSource() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InterestSource IsNot Nothing Then
                    Return ItemModel.InterestSource
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.InterestSource
                If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_Visible")
                    ' The lookup-selection property is notified as well, so the combo shows
                    ' the entry that matches the new InterestSource.
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InterestSource", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InterestSource_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("InterestSource", lText) Then lText = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' The LookupCombo view should implement a 'Blank Check box' such that if assigned a null value,
    ''' then the value of the property passed to the view will default to an empty Guid "00000000-0000-0000-0000-000000000000",
    ''' therefore the set routine must cater for the setting of a value of null/nothing
    '''</summary>
    ''' <value>Reflects the value of property InterestSource</value>
    ''' <remarks>Object's property may not be set to nothing if the underlying database field does not allow nulls</remarks>
    Public Property InterestSource_IsChecked() As Boolean
        Get
            ' The check box state is derived from InterestSource each time, so it cannot
            ' disagree with the stored value.
            Return InterestSource.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read before any change so PropertyModified records the state
            ' the user saw.
            Dim oldValue As Boolean = InterestSource.HasValue
            If value = False Then
                InterestSource = Nothing
            Else
                ' Checking the box needs a lookup entry to preselect. With an empty list the
                ' user is only shown a message, and InterestSource stays Nothing.
                If AvailableInterestSourceLK.Count = 0 Then
                    ' The message title reuses the field's current label, so a user-defined
                    ' label also appears here.
                    BaseViewModel.DisplayMessage("Select " & InterestSource_Label,
                                                 "No 'Interest Sources' found. Please close this form " &
                                                 "and define at least one 'Interest Source' in order " &
                                                 "to select this option")
                Else
                    ' The first available lookup entry becomes the initial selection when the
                    ' box is checked. The user can change it afterwards in the combo.
                    InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
            End If
            ' This notification is raised on both branches. When no entry could be chosen, the
            ' view re-reads InterestSource_IsChecked, gets False from HasValue, and the box
            ' goes back to unchecked.
            RaisePropertyChanged("InterestSource_IsChecked")
            RaisePropertyChanged("InterestSource_Visible")
            PropertyModified("InterestSource_IsChecked", oldValue, True)
        End Set
    End Property

    '''<summary>
    ''' Reflects the visibility of the LookupCombo view. The visibility of this control
    ''' should depend the value returned by the InterestSource.
    ''' If the InterestSource is Visible, but the InterestSource_IsChecked = false, then the InterestSource
    ''' is disabled for edit
    '''</summary>
    ''' <value>Reflects the visibility of the LookupCombo`InterestSource' view</value>
    Public ReadOnly Property InterestSource_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Under ProcessSpecific in Edit mode the combo is hidden while no
                        ' interest source is set.
                        If InterestSource Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InterestSource_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("InterestSource")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: InvoiceTransID"

    '''<summary>
    ''' The LookupCombo view should implement a 'Blank Check box' such that if assigned a null value,
    ''' then the value of the property passed to the view will default to an empty Guid "00000000-0000-0000-0000-000000000000",
    ''' therefore the set routine must cater for the setting of a value of null/nothing
    '''</summary>
    ''' <value>Reflects the value of property InvoiceTransID</value>
    ''' <remarks>Object's property may not be set to nothing if the underlying database field does not allow nulls</remarks>
    <VSEditor("tblApplication", "InvoiceTransID")>
    Public Property InvoiceTransID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InvoiceTransID IsNot Nothing Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.InvoiceTransID
                If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    RaisePropertyChanged("InvoiceTransID")
                    RaisePropertyChanged("InvoiceTransID_Visible")
                    ' The lookup-selection property is notified as well, so the combo shows
                    ' the entry that matches the new InvoiceTransID.
                    RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InvoiceTransID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", lText) Then lText = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' The LookupCombo view should implement a 'Blank Check box' such that if assigned a null value,
    ''' then the value of the property passed to the view will default to an empty Guid "00000000-0000-0000-0000-000000000000",
    ''' therefore the set routine must cater for the setting of a value of null/nothing
    '''</summary>
    ''' <value>Reflects the value of property InvoiceTransID</value>
    ''' <remarks>Object's property may not be set to nothing if the underlying database field does not allow nulls</remarks>
    Public Property InvoiceTransID_IsChecked() As Boolean
        Get
            ' The check box state is derived from InvoiceTransID each time, so it cannot
            ' disagree with the stored value.
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = InvoiceTransID.HasValue
            ' Only unchecking has an effect here: it clears the value. Checking assigns
            ' nothing, so the getter still returns False until a transaction ID is chosen
            ' through the lookup.
            If value = False Then
                InvoiceTransID = Nothing
            End If
            ' The notifications are raised whether or not the value changed, so the bound
            ' check box always re-reads the state derived from HasValue.
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified("InvoiceTransID_IsChecked", oldValue, True)
        End Set
    End Property

    '''<summary>
    ''' Reflects the visibility of the LookupCombo view. The visibility of this control
    ''' should depend the value returned by the InvoiceTransID.
    ''' If the InvoiceTransID is Visible, but the InvoiceTransID_IsChecked = false, then the InvoiceTransID
    ''' is disabled for edit
    '''</summary>
    ''' <value>Reflects the visibility of the LookupCombo`InvoiceTransID' view</value>
    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Under ProcessSpecific in Edit mode the combo is hidden while no
                        ' invoice transaction is set.
                        If InvoiceTransID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("InvoiceTransID")
            ' Unlike the other tooltips, an empty user tooltip falls back to a language string
            ' under its own "_ToolTip" key, with an empty default.
            If lText = "" Then lText = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            Return lText
        End Get
    End Property
#End Region

#Region " Property: IPAddress"

    '''<value>Reflects the value of property IPAddress</value>
    ''' <remarks>Object's property may be set to nothing</remarks>
    <VSEditor("tblApplication", "IPAddress", MaxLength:=20)>
    Public Property IPAddress() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this placeholder text is shown. It is not an empty string, so
                ' ProcessSpecific visibility in Edit mode stays True.
                Return "(IPAddress Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IPAddress
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' An assignment of Nothing is ignored entirely. No notification is raised and
            ' nothing is marked as modified. An empty string is still stored, so the view can
            ' clear the field that way.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.IPAddress
                    ' ChangePropertyValue stores the text as given. Any limit of 20 characters
                    ' comes only from the VSEditor attribute, not from this setter.
                    If ChangePropertyValue(ItemModel.IPAddress, value, "IPAddress") Then
                        RaisePropertyChanged("IPAddress")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("IPAddress", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IPAddress_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("IPAddress", lText) Then lText = XperiosLanguage.GetLanguageString("IPAddress", "IPAddress")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' Reflects the visibility of the StringEntryBase view.
    ''' </summary>
    ''' <value>Reflects the visibility of the StringEntry`IPAddress' view</value>
    Public ReadOnly Property IPAddress_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IPAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Visual Basic, string equality treats Nothing as equal to an empty
                        ' string, so a missing address hides the field in Edit mode just as an
                        ' empty one does.
                        If IPAddress = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IPAddress_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("IPAddress")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: PaidAmount"

    Public ReadOnly Property PaidAmount_Formatted() As String
        Get
            Dim lText As String = ""
            ' A user-supplied format wins. Otherwise "{0:c}" formats as currency in the
            ' current culture, for example 0 under en-US gives "$0.00".
            If Not UserGetFormattedValue("PaidAmount", lText) Then lText = String.Format("{0:c}", Me.PaidAmount)
            Return lText
        End Get
    End Property

    '''<value>Reflects the value of property PaidAmount</value>
    ''' <remarks>Object's property may not be set to nothing</remarks>
    <VSEditor("tblApplication", "PaidAmount")>
    Public Property PaidAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaidAmount
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.PaidAmount
                If ChangePropertyValue(ItemModel.PaidAmount, value, "PaidAmount") Then
                    RaisePropertyChanged("PaidAmount")
                    ' PaidAmount_Formatted is derived from PaidAmount, so it is raised with it
                    ' to refresh the displayed text.
                    RaisePropertyChanged("PaidAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("PaidAmount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaidAmount_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("PaidAmount", lText) Then lText = XperiosLanguage.GetLanguageString("PaidAmount", "Paid Amount")
            Return lText
        End Get
    End Property

    '''<summary>
    ''' Reflects the visibility of the NumericEntryBase view.
    ''' </summary>
    ''' <value>Reflects the visibility of the NumericEntry`PaidAmount' view</value>
    Public ReadOnly Property PaidAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ProcessSpecific
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Under ProcessSpecific in Edit mode a zero paid amount hides the
                        ' field, and any nonzero amount, including a negative one, shows it.
                        If PaidAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaidAmount_ToolTip() As String
        Get
            Dim lText As String = UserDefinedToolTip("PaidAmount")
            If lText = "" Then lText = ""
            Return lText
        End Get
    End Property
#End Region

#Region " Property: PaymentOptionNo"

    '''<value>Reflects the value of property PaymentOptionNo</value>
    ''' <remarks>Object's property may not be set to nothing</remarks>
    <VSEditor("tblApplication", "PaymentOptionNo")>
    Public Property PaymentOptionNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentOptionNo
            Else
                ' Nothing converts to 0 for an Integer, so without an ItemModel the option
                ' number reads as 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.PaymentOptionNo
                ' Any Integer is accepted here, including 0 and negative numbers, since no
                ' range check is made before the value is stored.
                If ChangePropertyValue(ItemModel.PaymentOptionNo, value, "PaymentOptionNo") Then
                    RaisePropertyChanged("PaymentOptionNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("PaymentOptionNo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentOptionNo_Label() As String
        Get
            Dim lText As String = ""
            If Not UserGetLabelDsc("PaymentOptionNo", lText) Then lText = XperiosLanguage.GetLanguageString("PaymentOptionNo", "Payment Option No")
            Return lText
        End Get
    End Property

#End Region

#End Region

End Class
