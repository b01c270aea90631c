' A list-item view model that exposes one row of a teacher pay-claim selection (diary entry, pay
' scale, contract, pay and travel amounts) to data binding. Each field getter reads from
' ItemModel, and each setter writes through ChangePropertyValue, re-announces the value, flags the
' model, this item and the parent collection as modified, and reports the old value to
' PropertyModified. Each field also has label, visibility and tooltip companions, and some have
' formatted text or an IsChecked switch; these ask a user hook first and fall back to a default
' only when the hook supplies nothing. The parent collection is held by the base class and must be
' set before an item is attached, because the setters and both parent view-model properties reach
' through it. In design mode the getters return fixed placeholders and the constructor skips
' wiring to a parent.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>Tortenix Xperios Teacher Pay Claim with From Date and To Date to Calculate Teacher Pay, Travel Allowance and to Create New Teacher PayClaim View Model Class</summary>
Public Class TeacherPayClaim_SelectPayClaimViewModel
  Inherits ListItemBaseViewModel

#Region "Tortenix UpdateableViewModel Properties"

  ''' <summary>Parent Collection ViewModel  Property</summary>
  Public Shadows ReadOnly Property ParentCollection As TeacherPayClaim_SelectPayClaimViewModelCollection
    Get
      ' Casts the base's list collection back to the concrete collection type. A Nothing parent
      ' comes back as Nothing, but a parent of any other type makes DirectCast throw instead of
      ' returning Nothing. Every setter uses this to flag the collection as modified, and the
      ' parent view-model properties below read through it.
      Return DirectCast(Me.ParentListCollection, TeacherPayClaim_SelectPayClaimViewModelCollection)
    End Get
  End Property

  ''' <summary>Data Model Property</summary>
  Public Shadows Property ItemModel As TeacherPayClaim_SelectPayClaimModel
    Get
      ' A typed view over the base's ItemModelBase, used by every field getter and setter in this
      ' class. All of them treat a Nothing model as "no row loaded" and fall back to a default
      ' instead of failing.
      Return DirectCast(Me.ItemModelBase, TeacherPayClaim_SelectPayClaimModel)
    End Get
    Set(value As TeacherPayClaim_SelectPayClaimModel)
      ' Replacing the model only swaps the backing object. No change notifications are raised and
      ' no modified flags are set, so bound fields keep showing the old values until something
      ' reads them again.
      Me.ItemModelBase = value
    End Set
  End Property

#End Region

#Region "Tortenix Table Field Properties"

  Public ReadOnly Property AdhocPayment_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' The user hook gets the first chance to fill FormattedValue. Only when it returns False is
      ' the amount formatted with the "c" currency specifier of the current culture, so 12.5 shows
      ' as 12.50 with that culture's currency symbol and separators.
      If UserGetFormattedValue(NameOf(AdhocPayment), FormattedValue) = False Then FormattedValue = String.Format("{0:c}", AdhocPayment)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[AdhocPayment] Property</summary>
  <VSEditor("tblDiary", NameOf(AdhocPayment))>
  Public Property AdhocPayment As Decimal
    Get
      ' In the designer there is no model to read, so a fixed 1 is shown as placeholder data.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.AdhocPayment
      Else
        ' Returning Nothing from a Decimal property yields 0, so with no model loaded the payment
        ' reads as zero rather than as a missing value.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      ' Without a model the assignment is dropped silently, and no flags or notifications are
      ' raised.
      If ItemModel IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue can overwrite it, so
        ' PropertyModified receives the value as it was before this assignment.
        Dim original = ItemModel.AdhocPayment
        ' ChangePropertyValue decides whether anything changed. Only when it returns True are the
        ' number and its currency text announced again, which keeps the displayed string in step
        ' with the stored amount.
        If ChangePropertyValue(ItemModel.AdhocPayment, value, NameOf(AdhocPayment)) Then
          Me.RaisePropertyChanged(NameOf(AdhocPayment))
          Me.RaisePropertyChanged(NameOf(Me.AdhocPayment_Formatted))
        End If
        ' These flagging lines sit outside the If, so the model, this item and an attached parent
        ' collection are marked modified on every assignment, including one that stores the value
        ' already held.
        ItemModel.MarkAsModified()
        ' A detached item (built with Attach False) never marks the collection. The collection's
        ' modified state therefore reflects only items that were added to its VmList.
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' This runs after all the modified flags are set, so anything it triggers already sees the
        ' item as modified. It receives the property name, the pre-change value and True.
        Me.PropertyModified(Of Decimal)(NameOf(AdhocPayment), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AdhocPayment_Label As String
    Get
      Dim LabelDsc As String = ""
      ' The label comes from the user hook when it supplies one. Otherwise the language lookup is
      ' keyed by the property name and given the English caption as its fallback text.
      If Not UserGetLabelDsc(NameOf(AdhocPayment), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(AdhocPayment), "Adhoc Payment")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AdhocPayment_Visible As Boolean
    Get
      ' This rule is shared by every *_Visible property in the class: NeverVisible hides,
      ' AlwaysVisible shows, and any unrecognised result hides. Under OptionalVisible the field
      ' shows in every view mode except Normal, where it is hidden when the value is empty.
      Select Case UserCodeCheckVisibility(NameOf(AdhocPayment))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Comparing a Decimal with Nothing compares it with 0. In Normal mode a zero payment
            ' is hidden, and so is a row with no model, which also reads as 0.
            If AdhocPayment = Nothing Then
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

  Public ReadOnly Property AdhocPayment_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(AdhocPayment))
      ' An empty user tooltip is replaced by a fixed English prompt. This prompt is not passed
      ' through the language lookup that the label uses.
      If ToolTip = "" Then ToolTip = "Enter AdhocPayment"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField BackPay Property</summary>
  <VSEditor("", NameOf(BackPay))>
  Public Property BackPay As Integer
    Get
      ' Designer placeholder, so the field has something to show without a model.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.BackPay
      Else
        ' Nothing in an Integer property is 0, so a missing model reads as no back pay.
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.BackPay
        ' BackPay has no formatted companion, so only the value itself is announced again.
        If ChangePropertyValue(ItemModel.BackPay, value, NameOf(BackPay)) Then
          Me.RaisePropertyChanged(NameOf(BackPay))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Integer)(NameOf(BackPay), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property BackPay_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(BackPay), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(BackPay), "Back Pay")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property BackPay_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(BackPay))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' In Normal mode a BackPay of 0 is treated as empty and hidden under OptionalVisible.
            If BackPay = Nothing Then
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

  Public ReadOnly Property BackPay_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(BackPay))
      If ToolTip = "" Then ToolTip = "Enter BackPay"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblConfiguration].[CalculateTeacherTravel] Property</summary>
  <VSEditor("tblConfiguration", NameOf(CalculateTeacherTravel))>
  Public Property CalculateTeacherTravel As Byte
    Get
      ' The designer shows 1 here; outside the designer the value comes straight from the model as
      ' a Byte.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.CalculateTeacherTravel
      Else
        ' Nothing in a Byte property is 0, so a missing model reads as 0.
        Return Nothing
      End If
    End Get
    Set(value As Byte)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.CalculateTeacherTravel
        ' Only the value is announced again; CalculateTeacherTravel_Visible is not notified.
        If ChangePropertyValue(ItemModel.CalculateTeacherTravel, value, NameOf(CalculateTeacherTravel)) Then
          Me.RaisePropertyChanged(NameOf(CalculateTeacherTravel))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Byte)(NameOf(CalculateTeacherTravel), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property CalculateTeacherTravel_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(CalculateTeacherTravel), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(CalculateTeacherTravel), "Calculate Teacher Travel")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property CalculateTeacherTravel_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(CalculateTeacherTravel))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          ' Both branches return True, so under OptionalVisible this field shows in every view
          ' mode even when its value is 0. Only NeverVisible or an unrecognised result hides it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CalculateTeacherTravel_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(CalculateTeacherTravel))
      If ToolTip = "" Then ToolTip = "Enter CalculateTeacherTravel"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[DiaryID] Property</summary>
  <VSEditor("tblDiary", NameOf(DiaryID))>
  Public Property DiaryID As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        ' Outside the designer the id is read from the model. With no model, Nothing gives Guid's
        ' default value.
        Return ItemModel.DiaryID
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.DiaryID
        ' The Guid is compared and stored through the same change path as the other fields, so
        ' changing the id also flags the item and the collection as modified.
        If ChangePropertyValue(ItemModel.DiaryID, value, NameOf(DiaryID)) Then
          Me.RaisePropertyChanged(NameOf(DiaryID))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' The original is reported as a Guid, the same type as the property, so handlers can
        ' restore it directly.
        Me.PropertyModified(Of Guid)(NameOf(DiaryID), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property DiaryID_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(DiaryID), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(DiaryID), "Diary ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property DiaryID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(DiaryID))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          ' As with CalculateTeacherTravel, OptionalVisible shows DiaryID in every view mode
          ' whatever its value.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property DiaryID_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(DiaryID))
      If ToolTip = "" Then ToolTip = "Enter DiaryID"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[Duration] Property</summary>
  <VSEditor("tblDiary", NameOf(Duration))>
  Public Property Duration As Integer
    Get
      ' Designer placeholder for the duration.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.Duration
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.Duration
        ' Only Duration is announced again; there is no formatted text to refresh.
        If ChangePropertyValue(ItemModel.Duration, value, NameOf(Duration)) Then
          Me.RaisePropertyChanged(NameOf(Duration))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Integer)(NameOf(Duration), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Duration_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(Duration), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(Duration), "Duration")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Duration))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' A Duration of 0, or a row without a model, is hidden in Normal mode under
            ' OptionalVisible.
            If Duration = Nothing Then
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

  Public ReadOnly Property Duration_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Duration))
      If ToolTip = "" Then ToolTip = "Enter Duration"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property LessonIncome_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' Unlike the currency fields this uses "{0}" with no specifier, so the plain number is shown
      ' in the current culture with no currency symbol. A null value formats as an empty string.
      If UserGetFormattedValue(NameOf(LessonIncome), FormattedValue) = False Then FormattedValue = String.Format("{0}", LessonIncome)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField LessonIncome Property</summary>
  <VSEditor("", NameOf(LessonIncome))>
  Public Property LessonIncome As Nullable(Of Decimal)
    Get
      ' The Integer placeholder 1 widens to a Decimal? holding 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        ' Both branches hand back the model's state: a value passes through and a null stays null.
        If ItemModel.LessonIncome.HasValue Then
          Return ItemModel.LessonIncome
        Else
          Return Nothing
        End If
      Else
        ' Nothing in a Nullable(Of Decimal) is a null, so without a model this field reads as
        ' having no value, and LessonIncome_IsChecked then reads False.
        Return Nothing
      End If
    End Get
    Set(value As Nullable(Of Decimal))
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.LessonIncome
        ' When the value changes, its visibility is announced again as well as its text, because
        ' LessonIncome_Visible depends on whether the value equals 0.
        If ChangePropertyValue(ItemModel.LessonIncome, value, NameOf(LessonIncome)) Then
          Me.RaisePropertyChanged(NameOf(LessonIncome))
          Me.RaisePropertyChanged(NameOf(Me.LessonIncome_Formatted))

          Me.RaisePropertyChanged(NameOf(Me.LessonIncome_Visible))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' PropertyModified is typed on the nullable, so the reported original may be null when the
        ' field was previously empty.
        Me.PropertyModified(Of Nullable(Of Decimal))(NameOf(LessonIncome), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LessonIncome_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(LessonIncome), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(LessonIncome), "Lesson Income")
      End If
      Return LabelDsc
    End Get
  End Property

  Public Property LessonIncome_IsChecked As Boolean
    Get
      ' No checkbox state is stored. It is derived each time from whether LessonIncome currently
      ' holds a value.
      Return LessonIncome.HasValue
    End Get
    Set(value As Boolean)
      ' Captures the previous checked state for PropertyModified before any clearing takes place.
      Dim original = LessonIncome.HasValue
      If value = False Then
        ' Unchecking goes through the LessonIncome setter, so the model update, the modified flags
        ' and the LessonIncome PropertyModified all happen before the checkbox's own
        ' notifications. Checking leaves the value alone, so the box reads back as unchecked until
        ' a value is entered.
        LessonIncome = Nothing
      End If
      RaisePropertyChanged(NameOf(LessonIncome_IsChecked))
      Me.RaisePropertyChanged(NameOf(Me.LessonIncome_Visible))
      ' The checkbox change is reported separately from the LessonIncome change it may have
      ' caused, with the old HasValue as the original.
      Me.PropertyModified(Of Boolean)(NameOf(LessonIncome_IsChecked), original, True)
    End Set
  End Property

  Public ReadOnly Property LessonIncome_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LessonIncome))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' When LessonIncome is null, "= 0" yields Nothing, which If treats as False. The Else
            ' branch then runs, so a null value stays visible in Normal mode and only an exact 0
            ' hides it.
            If LessonIncome = 0 Then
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

  Public ReadOnly Property LessonIncome_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(LessonIncome))
      If ToolTip = "" Then ToolTip = "Enter LessonIncome"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property PayAmount_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' Formatted as currency like AdhocPayment. A null PayAmount boxes to Nothing, and
      ' String.Format renders that as an empty string.
      If UserGetFormattedValue(NameOf(PayAmount), FormattedValue) = False Then FormattedValue = String.Format("{0:c}", PayAmount)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField PayAmount Property</summary>
  <VSEditor("", NameOf(PayAmount))>
  Public Property PayAmount As Nullable(Of Decimal)
    Get
      ' The designer placeholder 1 becomes a Decimal? holding 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        If ItemModel.PayAmount.HasValue Then
          Return ItemModel.PayAmount
        Else
          Return Nothing
        End If
      Else
        ' With no model the amount reads as null rather than 0, so PayAmount_IsChecked reads
        ' False.
        Return Nothing
      End If
    End Get
    Set(value As Nullable(Of Decimal))
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.PayAmount
        ' A change announces the value, its currency text and its visibility, since
        ' PayAmount_Visible tests for 0.
        If ChangePropertyValue(ItemModel.PayAmount, value, NameOf(PayAmount)) Then
          Me.RaisePropertyChanged(NameOf(PayAmount))
          Me.RaisePropertyChanged(NameOf(Me.PayAmount_Formatted))

          Me.RaisePropertyChanged(NameOf(Me.PayAmount_Visible))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' The original is reported as a nullable and may be null.
        Me.PropertyModified(Of Nullable(Of Decimal))(NameOf(PayAmount), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PayAmount_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PayAmount), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(PayAmount), "Pay Amount")
      End If
      Return LabelDsc
    End Get
  End Property

  Public Property PayAmount_IsChecked As Boolean
    Get
      ' The checkbox is derived from whether PayAmount holds a value; nothing separate is stored.
      Return PayAmount.HasValue
    End Get
    Set(value As Boolean)
      Dim original = PayAmount.HasValue
      If value = False Then
        ' Clearing goes through the PayAmount setter, so all of its flagging and reporting runs
        ' first. Checking the box does not create a value.
        PayAmount = Nothing
      End If
      RaisePropertyChanged(NameOf(PayAmount_IsChecked))
      Me.RaisePropertyChanged(NameOf(Me.PayAmount_Visible))
      ' The checkbox change is reported with the previous HasValue as its original.
      Me.PropertyModified(Of Boolean)(NameOf(PayAmount_IsChecked), original, True)
    End Set
  End Property

  Public ReadOnly Property PayAmount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PayAmount))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' The null case follows the same rule as LessonIncome: a null PayAmount makes the
            ' comparison Nothing, so the field stays visible, and only an exact 0 hides it in
            ' Normal mode.
            If PayAmount = 0 Then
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

  Public ReadOnly Property PayAmount_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(PayAmount))
      If ToolTip = "" Then ToolTip = "Enter PayAmount"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[PaymentType] Property</summary>
  <VSEditor("tblDiary", NameOf(PaymentType), maxlength:=1)>
  Public Property PaymentType As String
    Get
      ' The designer shows a labelled placeholder string instead of a real payment type.
      If Bootstrapper.IsDesignMode Then Return "(PaymentType Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.PaymentType
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' For string fields the guard needs both a non-Nothing value and a model. Assigning Nothing
      ' is therefore ignored and can never clear the stored text, while an empty string is
      ' accepted and stored.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim original = ItemModel.PaymentType
        ' Only PaymentType is announced again; there is no formatted companion.
        If ChangePropertyValue(ItemModel.PaymentType, value, NameOf(PaymentType)) Then
          Me.RaisePropertyChanged(NameOf(PaymentType))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of String)(NameOf(PaymentType), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PaymentType_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentType), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(PaymentType), "Payment Type")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PaymentType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentType))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' VB string equality treats Nothing as equal to "", so in Normal mode both a missing
            ' and an empty payment type hide the field.
            If PaymentType = "" Then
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

  Public ReadOnly Property PaymentType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(PaymentType))
      If ToolTip = "" Then ToolTip = "Enter PaymentType"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property PayScaleAmt_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' The pay scale amount is shown as currency in the current culture unless the user hook
      ' supplies text.
      If UserGetFormattedValue(NameOf(PayScaleAmt), FormattedValue) = False Then FormattedValue = String.Format("{0:c}", PayScaleAmt)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField PayScaleAmt Property</summary>
  <VSEditor("", NameOf(PayScaleAmt))>
  Public Property PayScaleAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.PayScaleAmt
      Else
        ' No model yields 0 for this Decimal, which the visibility rule below treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.PayScaleAmt
        ' The value and its currency text are announced together, so bound labels do not show a
        ' stale amount.
        If ChangePropertyValue(ItemModel.PayScaleAmt, value, NameOf(PayScaleAmt)) Then
          Me.RaisePropertyChanged(NameOf(PayScaleAmt))
          Me.RaisePropertyChanged(NameOf(Me.PayScaleAmt_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Decimal)(NameOf(PayScaleAmt), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PayScaleAmt_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PayScaleAmt), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(PayScaleAmt), "Pay Scale Amt")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PayScaleAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PayScaleAmt))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' A zero pay scale amount is hidden in Normal mode under OptionalVisible.
            If PayScaleAmt = Nothing Then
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

  Public ReadOnly Property PayScaleAmt_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(PayScaleAmt))
      If ToolTip = "" Then ToolTip = "Enter PayScaleAmt"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblPayScale].[PayScaleDsc] Property</summary>
  <VSEditor("tblPayScale", NameOf(PayScaleDsc), maxlength:=30)>
  Public Property PayScaleDsc As String
    Get
      ' Designer placeholder text for the pay scale description.
      If Bootstrapper.IsDesignMode Then Return "(PayScaleDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.PayScaleDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored here, as in the other string setters; an empty string is stored.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim original = ItemModel.PayScaleDsc
        If ChangePropertyValue(ItemModel.PayScaleDsc, value, NameOf(PayScaleDsc)) Then
          Me.RaisePropertyChanged(NameOf(PayScaleDsc))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of String)(NameOf(PayScaleDsc), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PayScaleDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PayScaleDsc), LabelDsc) Then
        ' The fallback caption is "Pay Scale", but the lookup key is still the property name, so
        ' translations are stored under PayScaleDsc.
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(PayScaleDsc), "Pay Scale")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PayScaleDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PayScaleDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Nothing and "" both count as empty under VB string comparison, so either one hides
            ' the description in Normal mode.
            If PayScaleDsc = "" Then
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

  Public ReadOnly Property PayScaleDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(PayScaleDsc))
      If ToolTip = "" Then ToolTip = "Enter PayScaleDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblTeacherPayScale].[PayScalePoint] Property</summary>
  <VSEditor("tblTeacherPayScale", NameOf(PayScalePoint))>
  Public Property PayScalePoint As Byte
    Get
      ' Designer placeholder for the scale point.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.PayScalePoint
      Else
        Return Nothing
      End If
    End Get
    Set(value As Byte)
      If ItemModel IsNot Nothing Then
        ' The original is declared as Byte so it matches the type passed to PropertyModified.
        Dim original As Byte = ItemModel.PayScalePoint
        If ChangePropertyValue(ItemModel.PayScalePoint, value, NameOf(PayScalePoint)) Then
          Me.RaisePropertyChanged(NameOf(PayScalePoint))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Byte)(NameOf(PayScalePoint), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PayScalePoint_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PayScalePoint), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(PayScalePoint), "Pay Scale Point")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PayScalePoint_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PayScalePoint))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          ' Under OptionalVisible the scale point shows in every view mode, including when it is
          ' 0.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PayScalePoint_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(PayScalePoint))
      If ToolTip = "" Then ToolTip = "Enter PayScalePoint"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField PayTeacher Property</summary>
  <VSEditor("", NameOf(PayTeacher))>
  Public Property PayTeacher As Boolean
    Get
      ' The designer shows the switch as off.
      If Bootstrapper.IsDesignMode Then Return False
      If ItemModel IsNot Nothing Then
        Return ItemModel.PayTeacher
      Else
        ' Nothing in a Boolean property is False, so a row without a model reads as not paid.
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.PayTeacher
        ' Only PayTeacher is announced again after a real change.
        If ChangePropertyValue(ItemModel.PayTeacher, value, NameOf(PayTeacher)) Then
          Me.RaisePropertyChanged(NameOf(PayTeacher))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Boolean)(NameOf(PayTeacher), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PayTeacher_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(PayTeacher), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(PayTeacher), "Pay Teacher")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PayTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PayTeacher))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Both branches return True, so under OptionalVisible the switch is shown whether it
            ' is on or off.
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PayTeacher_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(PayTeacher))
      If ToolTip = "" Then ToolTip = "Enter PayTeacher"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property StartDateTime_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' The day, abbreviated month and two-digit year pattern is applied with the UI culture.
      ' Month names therefore follow the user's display language, while the currency fields use
      ' the formatting culture.
      If UserGetFormattedValue(NameOf(StartDateTime), FormattedValue) = False Then FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[StartDateTime] Property</summary>
  <VSEditor("tblDiary", NameOf(StartDateTime))>
  Public Property StartDateTime As Date
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        ' Outside the designer the date and time come straight from the model.
        Return ItemModel.StartDateTime
      Else
        ' Nothing in a Date property is Date's default value, DateTime.MinValue, so a missing
        ' model reads as that value.
        Return Nothing
      End If
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        Dim original As Date = ItemModel.StartDateTime
        ' The date and its formatted text are announced together when the value changes.
        If ChangePropertyValue(ItemModel.StartDateTime, value, NameOf(StartDateTime)) Then
          Me.RaisePropertyChanged(NameOf(StartDateTime))
          Me.RaisePropertyChanged(NameOf(Me.StartDateTime_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Date)(NameOf(StartDateTime), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(StartDateTime), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(StartDateTime), "Start Date Time")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property StartDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(StartDateTime))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Comparing with Nothing compares with DateTime.MinValue, so only an unset date hides
            ' in Normal mode. Any real date shows, including one at midnight.
            If StartDateTime = Nothing Then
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

  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(StartDateTime))
      If ToolTip = "" Then ToolTip = "Enter StartDateTime"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[Subject] Property</summary>
  <VSEditor("tblDiary", NameOf(Subject), MaxLength:=250)>
  Public Property Subject As String
    Get
      ' Designer placeholder text for the subject.
      If Bootstrapper.IsDesignMode Then Return "(Subject Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.Subject
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored, so the subject can be emptied only by assigning "".
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim original = ItemModel.Subject
        If ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject)) Then
          Me.RaisePropertyChanged(NameOf(Subject))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of String)(NameOf(Subject), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Subject_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(Subject), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(Subject), "Subject")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Subject))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Nothing and "" both hide the subject in Normal mode.
            If Subject = "" Then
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

  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(Subject))
      If ToolTip = "" Then ToolTip = "Enter Subject"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[TaskResult] Property</summary>
  <VSEditor("tblDiary", NameOf(TaskResult))>
  Public Property TaskResult As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.TaskResult.HasValue Then
          ' The model's nullable Guid is passed back as is. Without a model the getter returns a
          ' null.
          Return ItemModel.TaskResult
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.TaskResult
        ' The visibility is announced as well as the value, because TaskResult_Visible tests
        ' whether a value is present.
        If ChangePropertyValue(ItemModel.TaskResult, value, NameOf(TaskResult)) Then
          Me.RaisePropertyChanged(NameOf(TaskResult))

          Me.RaisePropertyChanged(NameOf(Me.TaskResult_Visible))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' The original is reported as a nullable Guid and may be null.
        Me.PropertyModified(Of Nullable(Of Guid))(NameOf(TaskResult), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TaskResult_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TaskResult), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TaskResult), "Task Result")
      End If
      Return LabelDsc
    End Get
  End Property

  Public Property TaskResult_IsChecked As Boolean
    Get
      ' The checkbox state is derived from whether TaskResult currently holds a value.
      Return TaskResult.HasValue
    End Get
    Set(value As Boolean)
      Dim original = TaskResult.HasValue
      If value = False Then
        TaskResult = Nothing
      Else
        TaskResult = Nothing
      End If
      ' These notifications and the PropertyModified call run whatever the value was, so bindings
      ' re-read the checkbox and visibility on every assignment.
      RaisePropertyChanged(NameOf(TaskResult_IsChecked))
      Me.RaisePropertyChanged(NameOf(Me.TaskResult_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(TaskResult_IsChecked), original, True)
    End Set
  End Property

  Public ReadOnly Property TaskResult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TaskResult))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' "Is Nothing" on a nullable is True exactly when it has no value. Unlike the "= 0"
            ' tests on the decimal fields, this makes a missing TaskResult hide in Normal mode.
            If TaskResult Is Nothing Then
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

  Public ReadOnly Property TaskResult_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TaskResult))
      If ToolTip = "" Then ToolTip = "Enter TaskResult"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField TaskResultDsc Property</summary>
  <VSEditor("", NameOf(TaskResultDsc), MaxLength:=30)>
  Public Property TaskResultDsc As String
    Get
      ' Designer placeholder text for the result description.
      If Bootstrapper.IsDesignMode Then Return "(TaskResultDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.TaskResultDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored; "" is stored and marks the item modified like any other value.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim original = ItemModel.TaskResultDsc
        If ChangePropertyValue(ItemModel.TaskResultDsc, value, NameOf(TaskResultDsc)) Then
          Me.RaisePropertyChanged(NameOf(TaskResultDsc))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of String)(NameOf(TaskResultDsc), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TaskResultDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TaskResultDsc), LabelDsc) Then
        ' The fallback caption matches TaskResult's, so both fields show "Task Result" unless
        ' overridden. Their lookup keys still differ.
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TaskResultDsc), "Task Result")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TaskResultDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' An empty or Nothing description hides the field in Normal mode.
            If TaskResultDsc = "" Then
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

  Public ReadOnly Property TaskResultDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TaskResultDsc))
      If ToolTip = "" Then ToolTip = "Enter TaskResultDsc"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[TeacherContract] Property</summary>
  <VSEditor("tblDiary", NameOf(TeacherContract))>
  Public Property TeacherContract As Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.TeacherContract.HasValue Then
          ' The model's nullable contract id is returned unchanged; a null stays null.
          Return ItemModel.TeacherContract
        Else
          Return Nothing
        End If
      Else
        ' Without a model the contract reads as null, so TeacherContract_IsChecked reads False.
        Return Nothing
      End If
    End Get
    Set(value As Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.TeacherContract
        ' Visibility is announced with the value because it depends on whether a contract is
        ' present.
        If ChangePropertyValue(ItemModel.TeacherContract, value, NameOf(TeacherContract)) Then
          Me.RaisePropertyChanged(NameOf(TeacherContract))

          Me.RaisePropertyChanged(NameOf(Me.TeacherContract_Visible))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        ' The reported original may be null when no contract was set before.
        Me.PropertyModified(Of Nullable(Of Guid))(NameOf(TeacherContract), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherContract_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TeacherContract), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherContract), "Teacher Contract")
      End If
      Return LabelDsc
    End Get
  End Property

  Public Property TeacherContract_IsChecked As Boolean
    Get
      ' Checked means a contract id is present; nothing else is stored.
      Return TeacherContract.HasValue
    End Get
    Set(value As Boolean)
      Dim original = TeacherContract.HasValue
      If value = False Then
        TeacherContract = Nothing
      Else
        TeacherContract = Nothing
      End If
      ' The checkbox and visibility are announced again, and the checkbox change is reported, on
      ' every assignment.
      RaisePropertyChanged(NameOf(TeacherContract_IsChecked))
      Me.RaisePropertyChanged(NameOf(Me.TeacherContract_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(TeacherContract_IsChecked), original, True)
    End Set
  End Property

  Public ReadOnly Property TeacherContract_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TeacherContract))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' A null contract id hides the field in Normal mode; any present id shows it.
            If TeacherContract Is Nothing Then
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

  Public ReadOnly Property TeacherContract_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TeacherContract))
      If ToolTip = "" Then ToolTip = "Enter TeacherContract"
      Return ToolTip
    End Get
  End Property

  ''' <summary>Table DataField [tblTeachingContract].[TeacherContractDsc] Property</summary>
  <VSEditor("tblTeachingContract", NameOf(TeacherContractDsc), MaxLength:=50)>
  Public Property TeacherContractDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(TeacherContractDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.TeacherContractDsc
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored, so the stored description can only be replaced.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim original = ItemModel.TeacherContractDsc
        If ChangePropertyValue(ItemModel.TeacherContractDsc, value, NameOf(TeacherContractDsc)) Then
          Me.RaisePropertyChanged(NameOf(TeacherContractDsc))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of String)(NameOf(TeacherContractDsc), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherContractDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TeacherContractDsc), LabelDsc) Then
        ' The fallback caption matches TeacherContract's, so both fields share the same caption
        ' unless translated separately under their own keys.
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherContractDsc), "Teacher Contract")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TeacherContractDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TeacherContractDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Nothing and "" both hide the description in Normal mode.
            If TeacherContractDsc = "" Then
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

  Public ReadOnly Property TeacherContractDsc_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TeacherContractDsc))
      If ToolTip = "" Then ToolTip = "Enter TeacherContractDsc"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property TravelAllowance_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' The travel allowance is shown as currency in the current culture unless the user hook
      ' supplies the text.
      If UserGetFormattedValue(NameOf(TravelAllowance), FormattedValue) = False Then FormattedValue = String.Format("{0:c}", TravelAllowance)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField TravelAllowance Property</summary>
  <VSEditor("", NameOf(TravelAllowance))>
  Public Property TravelAllowance As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.TravelAllowance
      Else
        ' No model reads as 0 for this Decimal.
        Return Nothing
      End If
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.TravelAllowance
        ' The allowance and its currency text are announced together after a real change.
        If ChangePropertyValue(ItemModel.TravelAllowance, value, NameOf(TravelAllowance)) Then
          Me.RaisePropertyChanged(NameOf(TravelAllowance))
          Me.RaisePropertyChanged(NameOf(Me.TravelAllowance_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Decimal)(NameOf(TravelAllowance), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TravelAllowance_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TravelAllowance), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TravelAllowance), "Travel Allowance")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TravelAllowance_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TravelAllowance))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' A zero allowance, or no model, hides the field in Normal mode under OptionalVisible.
            If TravelAllowance = Nothing Then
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

  Public ReadOnly Property TravelAllowance_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TravelAllowance))
      If ToolTip = "" Then ToolTip = "Enter TravelAllowance"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property TravelAmount_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' A plain "{0}" format without a currency symbol. A null amount gives an empty string.
      If UserGetFormattedValue(NameOf(TravelAmount), FormattedValue) = False Then FormattedValue = String.Format("{0}", TravelAmount)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField TravelAmount Property</summary>
  <VSEditor("", NameOf(TravelAmount))>
  Public Property TravelAmount As Nullable(Of Decimal)
    Get
      ' The designer placeholder 1 becomes a Decimal? holding 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        If ItemModel.TravelAmount.HasValue Then
          Return ItemModel.TravelAmount
        Else
          Return Nothing
        End If
      Else
        ' Without a model the amount reads as null, so TravelAmount_IsChecked reads False.
        Return Nothing
      End If
    End Get
    Set(value As Nullable(Of Decimal))
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.TravelAmount
        ' The value, its text and its visibility are announced together, since visibility depends
        ' on whether the amount equals 0.
        If ChangePropertyValue(ItemModel.TravelAmount, value, NameOf(TravelAmount)) Then
          Me.RaisePropertyChanged(NameOf(TravelAmount))
          Me.RaisePropertyChanged(NameOf(Me.TravelAmount_Formatted))

          Me.RaisePropertyChanged(NameOf(Me.TravelAmount_Visible))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Nullable(Of Decimal))(NameOf(TravelAmount), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TravelAmount_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TravelAmount), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TravelAmount), "Travel Amount")
      End If
      Return LabelDsc
    End Get
  End Property

  Public Property TravelAmount_IsChecked As Boolean
    Get
      ' The checkbox state is derived from whether a travel amount is present.
      Return TravelAmount.HasValue
    End Get
    Set(value As Boolean)
      Dim original = TravelAmount.HasValue
      If value = False Then
        ' Unchecking clears the amount through its setter, which runs all of its flagging first.
        ' Checking leaves the amount unchanged.
        TravelAmount = Nothing
      End If
      RaisePropertyChanged(NameOf(TravelAmount_IsChecked))
      Me.RaisePropertyChanged(NameOf(Me.TravelAmount_Visible))
      ' The checkbox change is reported with the previous HasValue as its original.
      Me.PropertyModified(Of Boolean)(NameOf(TravelAmount_IsChecked), original, True)
    End Set
  End Property

  Public ReadOnly Property TravelAmount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TravelAmount))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' A null TravelAmount makes this comparison Nothing, which If treats as False, so the
            ' field stays visible. Only an exact 0 hides it in Normal mode.
            If TravelAmount = 0 Then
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

  Public ReadOnly Property TravelAmount_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TravelAmount))
      If ToolTip = "" Then ToolTip = "Enter TravelAmount"
      Return ToolTip
    End Get
  End Property

  Public ReadOnly Property TravelDistance_Formatted As String
    Get
      Dim FormattedValue As String = ""
      ' The Single is printed with default formatting and no fixed decimals, so 12.5 shows as 12.5
      ' and 12 shows as 12.
      If UserGetFormattedValue(NameOf(TravelDistance), FormattedValue) = False Then FormattedValue = String.Format("{0}", TravelDistance)

      Return FormattedValue
    End Get
  End Property

  ''' <summary>Table DataField [tblDiary].[TravelDistance] Property</summary>
  <VSEditor("tblDiary", NameOf(TravelDistance))>
  Public Property TravelDistance As Single
    Get
      ' The designer placeholder 1 is shown as a Single.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.TravelDistance
      Else
        ' Nothing in a Single property is 0, so no model reads as no distance travelled.
        Return Nothing
      End If
    End Get
    Set(value As Single)
      If ItemModel IsNot Nothing Then
        Dim original = ItemModel.TravelDistance
        ' The distance and its text are announced together after a real change.
        If ChangePropertyValue(ItemModel.TravelDistance, value, NameOf(TravelDistance)) Then
          Me.RaisePropertyChanged(NameOf(TravelDistance))
          Me.RaisePropertyChanged(NameOf(Me.TravelDistance_Formatted))
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True

        Me.PropertyModified(Of Single)(NameOf(TravelDistance), original, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TravelDistance_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc(NameOf(TravelDistance), LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString(NameOf(TravelDistance), "Travel Distance")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TravelDistance_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(TravelDistance))
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OptionalVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Comparing a Single with Nothing compares it with 0, so a zero distance hides in
            ' Normal mode.
            If TravelDistance = Nothing Then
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

  Public ReadOnly Property TravelDistance_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(TravelDistance))
      If ToolTip = "" Then ToolTip = "Enter TravelDistance"
      Return ToolTip
    End Get
  End Property

#End Region

#Region "Parent ViewModel Properties"

  ''' <summary>Parent Updateable ViewModel Property</summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' A detached or design-mode item has no parent collection, so this returns Nothing instead
      ' of throwing.
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        ' The item has no link of its own to the updateable parent and forwards to whatever the
        ' collection holds.
        Return Me.ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

  ''' <summary>Parent Container ViewModel Property</summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        ' The container view model is forwarded from the collection, the same way as the
        ' updateable parent.
        Return Me.ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#End Region

#Region "Constructor"

  ''' <summary>Tortenix Xperios Teacher Pay Claim with From Date and To Date to Calculate Teacher Pay, Travel Allowance and to Create New Teacher PayClaim View Model Class Constructor</summary>
  Public Sub New(ByVal ParentCollection As TeacherPayClaim_SelectPayClaimViewModelCollection, ByVal Attach As Boolean)

    ' In the designer the item is never given a parent or attached, and Attached is not set here.
    ' Setters then skip the collection flag, and both parent view-model properties return Nothing.
    If Bootstrapper.IsDesignMode = False Then
      ' The parent must be stored before the Attach line, because Me.ParentCollection reads it
      ' back. Passing Attach True with a Nothing collection throws when VmList is reached.
      Me.ParentListCollection = ParentCollection

      Me.Attached = Attach
      ' Only attached items join the collection's VmList. Detached items exist on their own and
      ' never mark the collection modified.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If

    ' The item type is set before initialisation and toolbar setup, so both of those calls already
    ' see it.
    Me.ItemTypeDsc = "TeacherPayClaim_SelectPayClaims"

    ' Initialisation and toolbar setup run before any model is assigned, so they see ItemModel as
    ' Nothing.
    Me.InitialiseViewModel()
    Me.DefineMenuToolBar()
  End Sub

#End Region

#Region "Design Mode Test Data"

  ''' <summary>A Single Instance of a Tortenix Xperios Teacher Pay Claim with From Date and To Date to Calculate Teacher Pay, Travel Allowance and to Create New Teacher PayClaim View Model Class used for Design Mode and Unit Testing Purposes Only </summary>
  Public Shared ReadOnly Property TeacherPayClaim_SelectPayClaimViewModel_DesignMode As TeacherPayClaim_SelectPayClaimViewModel
    Get
      ' Builds the item on a fresh, empty collection with Attach True. Outside the designer, as in
      ' unit tests, the item joins that collection's VmList; inside the designer the constructor
      ' skips this.
      Dim tlt As New TeacherPayClaim_SelectPayClaimViewModel(New TeacherPayClaim_SelectPayClaimViewModelCollection, True)
      ' An empty model is attached after construction, so outside the designer the getters read
      ' the model's default field values instead of taking their no-model paths.
      tlt.ItemModelBase = New TeacherPayClaim_SelectPayClaimModel

      ' Each read of this Shared property builds a new item and a new collection; callers do not
      ' share one instance.
      Return tlt
    End Get
  End Property

#End Region

End Class
