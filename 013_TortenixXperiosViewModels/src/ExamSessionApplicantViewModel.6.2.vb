Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Properties, Binding and Label Support"

  ''' <summary>
  ''' User-defined tooltip text, or empty when none is set.
  ''' </summary>
  Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
    Get
      MultiDiscountValue_ToolTip = UserDefinedToolTip("MultiDiscountValue")
      If MultiDiscountValue_ToolTip = "" Then
        MultiDiscountValue_ToolTip = ""
      End If
    End Get
  End Property

  Public Overrides Property Narrative As String
    Get
      ' The design surface gets a fixed placeholder, so no model or lookup is read at design
      ' time.
      If Bootstrapper.IsDesignMode Then
        Narrative = "(Narrative Value)"
      Else
        ' Precedence: the loaded ItemModel wins, then the lookup view model, otherwise Nothing.
        If ItemModel IsNot Nothing Then
          Narrative = ItemModel.Narrative
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          Narrative = LKExamSessionApplicantViewModel.GetValue(Of String)("Narrative")
        Else
          Narrative = Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so a binding cannot clear this field to Nothing. Assignments
      ' also do nothing when there is no ItemModel, so a row backed only by
      ' LKExamSessionApplicantViewModel is read-only here.
      If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
        ' Read the old value before ChangePropertyValue updates the model, so PropertyModified
        ' receives the prior value.
        Dim oldValue As String = ItemModel.Narrative
        If ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative") Then
          RaisePropertyChanged("Narrative")
        End If
        ' These run even when ChangePropertyValue reports no change, so assigning the current
        ' value still marks the item, the row and the parent collection as modified.
        ItemModel.MarkAsModified()
        ' ParentCollection is only touched while Attached, so a detached item can be edited
        ' without a collection.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Narrative", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Narrative_Label As String
    Get
      Narrative_Label = ""
      ' UserGetLabelDsc fills the label when the user has customised it. Otherwise the language
      ' string is used, with the English text as its default.
      If Not UserGetLabelDsc("Narrative", Narrative_Label) Then Narrative_Label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
    End Get
  End Property

  Public Overrides ReadOnly Property Narrative_Visible As Boolean
    Get
      Narrative_Visible = False
      ' Hidden always hides and Show always shows. Enabled shows the field for editing but hides
      ' it while browsing if it has no value. Any other result keeps the default of False.
      Select Case UserCodeCheckVisibility("Narrative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Narrative_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Narrative_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              ' In Visual Basic a Nothing string compares equal to "", so an unset value is
              ' hidden here as well.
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

  Public Overrides ReadOnly Property Narrative_ToolTip As String
    Get
      Narrative_ToolTip = UserDefinedToolTip("Narrative")
      If Narrative_ToolTip = "" Then
        Narrative_ToolTip = ""
      End If
    End Get
  End Property

  Public Overrides Property Notes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Notes = "(Notes Value)"
      Else
        If ItemModel IsNot Nothing Then
          Notes = ItemModel.Notes
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          Notes = LKExamSessionApplicantViewModel.GetValue(Of String)("Notes")
        Else
          Notes = Nothing
        End If
      End If
    End Get
    Set(value As String)
      If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.Notes
        If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
          RaisePropertyChanged("Notes")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Notes", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Notes_Label As String
    Get
      Notes_Label = ""
      If Not UserGetLabelDsc("Notes", Notes_Label) Then Notes_Label = XperiosLanguage.GetLanguageString("Notes", "Notes")
    End Get
  End Property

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

  Public Overrides ReadOnly Property Notes_ToolTip As String
    Get
      Notes_ToolTip = UserDefinedToolTip("Notes")
      If Notes_ToolTip = "" Then
        Notes_ToolTip = ""
      End If
    End Get
  End Property

  ''' <summary>
  ''' The editor attribute caps this field at 4 characters. The value is kept and stored as a
  ''' string, not as a date.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "PrerequisiteDate", MaxLength:=4)> Public Property PrerequisiteDate As String
    Get
      If Bootstrapper.IsDesignMode Then
        PrerequisiteDate = "(PrerequisiteDate Value)"
      Else
        If ItemModel IsNot Nothing Then
          PrerequisiteDate = ItemModel.PrerequisiteDate
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          PrerequisiteDate = LKExamSessionApplicantViewModel.GetValue(Of String)("PrerequisiteDate")
        Else
          PrerequisiteDate = Nothing
        End If
      End If
    End Get
    Set(value As String)
      If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.PrerequisiteDate
        If ChangePropertyValue(Of String)(ItemModel.PrerequisiteDate, value, "PrerequisiteDate") Then
          RaisePropertyChanged("PrerequisiteDate")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("PrerequisiteDate", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PrerequisiteDate_Label As String
    Get
      PrerequisiteDate_Label = ""
      If Not UserGetLabelDsc("PrerequisiteDate", PrerequisiteDate_Label) Then PrerequisiteDate_Label = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
    End Get
  End Property

  Public ReadOnly Property PrerequisiteDate_Visible As Boolean
    Get
      PrerequisiteDate_Visible = False
      Select Case UserCodeCheckVisibility("PrerequisiteDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          PrerequisiteDate_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          PrerequisiteDate_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browsing
              If PrerequisiteDate = "" Then
                PrerequisiteDate_Visible = False
              Else
                PrerequisiteDate_Visible = True
              End If
            Case Else
              PrerequisiteDate_Visible = True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property PrerequisiteDate_ToolTip As String
    Get
      PrerequisiteDate_ToolTip = UserDefinedToolTip("PrerequisiteDate")
      If PrerequisiteDate_ToolTip = "" Then
        PrerequisiteDate_ToolTip = ""
      End If
    End Get
  End Property

  <VSEditor("tblExamSessionApplicant", "PrerequisiteResult")> Public Property PrerequisiteResult As Boolean
    Get
      ' Design mode and the no-source case both report False.
      If Bootstrapper.IsDesignMode Then
        PrerequisiteResult = False
      Else
        If ItemModel IsNot Nothing Then
          PrerequisiteResult = ItemModel.PrerequisiteResult
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          PrerequisiteResult = LKExamSessionApplicantViewModel.GetValue(Of Boolean)("PrerequisiteResult")
        Else
          PrerequisiteResult = False
        End If
      End If
    End Get
    Set(value As Boolean)
      ' Boolean, Guid? and Decimal setters take any value, including Nothing for Guid?, as long
      ' as an ItemModel exists.
      If Not ItemModel Is Nothing Then
        Dim oldValue As Boolean = ItemModel.PrerequisiteResult
        If ChangePropertyValue(Of Boolean)(ItemModel.PrerequisiteResult, value, "PrerequisiteResult") Then
          RaisePropertyChanged("PrerequisiteResult")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("PrerequisiteResult", oldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PrerequisiteResult_Label As String
    Get
      PrerequisiteResult_Label = ""
      If Not UserGetLabelDsc("PrerequisiteResult", PrerequisiteResult_Label) Then PrerequisiteResult_Label = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
    End Get
  End Property

  Public ReadOnly Property PrerequisiteResult_Visible As Boolean
    Get
      PrerequisiteResult_Visible = False
      Select Case UserCodeCheckVisibility("PrerequisiteResult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          PrerequisiteResult_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          PrerequisiteResult_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Enabled
          ' With no Browsing case, Enabled always shows this field. A False result stays visible
          ' while browsing because a Boolean has no empty state to hide on.
          Select Case ViewMode
            Case Else
              PrerequisiteResult_Visible = True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property PrerequisiteResult_ToolTip As String
    Get
      PrerequisiteResult_ToolTip = UserDefinedToolTip("PrerequisiteResult")
      If PrerequisiteResult_ToolTip = "" Then
        PrerequisiteResult_ToolTip = ""
      End If
    End Get
  End Property

  Public Overrides Property PupilID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        PupilID = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' A missing pupil stays Nothing rather than becoming a default Guid.
          If ItemModel.PupilID Is Nothing Then
            PupilID = Nothing
          Else
            PupilID = ItemModel.PupilID
          End If
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          PupilID = LKExamSessionApplicantViewModel.GetValue(Of Guid?)("PupilID")
        Else
          PupilID = Nothing
        End If
      End If
    End Get
    Set(value As Guid?)
      If Not ItemModel Is Nothing Then
        Dim oldValue As Guid? = ItemModel.PupilID
        If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
          ' PupilID_Visible and PupilID_PupilIDLK read PupilID, so they are re-raised whenever
          ' it changes.
          RaisePropertyChanged("PupilID")
          RaisePropertyChanged("PupilID_Visible")
          RaisePropertyChanged("PupilID_PupilIDLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("PupilID", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property PupilID_Label As String
    Get
      PupilID_Label = ""
      If Not UserGetLabelDsc("PupilID", PupilID_Label) Then PupilID_Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
    End Get
  End Property

  ''' <summary>
  ''' Reads as checked exactly when PupilID holds a value.
  ''' </summary>
  Public Overrides Property PupilID_IsChecked As Boolean
    Get
      PupilID_IsChecked = PupilID.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = PupilID.HasValue
      ' Only unchecking changes data, by clearing PupilID. Checking leaves PupilID as it is, so
      ' IsChecked stays False until a pupil is chosen.
      If Not value Then
        PupilID = Nothing
      End If
      ' Raised on every assignment, whether or not PupilID changed.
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
              ' While browsing, an unset pupil is hidden, and any set Guid is shown.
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
      If Bootstrapper.IsDesignMode Then
        Remission = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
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
      If Not ItemModel Is Nothing Then
        Dim oldValue As Guid? = ItemModel.Remission
        If ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then
          ' Remission_Visible and Remission_RemissionLK depend on Remission, so the binding
          ' refreshes them together.
          RaisePropertyChanged("Remission")
          RaisePropertyChanged("Remission_Visible")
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

  ''' <summary>
  ''' Reads as checked exactly when Remission holds a value.
  ''' </summary>
  Public Overrides Property Remission_IsChecked As Boolean
    Get
      Remission_IsChecked = Remission.HasValue
    End Get
    Set(value As Boolean)
      ' Capture the state before clearing so PropertyModified records the prior checked state.
      Dim oldValue As Boolean = Remission.HasValue
      If Not value Then
        Remission = Nothing
      Else
        ' When no remissions exist, the user gets a message and Remission stays unset.
        ' Remission_IsChecked therefore still reads False afterwards, even though True was
        ' assigned.
        If AvailableRemissionLK.Count = 0 Then
          DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
        Else
          ' Checking the box defaults the selection to the first available remission. Nothing is
          ' selected while the list is empty.
          Remission_RemissionLK = AvailableRemissionLK(0)
          RaisePropertyChanged("Remission_RemissionLK")
        End If
      End If
      ' These notifications and PropertyModified run on every assignment, even when nothing
      ' changed.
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
              ' While browsing, the remission is hidden only when no value is set.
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
      ' A user-defined format wins. Otherwise the amount is formatted as currency in the current
      ' culture, for example 12.5 becomes "$12.50" under en-US.
      If Not UserGetFormattedValue("RemissionAmt", RemissionAmt_Formatted) Then RemissionAmt_Formatted = String.Format("{0:c}", RemissionAmt)
    End Get
  End Property

  Public Overrides Property RemissionAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode shows 1 so formatted and visible states have a non-zero value to render.
        RemissionAmt = 1
      Else
        If ItemModel IsNot Nothing Then
          RemissionAmt = ItemModel.RemissionAmt
        ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
          RemissionAmt = LKExamSessionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
        Else
          ' Assigning Nothing to a Decimal gives 0, so a row with no source reads as zero and is
          ' hidden while browsing.
          RemissionAmt = Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      If Not ItemModel Is Nothing Then
        Dim oldValue As Decimal = ItemModel.RemissionAmt
        If ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, value, "RemissionAmt") Then
          ' RemissionAmt_Formatted is derived from RemissionAmt, so both are raised together.
          RaisePropertyChanged("RemissionAmt")
          RaisePropertyChanged("RemissionAmt_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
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
              ' While browsing, a zero amount counts as empty and is hidden. Negative amounts
              ' are shown.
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
      ' Same rule as RemissionAmt_Formatted: a user format first, otherwise culture currency.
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
          ' Nothing becomes 0 for Decimal, matching the zero check used for visibility.
          SiblingDiscount = Nothing
        End If
      End If
    End Get
    Set(value As Decimal)
      If Not ItemModel Is Nothing Then
        Dim oldValue As Decimal = ItemModel.SiblingDiscount
        If ChangePropertyValue(Of Decimal)(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
          ' Raise the formatted text alongside the raw value so both displays stay in step.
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
              ' While browsing, a zero discount is hidden, the same as RemissionAmt.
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
      SiblingDiscount_ToolTip = UserDefinedToolTip("SiblingDiscount")
      If SiblingDiscount_ToolTip = "" Then
        ' Unlike the other tooltips, this one falls back to a language string when the user has
        ' not defined one. An empty default keeps it blank when no translation exists.
        SiblingDiscount_ToolTip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
      End If
    End Get
  End Property

  Public Overrides Property SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then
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
      ' A Nothing type is ignored, as with the other string fields, so the stored value cannot
      ' be cleared to Nothing here.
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
      ' The default English text "Sibling Discount Type" is used when neither a user label nor a
      ' translation exists.
      If Not UserGetLabelDsc("SiblingDiscountType", SiblingDiscountType_Label) Then SiblingDiscountType_Label = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
    End Get
  End Property

#End Region

End Class
