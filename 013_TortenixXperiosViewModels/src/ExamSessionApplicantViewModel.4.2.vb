' Exposes the columns of an exam session applicant record to a data-bound UI, with one group of
' members per column: a value property plus label, visibility, tool tip and, for some columns,
' formatted text and a checkbox toggle. Each value getter reads from ItemModel when it exists and
' otherwise from LKExamSessionApplicantViewModel by column name. Each setter writes only to
' ItemModel, raises change notifications for the value and the members derived from it, and marks
' the item, its view model and any attached parent collection as modified. Label, visibility, tool
' tip and formatted text each consult a user hook first and use built-in defaults only when the
' hook gives no answer.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.BaseViewModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

  ''' <summary>
  ''' Non-nullable Guid column, so it has no IsChecked toggle; a missing value surfaces as the
  ''' type's default instead of Nothing.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "ExamSessionGrade")>
  Public Property ExamSessionGrade() As Guid
    Get
      ' At design time every getter returns a fixed value before touching ItemModel, so designers
      ' can render the control without a loaded record.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' ItemModel takes precedence; the lookup view model is read only when there is no ItemModel,
      ' and its value is fetched by the column name string.
      If ItemModel IsNot Nothing Then Return ItemModel.ExamSessionGrade
      If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ExamSessionGrade")
      Return Nothing
    End Get
    Set(value As Guid)
      ' With no ItemModel the assignment is silently dropped, so a view backed only by the lookup
      ' view model is effectively read-only.
      If ItemModel IsNot Nothing Then
        ' Captured before ChangePropertyValue runs so PropertyModified can report the previous
        ' value.
        Dim oldValue = ItemModel.ExamSessionGrade
        ' Notifications fire only when ChangePropertyValue returns True; the LK companion property
        ' is notified too because it is driven by the same value.
        If ChangePropertyValue(Of Guid)(ItemModel.ExamSessionGrade, value, "ExamSessionGrade") Then
          RaisePropertyChanged("ExamSessionGrade")
          RaisePropertyChanged("ExamSessionGrade_ExamSessionGradeLK")
        End If
        ' The modified bookkeeping below runs whenever an ItemModel exists, even if
        ' ChangePropertyValue reported no change.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is Attached to it.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ExamSessionGrade", oldValue, True)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Label text comes from UserGetLabelDsc when it returns True; otherwise the language lookup is
  ''' used, with the English text as the fallback argument.
  ''' </summary>
  ReadOnly Property ExamSessionGrade_Label() As String
    Get
      Dim dsc = ""
      ' dsc is filled through the by-reference argument and is meaningful only when the call
      ' returns True.
      If UserGetLabelDsc("ExamSessionGrade", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
      End If
    End Get
  End Property
  ''' <summary>
  ''' Maps the user visibility hook's result to a Boolean: hidden gives False, visible gives True,
  ''' and any value outside the three handled cases also gives False.
  ''' </summary>
  Public ReadOnly Property ExamSessionGrade_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionGrade")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          ExamSessionGrade_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          ExamSessionGrade_Visible = True
        ' For this column the default setting is always visible, whatever the view mode or value.
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          Dim vm As TortenixCoreEnums.ViewModeEnum = ViewMode
          ExamSessionGrade_Visible = True
        Case Else
          ExamSessionGrade_Visible = False
      End Select
    End Get
  End Property
  ReadOnly Property ExamSessionGrade_ToolTip() As String
    Get
      ' Tool tip text comes solely from UserDefinedToolTip for this column.
      Dim res = UserDefinedToolTip("ExamSessionGrade")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property
  ''' <summary>
  ''' Nullable Guid column; Nothing means no time slot is assigned, which is what
  ''' ExamSessionTimeSlot_IsChecked reports on.
  ''' </summary>
  <VSEditor("tblExamSessionApplicant", "ExamSessionTimeSlot")>
  Public Property ExamSessionTimeSlot() As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return New System.Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
      End If

      ' When ItemModel exists but its value is Nothing, the getter returns Nothing without
      ' consulting the lookup view model.
      If ItemModel IsNot Nothing Then
        If ItemModel.ExamSessionTimeSlot IsNot Nothing Then Return ItemModel.ExamSessionTimeSlot
      Else
        If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of Guid))("ExamSessionTimeSlot")
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.ExamSessionTimeSlot
        If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.ExamSessionTimeSlot, value, "ExamSessionTimeSlot") Then
          RaisePropertyChanged("ExamSessionTimeSlot")
          ' Visibility is re-raised because in view mode it depends on whether a value is present.
          RaisePropertyChanged("ExamSessionTimeSlot_Visible")
          RaisePropertyChanged("ExamSessionTimeSlot_ExamSessionTimeSlotLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ExamSessionTimeSlot", oldValue, True)
      End If
    End Set
  End Property
  ReadOnly Property ExamSessionTimeSlot_Label() As String
    Get
      Dim dsc = ""
      If UserGetLabelDsc("ExamSessionTimeSlot", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
      End If
    End Get
  End Property
  ''' <summary>
  ''' Checkbox bound to whether a time slot is set.
  ''' </summary>
  Property ExamSessionTimeSlot_IsChecked() As Boolean
    Get
      Return ExamSessionTimeSlot IsNot Nothing
    End Get
    Set(value As Boolean)
      ' Captures the checked state before any change, for PropertyModified.
      Dim v = ExamSessionTimeSlot IsNot Nothing

      ' Only unchecking changes the value; checking assigns nothing, so the getter keeps returning
      ' False until a time slot is set through ExamSessionTimeSlot.
      If Not value Then
        ExamSessionTimeSlot = Nothing
      End If
      RaisePropertyChanged("ExamSessionTimeSlot_IsChecked")
      RaisePropertyChanged("ExamSessionTimeSlot_Visible")
      PropertyModified("ExamSessionTimeSlot_IsChecked", v, True)
    End Set
  End Property
  Public ReadOnly Property ExamSessionTimeSlot_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionTimeSlot")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          ExamSessionTimeSlot_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          ExamSessionTimeSlot_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          ' Example: in vmView with no time slot the field is hidden; in any other mode, or with a
          ' slot set, it is shown.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.vmView AndAlso ExamSessionTimeSlot Is Nothing Then
            ExamSessionTimeSlot_Visible = False
          Else
            ExamSessionTimeSlot_Visible = True
          End If
        Case Else
          ExamSessionTimeSlot_Visible = False
      End Select
    End Get

  End Property
  ReadOnly Property ExamSessionTimeSlot_ToolTip() As String
    Get
      Dim res = UserDefinedToolTip("ExamSessionTimeSlot")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Returns an empty string when ExamTime is Nothing and no user formatter supplies text.
  ''' </summary>
  Public ReadOnly Property ExamTime_Formatted() As String
    Get
      Dim res = ""
      ' UserGetFormattedValue can supply the whole text; the built-in date format runs only when
      ' it returns False.
      If Not UserGetFormattedValue("ExamTime", res) Then
        If Me.ExamTime.HasValue Then
          ' Formats as two-digit day, abbreviated month name and two-digit year, with the month
          ' name taken from the current UI culture.
          res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamTime)
        End If
      End If
      Return res
    End Get
  End Property
  <VSEditor("tblExamSessionApplicant", "ExamTime")>
  Public Property ExamTime() As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If

      ' Same precedence as the other nullable getters: ItemModel wins, and a Nothing there is
      ' returned as is.
      If ItemModel IsNot Nothing Then
        If ItemModel.ExamTime IsNot Nothing Then Return ItemModel.ExamTime
      Else
        If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of DateTime?)("ExamTime")
      End If
      Return Nothing
    End Get
    Set(value As DateTime?)
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.ExamTime
        If ChangePropertyValue(Of DateTime?)(ItemModel.ExamTime, value, "ExamTime") Then
          RaisePropertyChanged("ExamTime")
          ' The formatted text and visibility both derive from ExamTime, so they are re-raised
          ' with it.
          RaisePropertyChanged("ExamTime_Formatted")
          RaisePropertyChanged("ExamTime_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ExamTime", oldValue, True)
      End If
    End Set
  End Property
  ReadOnly Property ExamTime_Label() As String
    Get
      Dim dsc = ""
      If UserGetLabelDsc("ExamTime", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("ExamTime", "Exam Time")
      End If
    End Get
  End Property
  ''' <summary>
  ''' Checkbox bound to whether an exam time is set.
  ''' </summary>
  Property ExamTime_IsChecked() As Boolean
    Get
      Return ExamTime IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim v = ExamTime IsNot Nothing

      ' Checking fills in today's date at midnight through the ExamTime setter, so its
      ' notifications and modified flags run as well; unchecking clears it.
      If value Then
        ExamTime = Date.Now.Date
      Else
        ExamTime = Nothing
      End If
      RaisePropertyChanged("ExamTime_IsChecked")
      RaisePropertyChanged("ExamTime_Visible")
      PropertyModified("ExamTime_IsChecked", v, True)
    End Set
  End Property
  Public ReadOnly Property ExamTime_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          ExamTime_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          ExamTime_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          If ViewMode = TortenixCoreEnums.ViewModeEnum.vmView AndAlso ExamTime Is Nothing Then
            ExamTime_Visible = False
          Else
            ExamTime_Visible = True
          End If
        Case Else
          ExamTime_Visible = False
      End Select
    End Get

  End Property
  ReadOnly Property ExamTime_ToolTip() As String
    Get
      Dim res = UserDefinedToolTip("ExamTime")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Currency text for Fee unless the user formatter supplies it; the format string is applied
  ''' without an explicit provider, so the current culture decides symbol and separators.
  ''' </summary>
  Public Overloads ReadOnly Property Fee_Formatted() As String
    Get
      Dim res = ""
      If Not UserGetFormattedValue("Fee", res) Then
        ' Example: a Fee of 1234.5 under an en-US culture yields "$1,234.50".
        res = String.Format("{0:c}", Me.Fee)
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Overrides a base member with the same ItemModel-first, lookup-second retrieval as the other
  ''' columns.
  ''' </summary>
  Public Overrides Property Fee() As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If

      If ItemModel IsNot Nothing Then Return ItemModel.Fee
      If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Fee")
      ' Nothing converts to the Decimal default, so with neither source available the fee reads as
      ' 0.
      Return Nothing
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.Fee
        If ChangePropertyValue(Of Decimal)(ItemModel.Fee, value, "Fee") Then
          RaisePropertyChanged("Fee")
          RaisePropertyChanged("Fee_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Fee", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Fee_Label() As String
    Get
      Dim dsc = ""
      If UserGetLabelDsc("Fee", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("Fee", "Fee")
      End If
    End Get
  End Property
  Public Overrides ReadOnly Property Fee_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Fee")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          Fee_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          Fee_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          ' Example: in vmView a Fee of 0 hides the field, while in any other mode a zero fee
          ' stays visible for editing.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.vmView AndAlso Fee = 0 Then
            Fee_Visible = False
          Else
            Fee_Visible = True
          End If
        Case Else
          Fee_Visible = False
      End Select
    End Get

  End Property
  Public Overrides ReadOnly Property Fee_ToolTip() As String
    Get
      Dim res = UserDefinedToolTip("Fee")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Same date formatting as ExamTime_Formatted, applied to FinishDate.
  ''' </summary>
  Public Overloads ReadOnly Property FinishDate_Formatted() As String
    Get
      Dim res = ""
      If Not UserGetFormattedValue("FinishDate", res) Then
        If Me.FinishDate.HasValue Then
          res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FinishDate)
        End If
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Nullable date column with its own IsChecked toggle, overriding a base member.
  ''' </summary>
  Public Overrides Property FinishDate() As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.FinishDate IsNot Nothing Then Return ItemModel.FinishDate
      Else
        If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of DateTime?)("FinishDate")
      End If
      Return Nothing
    End Get
    Set(value As DateTime?)
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.FinishDate
        If ChangePropertyValue(Of DateTime?)(ItemModel.FinishDate, value, "FinishDate") Then
          RaisePropertyChanged("FinishDate")
          RaisePropertyChanged("FinishDate_Formatted")
          RaisePropertyChanged("FinishDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("FinishDate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property FinishDate_Label() As String
    Get
      Dim dsc = ""
      If UserGetLabelDsc("FinishDate", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If
    End Get
  End Property
  Public Overrides Property FinishDate_IsChecked() As Boolean
    Get
      Return FinishDate IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim v = FinishDate IsNot Nothing

      ' As with ExamTime, checking sets today's date and unchecking clears the value, both through
      ' the FinishDate setter.
      If value Then
        FinishDate = Date.Now.Date
      Else
        FinishDate = Nothing
      End If
      RaisePropertyChanged("FinishDate_IsChecked")
      RaisePropertyChanged("FinishDate_Visible")
      PropertyModified("FinishDate_IsChecked", v, True)
    End Set
  End Property
  Public Overrides ReadOnly Property FinishDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          FinishDate_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          FinishDate_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          If ViewMode = TortenixCoreEnums.ViewModeEnum.vmView AndAlso FinishDate Is Nothing Then
            FinishDate_Visible = False
          Else
            FinishDate_Visible = True
          End If
        Case Else
          FinishDate_Visible = False
      End Select
    End Get

  End Property
  Public Overrides ReadOnly Property FinishDate_ToolTip() As String
    Get
      Dim res = UserDefinedToolTip("FinishDate")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Currency text for GoodsValue, built the same way as Fee_Formatted.
  ''' </summary>
  Public Overloads ReadOnly Property GoodsValue_Formatted() As String
    Get
      Dim res = ""
      If Not UserGetFormattedValue("GoodsValue", res) Then
        res = String.Format("{0:c}", Me.GoodsValue)
      End If
      Return res
    End Get
  End Property

  ''' <summary>
  ''' Like Fee, a Decimal column whose absence reads as 0 and whose zero value hides it in view
  ''' mode.
  ''' </summary>
  Public Overrides Property GoodsValue() As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If

      If ItemModel IsNot Nothing Then Return ItemModel.GoodsValue
      If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")
      Return Nothing
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.GoodsValue
        If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
          RaisePropertyChanged("GoodsValue")
          RaisePropertyChanged("GoodsValue_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("GoodsValue", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property GoodsValue_Label() As String
    Get
      Dim dsc = ""
      If UserGetLabelDsc("GoodsValue", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      End If
    End Get
  End Property
  Public Overrides ReadOnly Property GoodsValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          GoodsValue_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          GoodsValue_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          ' Example: GoodsValue 0 in vmView gives False; any non-zero value, or any other mode,
          ' gives True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.vmView AndAlso GoodsValue = 0 Then
            GoodsValue_Visible = False
          Else
            GoodsValue_Visible = True
          End If
        Case Else
          GoodsValue_Visible = False
      End Select
    End Get

  End Property
  Public Overrides ReadOnly Property GoodsValue_ToolTip() As String
    Get
      Dim res = UserDefinedToolTip("GoodsValue")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property
  ''' <summary>
  ''' Nullable Guid reference to an interest source, with a companion LK property notified alongside
  ''' it.
  ''' </summary>
  Public Overrides Property InterestSource() As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then
        Return New System.Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
      End If

      If ItemModel IsNot Nothing Then
        If ItemModel.InterestSource IsNot Nothing Then Return ItemModel.InterestSource
      Else
        If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of Guid))("InterestSource")
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim oldValue = ItemModel.InterestSource
        If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.InterestSource, value, "InterestSource") Then
          RaisePropertyChanged("InterestSource")
          RaisePropertyChanged("InterestSource_Visible")
          RaisePropertyChanged("InterestSource_InterestSourceLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("InterestSource", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property InterestSource_Label() As String
    Get
      Dim dsc = ""
      If UserGetLabelDsc("InterestSource", dsc) Then
        Return dsc
      Else
        Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
      End If
    End Get
  End Property
  ''' <summary>
  ''' Checkbox bound to whether an interest source is set; unlike the date toggles, checking picks
  ''' an entry from AvailableInterestSourceLK.
  ''' </summary>
  Public Overrides Property InterestSource_IsChecked() As Boolean
    Get
      Return InterestSource IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim v = InterestSource IsNot Nothing

      If Not value Then
        InterestSource = Nothing
      Else
        ' With no available entries a message is shown and the value stays unchanged, so the
        ' getter still returns False after checking.
        If AvailableInterestSourceLK.Count = 0 Then
          DisplayMessage("Select " & InterestSource_Label, "No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
        Else
          ' Otherwise the first available entry is assigned through
          ' InterestSource_InterestSourceLK.
          InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
          RaisePropertyChanged("InterestSource_InterestSourceLK")
        End If
      End If
      ' These notifications and PropertyModified run in every branch, including the one where
      ' nothing could be selected.
      RaisePropertyChanged("InterestSource_IsChecked")
      RaisePropertyChanged("InterestSource_Visible")
      PropertyModified("InterestSource_IsChecked", v, True)
    End Set
  End Property
  Public Overrides ReadOnly Property InterestSource_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InterestSource")
        Case TortenixCoreEnums.CheckVisibilityEnum.vsHidden
          InterestSource_Visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.vsVisible
          InterestSource_Visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.vsUseDefaultSettings
          ' Hidden by default only in vmView when no interest source is set.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.vmView AndAlso InterestSource Is Nothing Then
            InterestSource_Visible = False
          Else
            InterestSource_Visible = True
          End If
        Case Else
          InterestSource_Visible = False
      End Select
    End Get

  End Property
  ''' <summary>
  ''' Tool tip text comes solely from UserDefinedToolTip for InterestSource.
  ''' </summary>
  Public Overrides ReadOnly Property InterestSource_ToolTip() As String
    Get
      Dim res = UserDefinedToolTip("InterestSource")
      If res = "" Then
        res = ""
      End If
      Return res
    End Get
  End Property
End Class
