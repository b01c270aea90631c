' Bindable properties for an exam session applicant, giving each field a value accessor plus
' label, visibility and tooltip members, and for some fields formatted or checkbox variants.
' Getters read from ItemModel when one is present, otherwise from LKExamSessionApplicantViewModel
' through GetValue, otherwise Nothing, and return fixed literals in design mode. Setters write
' only through ItemModel with ChangePropertyValue and raise change notifications for the property
' and its dependent members. They then mark the model, the parent collection when attached, and
' this view model as modified, and report the old value through PropertyModified. Visibility obeys
' the user code verdict first; Enabled shows a field while editing but hides it while browsing
' when it holds no value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "Properties, Binding and Label Support"



  Public Overrides ReadOnly Property Narrative_Visible As Boolean
    Get
      ' The default False also covers any visibility result other than Hidden, Show or Enabled,
      ' since no Case Else handles those.
      Narrative_Visible = False
      ' Only an Enabled verdict consults the view mode. For example, browsing with Narrative = ""
      ' gives False, while the same empty value in any other mode gives True.
      Select Case UserCodeCheckVisibility("Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Narrative_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Narrative_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              If Narrative = "" Then
                Narrative_Visible = False
              Else
                Narrative_Visible = True
              End If
            Case Else
              Narrative_Visible = True
          End Select
      End Select
    End Get
  End Property



  ''' <summary>
  ''' Follows the same decision as Narrative_Visible, keyed on "Notes" and on whether Notes is an
  ''' empty string.
  ''' </summary>
  Public Overrides ReadOnly Property Notes_Visible As Boolean
    Get
      Notes_Visible = False
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Notes_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Notes_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              If Notes = "" Then
                Notes_Visible = False
              Else
                Notes_Visible = True
              End If
            Case Else
              Notes_Visible = True
          End Select
      End Select
    End Get
  End Property








  Public Overrides ReadOnly Property PupilID_Label As String
    Get
      PupilID_Label = ""
      ' A user-defined label wins. Only when UserGetLabelDsc returns False does the localized
      ' string apply, with "Pupil ID" as its default text.
      If Not UserGetLabelDsc("PupilID", PupilID_Label) Then PupilID_Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
    End Get
  End Property

  Public Overrides Property PupilID_IsChecked As Boolean
    Get
      ' The checkbox state is derived, not stored: it is True exactly when PupilID holds a value.
      PupilID_IsChecked = PupilID.HasValue
    End Get
    Set(value As Boolean)
      ' The old state is captured before PupilID may be cleared, so PropertyModified receives the
      ' prior checked state.
      Dim oldValue As Boolean = PupilID.HasValue
      ' Unchecking clears PupilID. Checking leaves PupilID unchanged, so the getter stays False
      ' until some other code assigns an ID.
      If Not value Then
        PupilID = Nothing
      End If
      RaisePropertyChanged("PupilID_IsChecked")
      RaisePropertyChanged("PupilID_Visible")
      PropertyModified("PupilID_IsChecked", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property PupilID_Visible As Boolean
    Get
      PupilID_Visible = False
      Select Case UserCodeCheckVisibility("PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          PupilID_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          PupilID_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              ' While browsing, a missing PupilID hides the field; a present one shows it whatever
              ' its value.
              If Not PupilID.HasValue Then
                PupilID_Visible = False
              Else
                PupilID_Visible = True
              End If
            Case Else
              PupilID_Visible = True
          End Select
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property PupilID_ToolTip As String
    Get
      PupilID_ToolTip = UserDefinedToolTip("PupilID")
      If PupilID_ToolTip = "" Then
        PupilID_ToolTip = ""
      End If
    End Get
  End Property

  Public Overrides Property Remission As Guid?
    Get
      ' Design mode returns a fixed Guid without touching ItemModel or the lookup view model.
      If Bootstrapper.IsDesignMode Then
        Remission = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' ItemModel takes precedence over the lookup view model, so an item with a null Remission
        ' yields Nothing even if the lookup holds a value.
        If ItemModel IsNot Nothing Then
          If ItemModel.Remission Is Nothing Then
            Remission = Nothing
          Else
            Remission = ItemModel.Remission
          End If
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          Remission = LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Remission")
        Else
          Remission = Nothing
        End If
      End If
    End Get
    Set(value As Guid?)
      ' Without an ItemModel the assignment is ignored entirely, so a view model backed only by
      ' LKExamSessionApplicantViewModel cannot be written.
      If Not ItemModel Is Nothing Then
        Dim oldValue As Guid? = ItemModel.Remission
        ' Notifications fire only when ChangePropertyValue reports a change. The modified flags
        ' and PropertyModified below run even when the value was equal.
        If ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then
          RaisePropertyChanged("Remission")
          RaisePropertyChanged("Remission_Visible")
          ' Remission_RemissionLK is notified because the selected lookup entry shown in the view
          ' depends on Remission.
          RaisePropertyChanged("Remission_RemissionLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Remission", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Remission_Label As String
    Get
      Remission_Label = ""
      If Not UserGetLabelDsc("Remission", Remission_Label) Then Remission_Label = XperiosLanguage.GetLanguageString("Remission", "Remission")
    End Get
  End Property

  Public Overrides Property Remission_IsChecked As Boolean
    Get
      Remission_IsChecked = Remission.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Remission.HasValue
      ' Unchecking clears Remission. Checking either reports that no entries exist, leaving
      ' Remission empty so the checkbox reads False again, or preselects the first available
      ' entry.
      If Not value Then
        Remission = Nothing
      Else
        If AvailableRemissionLK.Count = 0 Then
          DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
        Else
          ' With three entries in AvailableRemissionLK, entry 0 becomes the selection.
          Remission_RemissionLK = AvailableRemissionLK(0)
          RaisePropertyChanged("Remission_RemissionLK")
        End If
      End If
      RaisePropertyChanged("Remission_IsChecked")
      RaisePropertyChanged("Remission_Visible")
      PropertyModified("Remission_IsChecked", oldValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Remission_Visible As Boolean
    Get
      Remission_Visible = False
      Select Case UserCodeCheckVisibility("Remission")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Remission_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Remission_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              If Not Remission.HasValue Then
                Remission_Visible = False
              Else
                Remission_Visible = True
              End If
            Case Else
              Remission_Visible = True
          End Select
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Remission_ToolTip As String
    Get
      Remission_ToolTip = UserDefinedToolTip("Remission")
      If Remission_ToolTip = "" Then
        Remission_ToolTip = ""
      End If
    End Get
  End Property

  Public ReadOnly Property RemissionAmt_Formatted As String
    Get
      RemissionAmt_Formatted = ""
      ' The user formatting hook wins. Otherwise the "c" format uses the current culture, so 12.5
      ' renders as "$12.50" under en-US.
      If Not UserGetFormattedValue("RemissionAmt", RemissionAmt_Formatted) Then RemissionAmt_Formatted = String.Format("{0:c}", RemissionAmt)
    End Get
  End Property

  Public Overrides Property RemissionAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        RemissionAmt = 1
      Else
        If ItemModel IsNot Nothing Then
          RemissionAmt = ItemModel.RemissionAmt
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          RemissionAmt = LKExamSessionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
        Else
          ' Assigning Nothing to a Decimal yields 0, so a view model with no source reports 0,
          ' which RemissionAmt_Visible treats as empty while browsing.
          RemissionAmt = Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      If Not ItemModel Is Nothing Then
        Dim oldValue As Decimal = ItemModel.RemissionAmt
        If ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, value, "RemissionAmt") Then
          RaisePropertyChanged("RemissionAmt")
          ' RemissionAmt_Formatted is derived from this value, so it is refreshed alongside it.
          RaisePropertyChanged("RemissionAmt_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified receives the value read before ChangePropertyValue ran, so listeners
        ' see the old and new amounts.
        PropertyModified("RemissionAmt", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property RemissionAmt_Label As String
    Get
      RemissionAmt_Label = ""
      If Not UserGetLabelDsc("RemissionAmt", RemissionAmt_Label) Then RemissionAmt_Label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
    End Get
  End Property

  Public Overrides ReadOnly Property RemissionAmt_Visible As Boolean
    Get
      RemissionAmt_Visible = False
      Select Case UserCodeCheckVisibility("RemissionAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          RemissionAmt_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          RemissionAmt_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              ' Only exactly zero is hidden while browsing; negative or positive amounts are
              ' shown.
              If RemissionAmt = 0 Then
                RemissionAmt_Visible = False
              Else
                RemissionAmt_Visible = True
              End If
            Case Else
              RemissionAmt_Visible = True
          End Select
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
    Get
      RemissionAmt_ToolTip = UserDefinedToolTip("RemissionAmt")
      If RemissionAmt_ToolTip = "" Then
        RemissionAmt_ToolTip = ""
      End If
    End Get
  End Property

  Public ReadOnly Property SiblingDiscount_Formatted As String
    Get
      SiblingDiscount_Formatted = ""
      ' Same fallback as RemissionAmt_Formatted: currency formatting in the current culture unless
      ' user code supplies text.
      If Not UserGetFormattedValue("SiblingDiscount", SiblingDiscount_Formatted) Then SiblingDiscount_Formatted = String.Format("{0:c}", SiblingDiscount)
    End Get
  End Property

  Public Overrides Property SiblingDiscount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        SiblingDiscount = 1
      Else
        If ItemModel IsNot Nothing Then
          SiblingDiscount = ItemModel.SiblingDiscount
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          SiblingDiscount = LKExamSessionApplicantViewModel.GetValue(Of Decimal)("SiblingDiscount")
        Else
          ' Without any source this becomes 0 rather than a null value, because the property type
          ' is a non-nullable Decimal.
          SiblingDiscount = Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      If Not ItemModel Is Nothing Then
        Dim oldValue As Decimal = ItemModel.SiblingDiscount
        ' On change the formatted text is notified too. The modified flags are set whether or not
        ' the value changed.
        If ChangePropertyValue(Of Decimal)(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
          RaisePropertyChanged("SiblingDiscount")
          RaisePropertyChanged("SiblingDiscount_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("SiblingDiscount", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscount_Label As String
    Get
      SiblingDiscount_Label = ""
      If Not UserGetLabelDsc("SiblingDiscount", SiblingDiscount_Label) Then SiblingDiscount_Label = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
    End Get
  End Property

  Public Overrides ReadOnly Property SiblingDiscount_Visible As Boolean
    Get
      SiblingDiscount_Visible = False
      Select Case UserCodeCheckVisibility("SiblingDiscount")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          SiblingDiscount_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          SiblingDiscount_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              ' A zero discount is treated as absent while browsing and hidden; in other modes it
              ' shows even at zero.
              If SiblingDiscount = 0 Then
                SiblingDiscount_Visible = False
              Else
                SiblingDiscount_Visible = True
              End If
            Case Else
              SiblingDiscount_Visible = True
          End Select
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
    Get
      ' Unlike the other tooltips, an empty user tooltip falls back to a localized
      ' "SiblingDiscount_ToolTip" string, whose default is empty.
      SiblingDiscount_ToolTip = UserDefinedToolTip("SiblingDiscount")
      If SiblingDiscount_ToolTip = "" Then
        SiblingDiscount_ToolTip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
      End If
    End Get
  End Property

  Public Overrides Property SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' The design-mode literal lets designers show text without a model.
        SiblingDiscountType = "(SiblingDiscountType Value)"
      Else
        If ItemModel IsNot Nothing Then
          SiblingDiscountType = ItemModel.SiblingDiscountType
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          SiblingDiscountType = LKExamSessionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
        Else
          SiblingDiscountType = Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so this property cannot clear the type to Nothing; an empty
      ' string is still written and marked modified.
      If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.SiblingDiscountType
        If ChangePropertyValue(Of String)(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
          RaisePropertyChanged("SiblingDiscountType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("SiblingDiscountType", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property SiblingDiscountType_Label As String
    Get
      SiblingDiscountType_Label = ""
      ' Label lookup follows the same order as the other labels: user description first, then the
      ' localized "Sibling Discount Type" default.
      If Not UserGetLabelDsc("SiblingDiscountType", SiblingDiscountType_Label) Then SiblingDiscountType_Label = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
    End Get
  End Property

#End Region

End Class
