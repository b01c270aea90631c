' Exposes the fields of an event delegate record (amounts, a discount code, descriptive text,
' identifiers and a finish date) as bindable view-model properties, each with companion label,
' visibility, tooltip or formatted-text members. Every getter reads from ItemModel when one is
' loaded. Otherwise it reads the LKEventDelegateViewModel lookup row by column name, and in design
' mode it returns a fixed sample value instead. Every setter writes through ChangePropertyValue
' into ItemModel and notifies the property and any members derived from it. It then marks the
' item, this view model and, when attached, the parent collection as modified, and reports the old
' value to PropertyModified. Labels, visibility, tooltips and formatted text first ask user-code
' hooks and fall back to built-in defaults only when those hooks decline.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel

#Region "Public Properties"
  ''' <summary>
  ''' Gets the DepositVATValue Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public ReadOnly Property DepositVATValue_Visible As Boolean
    Get
      ' Visibility is resolved in two stages. The UserCodeCheckVisibility hook can force the field
      ' shown or hidden. Only when it answers UseDefaultType does the built-in rule apply: in
      ' SearchView the field is hidden while DepositVATValue is exactly 0 (0.00 hides, 0.01
      ' shows), and in every other view mode it is shown.
      Select Case Me.UserCodeCheckVisibility("DepositVATValue")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            If Me.DepositVATValue = CDec(0) Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      ' Reached only when the hook returns a value that matches none of the three handled members;
      ' the field is then hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the DepositVATValue ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public ReadOnly Property DepositVATValue_ToolTip As String
    Get
      ' The tooltip text comes only from the UserDefinedToolTip hook keyed by the field name, and
      ' there is no built-in default text, so whatever the hook returns is passed straight to the
      ' binding.
      Dim rVal As String = UserDefinedToolTip("DepositVATValue")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Calculated Fields"
  Public ReadOnly Property Discount_Formatted As String
    Get

      Dim FFValue As String = ""

      ' A user hook may supply custom display text. When it returns False, the amount falls back
      ' to the standard "c" currency format of the current culture, so 1234.5 shows as $1,234.50
      ' under en-US and as 1.234,50 € under de-DE.
      If UserGetFormattedValue("Discount", FFValue) = False Then
        FFValue = CDec(Discount).ToString("c")
      End If

      Return FFValue

    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the Discount.
  ''' </summary>
  ''' <value>Decimal value</value>
  <Tortenix.Core.ColumnInfo(CreateIn.EditGrid, 1, 101, True, EditorEnums.TextBoxEditor)>
  <Tortenix.Core.VSEditor("tblEventDelegate", "Discount")>
  <CreateProperty(PropertyType.Decimal, EditorEnums.TextBoxEditor)>
  Public Overrides Property Discount As Decimal
    Get
      ' In design mode a fixed sample of 1.0 is returned and neither ItemModel nor the lookup row
      ' is touched.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return CDec(1.0)
      Else
        ' ItemModel takes priority. Without it, the value comes from the LKEventDelegateViewModel
        ' row under the column "Discount", and when neither source exists the getter yields 0.
        If Not (ItemModel Is Nothing) Then
          Return ItemModel.Discount
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            Return LKEventDelegateViewModel.GetValue(Of Decimal)("Discount")
          Else
            Return CDec(0)
          End If
        End If
      End If
    End Get
    Set(ByVal value As Decimal)
      ' Assignments are ignored entirely when no ItemModel is loaded, so a lookup-backed instance
      ' cannot be changed through this setter and no modified flags are raised.
      If Not (ItemModel Is Nothing) Then
        ' Captured before the write so that PropertyModified receives the previous amount;
        ' changing 10 to 15 reports 10.
        Dim OldValue As Decimal = ItemModel.Discount
        ' Notifications are raised only when ChangePropertyValue reports a change.
        ' Discount_Formatted is included because it is computed from Discount on every read and
        ' has no setter of its own to notify bindings.
        If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
          RaisePropertyChanged("Discount")
          RaisePropertyChanged("Discount_Formatted")
        End If
        ' The steps from here on run on every assignment, even when the new value equals the old
        ' one. Assigning the same amount therefore still marks the item, this view model and an
        ' attached parent collection as modified.
        ItemModel.MarkAsModified()
        ' Only an attached view model passes its dirty state up to ParentCollection; a detached
        ' one marks only itself.
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Discount", OldValue, True)
      End If
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the Discount Label
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property Discount_Label As String
    Get
      Dim TheText As String = ""
      ' A user hook may override the caption. Otherwise XperiosLanguage looks up the key
      ' "Discount", passing "Discount" as the default text.
      If UserGetLabelDsc("Discount", TheText) = False Then
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Discount", "Discount")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the Discount Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public Overrides ReadOnly Property Discount_Visible As Boolean
    Get
      ' Uses the same hook-then-default rule as the other fields. Because Discount reads 0 when
      ' there is neither ItemModel nor lookup row, such an instance hides this field in search
      ' view.
      Select Case Me.UserCodeCheckVisibility("Discount")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            If Me.Discount = CDec(0) Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the Discount ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property Discount_ToolTip As String
    Get
      ' Like every tooltip here, the text comes only from the hook for the key "Discount".
      Dim rVal As String = UserDefinedToolTip("Discount")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property

  Public ReadOnly Property DiscountCodeAmt_Formatted As String
    Get

      Dim FFValue As String = ""

      If UserGetFormattedValue("DiscountCodeAmt", FFValue) = False Then
        ' Formats through the DiscountCodeAmt getter. In design mode the fallback text is
        ' therefore the currency form of 1.0, and with no data source it is the currency form of
        ' 0.
        FFValue = CDec(DiscountCodeAmt).ToString("c")
      End If

      Return FFValue

    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the DiscountCodeAmt.
  ''' </summary>
  ''' <value>Decimal value</value>
  <Tortenix.Core.ColumnInfo(CreateIn.EditGrid, 1, 101, True, EditorEnums.TextBoxEditor)>
  <Tortenix.Core.VSEditor("tblEventDelegate", "DiscountCodeAmt")>
  <CreateProperty(PropertyType.Decimal, EditorEnums.TextBoxEditor)>
  Public Overrides Property DiscountCodeAmt As Decimal
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return CDec(1.0)
      Else
        ' Uses the same source priority as Discount: the design-mode sample, then ItemModel, then
        ' the lookup row under "DiscountCodeAmt", then 0.
        If Not (ItemModel Is Nothing) Then
          Return ItemModel.DiscountCodeAmt
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            Return LKEventDelegateViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
          Else
            Return CDec(0)
          End If
        End If
      End If
    End Get
    Set(ByVal value As Decimal)
      ' Without an ItemModel the assignment is discarded and nothing is flagged.
      If Not (ItemModel Is Nothing) Then
        Dim OldValue As Decimal = ItemModel.DiscountCodeAmt
        ' DiscountCodeAmt_Formatted is notified together with the amount because its text is
        ' rebuilt from this getter on each read.
        If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
          RaisePropertyChanged("DiscountCodeAmt")
          RaisePropertyChanged("DiscountCodeAmt_Formatted")
        End If
        ' Dirty marking is unconditional here too, so rewriting an unchanged amount still leaves
        ' the record flagged as modified.
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DiscountCodeAmt", OldValue, True)
      End If
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the DiscountCodeAmt Label
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property DiscountCodeAmt_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("DiscountCodeAmt", TheText) = False Then
        ' The second argument, "Discount Code Amt", is the default text passed to the language
        ' lookup for the key "DiscountCodeAmt".
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the DiscountCodeAmt Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public Overrides ReadOnly Property DiscountCodeAmt_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            ' In search view, an amount of exactly 0 hides this field, while any non-zero amount,
            ' including a negative one, keeps it visible.
            If Me.DiscountCodeAmt = CDec(0) Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the DiscountCodeAmt ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property DiscountCodeAmt_ToolTip As String
    Get
      Dim rVal As String = UserDefinedToolTip("DiscountCodeAmt")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the DiscountCodeID.
  ''' </summary>
  ''' <value>Nullable(Of Guid) value</value>
  <Tortenix.Core.ColumnInfo(CreateIn.EditGrid, 0, 101, True, EditorEnums.NoEditor)>
  <Tortenix.Core.VSEditor("tblEventDelegate", "DiscountCodeID")>
  <CreateProperty(PropertyType.Guid, EditorEnums.ComboBoxEditor)>
  Public Overrides Property DiscountCodeID As Guid?
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' When ItemModel exists but its DiscountCodeID has no value, no Return runs and the
        ' property ends with its default result, Nothing, meaning no discount code is selected.
        If Not (ItemModel Is Nothing) Then
          If ItemModel.DiscountCodeID.HasValue Then
            Return ItemModel.DiscountCodeID
          End If
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            ' When there is no ItemModel, the code is read as a nullable Guid from the lookup row
            ' under the column "DiscountCodeID".
            Return LKEventDelegateViewModel.GetValue(Of Guid?)("DiscountCodeID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' As with the amounts, the assignment is ignored when there is no ItemModel.
      If Not (ItemModel Is Nothing) Then
        Dim OldValue As Guid? = ItemModel.DiscountCodeID
        ' A changed code alters how DiscountCodeID_Visible evaluates in search view. That member
        ' and DiscountCodeID_DiscountCodeIDLK are notified together with the ID so their bindings
        ' re-read.
        If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
          RaisePropertyChanged("DiscountCodeID")
          RaisePropertyChanged("DiscountCodeID_Visible")
          RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DiscountCodeID", OldValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' A checkbox-style view of the selection: it reads True exactly when DiscountCodeID has a value,
  ''' and setting it either clears the code or picks one.
  ''' </summary>
  Public Overrides Property DiscountCodeID_IsChecked As Boolean
    Get
      Return Me.DiscountCodeID.HasValue
    End Get
    Set(value As Boolean)
      ' Captured from HasValue before any change, so PropertyModified reports the prior checked
      ' state.
      Dim OldValue As Boolean = DiscountCodeID.HasValue
      ' Unchecking assigns Nothing through the DiscountCodeID setter, which performs its own
      ' notifications and dirty marking.
      If value = False Then
        Me.DiscountCodeID = Nothing
      Else
        ' When AvailableDiscountCodeLK is empty, no code can be picked, so a message tells the
        ' user to define a discount code and DiscountCodeID stays unset. Otherwise the entry at
        ' index 0 is assigned to DiscountCodeID_DiscountCodeLK as the default choice.
        If AvailableDiscountCodeLK.Count = 0 Then
          Tortenix.Core.ViewModels.BaseViewModel.DisplayMessage("Select " & DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
        Else
          DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK(0)
          RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
        End If
      End If
      ' Raised in every branch, including the one where nothing could be chosen. A bound checkbox
      ' then re-reads IsChecked from HasValue and shows the actual state, which is unchecked when
      ' the list was empty.
      RaisePropertyChanged("DiscountCodeID_IsChecked")
      RaisePropertyChanged("DiscountCodeID_Visible")
      ' The old checked state is reported even if the selection did not change.
      PropertyModified("DiscountCodeID_IsChecked", OldValue, True)
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the DiscountCodeID Label
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property DiscountCodeID_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("DiscountCodeID", TheText) = False Then
        ' Falls back to the language entry "DiscountCodeID", with "Discount Code ID" as its
        ' default text.
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the DiscountCodeID Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public Overrides ReadOnly Property DiscountCodeID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            ' Unlike the decimal fields, the empty test here is a missing Guid: in search view the
            ' field is hidden while DiscountCodeID is Nothing.
            If Me.DiscountCodeID Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the DiscountCodeID ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
    Get
      Dim rVal As String = UserDefinedToolTip("DiscountCodeID")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the DiscountDsc.
  ''' </summary>
  ''' <value>String value</value>
  <Tortenix.Core.VSEditor("tblEventDelegate", "DiscountDsc")>
  <CreateProperty(PropertyType.String, EditorEnums.TextBoxEditor)>
  Public Overrides Property DiscountDsc As String
    Get
      ' Design mode returns a readable placeholder string instead of data.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(DiscountDsc Value)"
      Else
        ' Priority matches the other fields: ItemModel, then the lookup row under "DiscountDsc",
        ' then Nothing.
        If Not (ItemModel Is Nothing) Then
          Return ItemModel.DiscountDsc
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            Return LKEventDelegateViewModel.GetValue(Of String)("DiscountDsc")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As String)
      If Not (ItemModel Is Nothing) Then
        ' A Nothing value is dropped before any state changes, so the description cannot be set to
        ' Nothing through this setter and nothing is flagged. An empty string, by contrast, is
        ' written and flagged.
        If Not (value Is Nothing) Then
          Dim OldValue As String = ItemModel.DiscountDsc
          ' Only DiscountDsc itself is notified, because it has no formatted or lookup companion.
          If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then RaisePropertyChanged("DiscountDsc")
          ItemModel.MarkAsModified()
          If Me.Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("DiscountDsc", OldValue, True)
        End If
      End If
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the DiscountDsc Label
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property DiscountDsc_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("DiscountDsc", TheText) = False Then
        ' The default caption is "Discount", the same text used for the Discount field, so only
        ' the key "DiscountDsc" tells the two apart in the language table.
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the DiscountDsc Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public Overrides ReadOnly Property DiscountDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountDsc")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            ' VB string equality treats Nothing as equal to "". In search view a missing
            ' description and an empty one therefore both hide the field.
            If Me.DiscountDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the DiscountDsc ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
    Get
      Dim rVal As String = UserDefinedToolTip("DiscountDsc")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the ID of the Event Delegate.
  ''' </summary>
  ''' <value>Guid value</value>
  <Tortenix.Core.VSEditor("tblEventDelegate", "EventDelegate")>
  Public Property EventDelegate As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Not (ItemModel Is Nothing) Then
          ' The identifier is read from ItemModel.EventDelegate whenever a model is loaded.
          Return ItemModel.EventDelegate
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            ' In the lookup row this identifier is stored under the column "ID", not
            ' "EventDelegate", so the lookup key differs from the property name here.
            Return LKEventDelegateViewModel.GetValue(Of Guid)("ID")
          Else
            ' Returning Nothing from a non-nullable Guid property yields the default Guid value.
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid)
      If Not (ItemModel Is Nothing) Then
        Dim OldValue As Guid = ItemModel.EventDelegate
        ' No derived member depends on EventDelegate, so only it is notified, and only on a real
        ' change.
        If ChangePropertyValue(ItemModel.EventDelegate, value, "EventDelegate") Then RaisePropertyChanged("EventDelegate")
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("EventDelegate", OldValue, True)
      End If
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the EventDelegate Label
  ''' </summary>
  ''' <value>String value</value>
  Public ReadOnly Property EventDelegate_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("EventDelegate", TheText) = False Then
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the EventDelegate Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public ReadOnly Property EventDelegate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("EventDelegate")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          ' EventDelegate has no empty-value rule: when the hook defers, it is visible in search
          ' view and standard view alike.
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            Return True
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the EventDelegate ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public ReadOnly Property EventDelegate_ToolTip As String
    Get
      Dim rVal As String = UserDefinedToolTip("EventDelegate")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the Activity ID for the Event Delegate.
  ''' </summary>
  ''' <value>Guid value</value>
  <Tortenix.Core.VSEditor("tblEventDelegate", "EventID")>
  Public Property EventID As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Not (ItemModel Is Nothing) Then
          Return ItemModel.EventID
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            ' When there is no ItemModel, the event identifier comes from the lookup row under
            ' "EventID".
            Return LKEventDelegateViewModel.GetValue(Of Guid)("EventID")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid)
      If Not (ItemModel Is Nothing) Then
        ' ItemModel.EventID is read with GetValueOrDefault, so a model without an event reports
        ' the default Guid as the old value passed to PropertyModified.
        Dim OldValue As Guid = ItemModel.EventID.GetValueOrDefault()
        ' A changed event also notifies EventID_EventIDLK so the bound event lookup refreshes.
        If ChangePropertyValue(ItemModel.EventID, value, "EventID") Then
          RaisePropertyChanged("EventID")
          RaisePropertyChanged("EventID_EventIDLK")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("EventID", OldValue, True)
      End If
    End Set
  End Property

#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the EventID Label
  ''' </summary>
  ''' <value>String value</value>
  Public ReadOnly Property EventID_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("EventID", TheText) = False Then
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("EventID", "Event ID")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the EventID Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public ReadOnly Property EventID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("EventID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          ' As with EventDelegate, EventID stays visible in every view mode when the hook defers
          ' to the default.
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            Return True
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the EventID ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public ReadOnly Property EventID_ToolTip As String
    Get
      Dim rVal As String = UserDefinedToolTip("EventID")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the educational need based on the qualifications and experience for each member of staff.
  ''' </summary>
  ''' <value>String value</value>
  <Tortenix.Core.VSEditor("tblEventDelegate", "Experience")>
  <CreateProperty(PropertyType.String, EditorEnums.TextBoxEditor)>
  <Tortenix.Core.NotMapped>
  Public Overrides Property Experience As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(Experience Value)"
      Else
        ' Same source order as the other text fields; with no model and no lookup row the result
        ' is Nothing.
        If Not (ItemModel Is Nothing) Then
          Return ItemModel.Experience
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            Return LKEventDelegateViewModel.GetValue(Of String)("Experience")
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As String)
      If Not (ItemModel Is Nothing) Then
        ' As with DiscountDsc, a Nothing value is ignored, while any non-null text, including an
        ' empty string, is written to ItemModel and flagged.
        If Not (value Is Nothing) Then
          Dim OldValue As String = ItemModel.Experience
          If ChangePropertyValue(ItemModel.Experience, value, "Experience") Then RaisePropertyChanged("Experience")
          ItemModel.MarkAsModified()
          If Me.Attached Then
            ParentCollection.Modified = True
          End If
          Modified = True
          PropertyModified("Experience", OldValue, True)
        End If
      End If
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the Experience Label
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property Experience_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("Experience", TheText) = False Then
        ' The language key and the default text are both "Experience".
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Experience", "Experience")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the Experience Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public Overrides ReadOnly Property Experience_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Experience")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            ' A missing or empty Experience hides the field only in search view; in other view
            ' modes it always shows when the hook defers.
            If Me.Experience = "" Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the Experience ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property Experience_ToolTip As String
    Get
      Dim rVal As String = UserDefinedToolTip("Experience")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Calculated Fields"
  Public ReadOnly Property Fee_Formatted As String
    Get

      Dim FFValue As String = ""

      If UserGetFormattedValue("Fee", FFValue) = False Then
        ' Uses the same fallback as the other amounts: a fee of 250 is shown as 250.00 with the
        ' current culture's currency symbol and placement.
        FFValue = CDec(Fee).ToString("c")
      End If

      Return FFValue

    End Get
  End Property
#End Region

#Region "Properties"
  ''' <summary>
  ''' Gets or sets the Fee.
  ''' </summary>
  ''' <value>Decimal value</value>
  <Tortenix.Core.ColumnInfo(CreateIn.EditGrid, 1, 101, True, EditorEnums.TextBoxEditor)>
  <Tortenix.Core.VSEditor("tblEventDelegate", "Fee")>
  <CreateProperty(PropertyType.Decimal, EditorEnums.TextBoxEditor)>
  Public Overrides Property Fee As Decimal
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return CDec(1.0)
      Else
        If Not (ItemModel Is Nothing) Then
          Return ItemModel.Fee
        Else
          If Not (LKEventDelegateViewModel Is Nothing) Then
            ' When there is no ItemModel, the fee is read from the lookup row under "Fee", and it
            ' defaults to 0 when that row is also absent.
            Return LKEventDelegateViewModel.GetValue(Of Decimal)("Fee")
          Else
            Return CDec(0)
          End If
        End If
      End If
    End Get
    Set(ByVal value As Decimal)
      If Not (ItemModel Is Nothing) Then
        Dim OldValue As Decimal = ItemModel.Fee
        ' Fee_Formatted is notified with Fee because its text is derived on each read.
        If ChangePropertyValue(ItemModel.Fee, value, "Fee") Then
          RaisePropertyChanged("Fee")
          RaisePropertyChanged("Fee_Formatted")
        End If
        ' The record is flagged as modified on every assignment, whether or not the fee changed.
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Fee", OldValue, True)
      End If
    End Set
  End Property
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets the Fee Label
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property Fee_Label As String
    Get
      Dim TheText As String = ""
      If UserGetLabelDsc("Fee", TheText) = False Then
        Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("Fee", "Fee")
      End If
      Return TheText
    End Get
  End Property

  ''' <summary>
  ''' Gets the Fee Visibility
  ''' </summary>
  ''' <value>Boolean value</value>
  Public Overrides ReadOnly Property Fee_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Fee")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultType
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SearchView Then
            ' Search view hides a fee of exactly 0, which is also the value reported by an
            ' instance that has neither ItemModel nor lookup row.
            If Me.Fee = CDec(0) Then
              Return False
            Else
              Return True
            End If
          Else
            'Standard View
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Gets the Fee ToolTip Value
  ''' </summary>
  ''' <value>String value</value>
  Public Overrides ReadOnly Property Fee_ToolTip As String
    Get
      ' The text comes from the hook for the key "Fee", with no built-in fallback.
      Dim rVal As String = UserDefinedToolTip("Fee")
      If rVal = "" Then rVal = ""
      Return rVal
    End Get
  End Property
#End Region

#Region "Calculated Fields"
  Public ReadOnly Property FinishDate_Formatted As String
    Get

      Dim FFValue As String = ""
      ' Custom text from the hook wins. Without it, the result stays empty when FinishDate has no
      ' value.
      If UserGetFormattedValue("FinishDate", FFValue) = False Then
        If Me.FinishDate.HasValue Then
          ' Formats with CurrentUICulture rather than the current culture used by the currency
          ' fields, so the abbreviated month name follows the UI language. The pattern produces a
          ' two-digit day, the abbreviated month and a two-digit year joined by hyphens.
          FFValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
        End If
      End If
      Return FFValue

    End Get
  End Property
#End Region

#Region "Properties"

#End Region


End Class
