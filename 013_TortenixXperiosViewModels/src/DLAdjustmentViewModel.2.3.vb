' Exposes the fields of a ledger adjustment record to the UI, each field with its own set of
' companion properties. Each value getter answers in a fixed order: a fixed value in design mode,
' then the loaded ItemModel, then a lookup through LKDLAdjustmentViewModel.GetValue, and otherwise
' the type's default. Each setter writes only when ItemModel exists. It marks the view model dirty
' and lets ChangePropertyValue decide whether to raise change notifications. It then flags the
' item, the parent collection and this object as modified, and reports the old value through
' PropertyModified. Companion _Label, _Visible, _ToolTip and _Formatted properties consult
' user-defined overrides first and fall back to built-in behaviour, and _IsChecked properties
' switch optional Guid fields on and off.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.ClientServices

Partial Public Class DLAdjustmentViewModel
  Inherits ContactLedgerViewModel

  ''' <summary>
  ''' Checkbox bound to whether Bursary1 holds a value. There is no separate stored flag, so the
  ''' checked state is always derived from Bursary1 itself.
  ''' </summary>
  Public Property Bursary1_IsChecked As Boolean
    Get
      ' Reading is a pure function of Bursary1. Any path that clears or sets Bursary1 therefore
      ' changes this result without touching this property.
      Return Bursary1.HasValue
    End Get
    Set(bIsChecked As Boolean)
      With Me
        ' The previous state is captured before any change, so PropertyModified receives what the
        ' box showed before this call.
        Dim bOldValue As Boolean = .Bursary1.HasValue
        If Not bIsChecked Then
          ' Unchecking clears Bursary1 through its own setter. That setter does the dirty marking
          ' and the notifications for the underlying value.
          .Bursary1 = Nothing
        Else
          ' Checking with an empty lookup list cannot pick a default. The user is told, and the
          ' property exits before any notification or PropertyModified call, so nothing is
          ' recorded as changed.
          If .AvailableBursaryLK.Count = 0 Then
            BaseViewModel.DisplayMessage($"Select {Bursary1_Label}", "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Exit Property
          End If
          'Automatically select first available and display drop-down
          .Bursary1_BursaryLK = .AvailableBursaryLK(0)
          ' The lookup property is notified explicitly so a bound drop-down shows the entry that
          ' was just picked.
          .RaisePropertyChanged("Bursary1_BursaryLK")
        End If
        ' Both the checkbox and the visibility are re-notified, because Bursary1_Visible in Browse
        ' mode depends on whether Bursary1 has a value.
        .RaisePropertyChanged("Bursary1_IsChecked")
        .RaisePropertyChanged("Bursary1_Visible")
        ' The bOldValue captured on entry is reported here, with True as the third argument to
        ' PropertyModified.
        .PropertyModified(Of Boolean)("Bursary1_IsChecked", bOldValue, True)
      End With
    End Set
  End Property

  ''' <summary>
  ''' Visibility is driven first by the user-code setting. Only Automatic looks at the data. In
  ''' Browse mode the field hides when Bursary1 is empty, and in any other view mode it always
  ''' shows.
  ''' </summary>
  Public ReadOnly Property Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          ' Example: with Automatic in Browse mode and Bursary1 empty, the result is False. The
          ' same record in a non-Browse mode returns True, so the field can still be filled in.
          If ViewMode = ViewModeEnum.Browse Then
            If Me.Bursary1.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any enum value not matched above hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns whatever UserDefinedToolTip yields for this field, including an empty string when no
  ''' tooltip is defined.
  ''' </summary>
  Public Overloads ReadOnly Property Bursary1_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Bursary1") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Display text for Bursary1Amt. A user-defined formatter wins when it reports success; otherwise
  ''' the amount is formatted as currency for the current culture.
  ''' </summary>
  Public Overloads ReadOnly Property Bursary1Amt_Formatted As String
    Get
      ' UserGetFormattedValue fills sFormatted by reference and returns False when it supplies
      ' nothing. Example: under an en-US culture, 1234.5 falls back to "$1,234.50".
      Dim sFormatted As String = "" : If UserGetFormattedValue("Bursary1Amt", sFormatted) = False Then sFormatted = String.Format("{0:c}", Bursary1Amt)
      Return sFormatted
    End Get
  End Property

  ''' <summary>
  ''' Bound to column Bursary1Amt of tblDLAdjustment through the VSEditor attribute.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "Bursary1Amt")>
  Public Overloads Property Bursary1Amt As Decimal
    Get
      ' Design mode is checked before any model, so a designer surface gets a value without
      ' ItemModel or the lookup view model being present.
      If Bootstrapper.IsDesignMode = True Then
        Return Decimal.One
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Bursary1Amt
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("Bursary1Amt")
      Else
        ' Returning Nothing from a Decimal property yields 0. With neither source available, the
        ' amount reads as zero, which Bursary1Amt_Visible then treats as empty.
        Return Nothing
      End If
    End Get
    Set(dValue As Decimal)
      ' With no ItemModel the assignment is silently ignored. Values coming through
      ' LKDLAdjustmentViewModel are read-only through this property.
      If ItemModel IsNot Nothing Then
        With Me
          ' Dirty is set even when the new value equals the current one. Only the notifications
          ' below depend on ChangePropertyValue reporting a change.
          .Dirty = True
          ' The old value is read before ChangePropertyValue runs, because afterwards ItemModel
          ' may already hold the new amount.
          Dim dOldValue As Decimal = ItemModel.Bursary1Amt
          ' Both the raw amount and its formatted text are notified, since Bursary1Amt_Formatted
          ' is computed from this value on every read.
          If .ChangePropertyValue(ItemModel.Bursary1Amt, dValue, "Bursary1Amt") Then
            .RaisePropertyChanged("Bursary1Amt")
            .RaisePropertyChanged("Bursary1Amt_Formatted")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          ' The owning collection is only flagged when this item is attached. A detached item
          ' records the modification only on itself and its model.
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          ' PropertyModified always receives the captured prior amount, whether or not
          ' ChangePropertyValue reported a change.
          .PropertyModified(Of Decimal)("Bursary1Amt", dOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' The label comes from a user-defined description when UserGetLabelDsc returns True. Otherwise
  ''' it comes from XperiosLanguage, keyed by the field name, with the literal as default text.
  ''' </summary>
  Public ReadOnly Overloads Property Bursary1Amt_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("Bursary1Amt", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The same visibility rules as Bursary1_Visible apply. For this Decimal field, "empty" means an
  ''' amount of exactly 0.
  ''' </summary>
  Public ReadOnly Property Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            ' Example: Automatic in Browse mode with Bursary1Amt = 0 hides the field, while 0.01
            ' or a negative amount shows it.
            If Me.Bursary1Amt = 0 Then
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
  ''' Passes through the user-defined tooltip for Bursary1Amt unchanged.
  ''' </summary>
  Public Overloads ReadOnly Property Bursary1Amt_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Bursary1Amt") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Optional Guid field. Having no value means the bursary is not selected, and that is what
  ''' Bursary2_IsChecked and Bursary2_Visible test.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "Bursary2")>
  Public Overloads Property Bursary2 As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' An empty model value is returned as Nothing, so callers see HasValue = False rather than
        ' a default Guid.
        If ItemModel.Bursary2.HasValue Then
          Return ItemModel.Bursary2
        Else
          Return Nothing
        End If
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        ' Without an ItemModel, the value is looked up by column name through the lookup view
        ' model as a nullable Guid.
        Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("Bursary2")
      Else
        ' With no source at all, the field reads as having no value, so Bursary2_IsChecked reports
        ' unchecked.
        Return Nothing
      End If
    End Get
    Set(gValue As Guid?)
      ' As with the other setters, nothing happens when ItemModel is Nothing. Unchecking
      ' Bursary2_IsChecked relies on this setter to clear the value.
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim gOldValue As Guid? = ItemModel.Bursary2
          If .ChangePropertyValue(ItemModel.Bursary2, gValue, "Bursary2") Then
            .RaisePropertyChanged("Bursary2")
            ' Visibility and the lookup display both depend on this value, so they are re-notified
            ' together whenever a change is reported.
            .RaisePropertyChanged("Bursary2_Visible")
            .RaisePropertyChanged("Bursary2_BursaryLK")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Guid?)("Bursary2", gOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label for Bursary2, from the user description or the language table, with "Bursary 2" as the
  ''' default text.
  ''' </summary>
  Public ReadOnly Overloads Property Bursary2_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("Bursary2", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Mirrors Bursary1_IsChecked for Bursary2: the checked state is Bursary2.HasValue, and checking
  ''' it picks the first entry of AvailableBursaryLK.
  ''' </summary>
  Public Property Bursary2_IsChecked As Boolean
    Get
      Return Bursary2.HasValue
    End Get
    Set(bIsChecked As Boolean)
      With Me
        Dim bOldValue As Boolean = .Bursary2.HasValue
        If Not bIsChecked Then
          .Bursary2 = Nothing
        Else
          ' Bursary2 draws from the same AvailableBursaryLK list as Bursary1. An empty list blocks
          ' both checkboxes from being checked.
          If .AvailableBursaryLK.Count = 0 Then
            BaseViewModel.DisplayMessage($"Select {Bursary2_Label}", "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Exit Property
          End If
          'Automatically select first available and display drop-down
          .Bursary2_BursaryLK = .AvailableBursaryLK(0)
          .RaisePropertyChanged("Bursary2_BursaryLK")
        End If
        ' These notifications and the PropertyModified call are reached only when unchecking or
        ' after a default bursary was assigned.
        .RaisePropertyChanged("Bursary2_IsChecked")
        .RaisePropertyChanged("Bursary2_Visible")
        .PropertyModified(Of Boolean)("Bursary2_IsChecked", bOldValue, True)
      End With
    End Set
  End Property

  ''' <summary>
  ''' In Automatic Browse mode, the field hides when Bursary2 has no value, and it always shows in
  ''' other view modes.
  ''' </summary>
  Public ReadOnly Property Bursary2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            If Me.Bursary2.HasValue = False Then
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
  ''' Returns the user-defined tooltip for Bursary2 as-is.
  ''' </summary>
  Public Overloads ReadOnly Property Bursary2_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Bursary2") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Currency text for Bursary2Amt, unless UserGetFormattedValue supplies its own text.
  ''' </summary>
  Public Overloads ReadOnly Property Bursary2Amt_Formatted As String
    Get
      Dim sFormatted As String = "" : If UserGetFormattedValue("Bursary2Amt", sFormatted) = False Then sFormatted = String.Format("{0:c}", Bursary2Amt)
      Return sFormatted
    End Get
  End Property

  ''' <summary>
  ''' Decimal column Bursary2Amt of tblDLAdjustment, read and written through ItemModel like
  ''' Bursary1Amt.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "Bursary2Amt")>
  Public Overloads Property Bursary2Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Decimal.One
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Bursary2Amt
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("Bursary2Amt")
      Else
        ' Falls back to 0 when neither ItemModel nor the lookup view model is available.
        Return Nothing
      End If
    End Get
    Set(dValue As Decimal)
      ' Setter sequence: mark dirty, capture the old amount, change it, notify on change, flag the
      ' model, parent and self, then report via PropertyModified.
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim dOldValue As Decimal = ItemModel.Bursary2Amt
          If .ChangePropertyValue(ItemModel.Bursary2Amt, dValue, "Bursary2Amt") Then
            .RaisePropertyChanged("Bursary2Amt")
            .RaisePropertyChanged("Bursary2Amt_Formatted")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Decimal)("Bursary2Amt", dOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label text falls back to the language entry keyed "Bursary2Amt".
  ''' </summary>
  Public ReadOnly Overloads Property Bursary2Amt_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("Bursary2Amt", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Automatic Browse mode hides Bursary2Amt only when it is exactly 0.
  ''' </summary>
  Public ReadOnly Property Bursary2Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            ' Example: an amount of 0.00 hides the field in Browse mode, and 25 shows it.
            If Me.Bursary2Amt = 0 Then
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
  ''' User-defined tooltip for Bursary2Amt, returned unchanged.
  ''' </summary>
  Public Overloads ReadOnly Property Bursary2Amt_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Bursary2Amt") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Currency text for Cost unless a user-defined formatter supplies it.
  ''' </summary>
  Public Overloads ReadOnly Property Cost_Formatted As String
    Get
      Dim sFormatted As String = "" : If UserGetFormattedValue("Cost", sFormatted) = False Then sFormatted = String.Format("{0:c}", Cost)
      Return sFormatted
    End Get
  End Property

  ''' <summary>
  ''' Decimal Cost column of tblDLAdjustment, following the same ItemModel, then lookup, then zero
  ''' read order.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "Cost")>
  Public Overloads Property Cost As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Decimal.One
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Cost
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("Cost")
      Else
        ' Reads as 0 when no data source is present.
        Return Nothing
      End If
    End Get
    Set(dValue As Decimal)
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim dOldValue As Decimal = ItemModel.Cost
          If .ChangePropertyValue(ItemModel.Cost, dValue, "Cost") Then
            .RaisePropertyChanged("Cost")
            .RaisePropertyChanged("Cost_Formatted")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Decimal)("Cost", dOldValue)
        End With
      End If
    End Set
  End Property

  Public ReadOnly Overloads Property Cost_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("Cost", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Automatic Browse mode hides Cost when it is 0, and every other view mode shows it.
  ''' </summary>
  Public ReadOnly Property Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            If Me.Cost = 0 Then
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

  Public Overloads ReadOnly Property Cost_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Cost") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Non-nullable Guid, so it has no HasValue test. Its visibility never depends on the stored
  ''' value.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "CreatedBy")>
  Public Overloads Property CreatedBy As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.CreatedBy
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Guid)("CreatedBy")
      Else
        ' With no source, this returns the default Guid value rather than an empty nullable.
        Return Nothing
      End If
    End Get
    Set(gValue As Guid)
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim gOldValue As Guid = ItemModel.CreatedBy
          If .ChangePropertyValue(ItemModel.CreatedBy, gValue, "CreatedBy") Then
            .RaisePropertyChanged("CreatedBy")
            ' A change also notifies CreatedBy_CreatedByLK so any lookup display bound to it
            ' refreshes.
            .RaisePropertyChanged("CreatedBy_CreatedByLK")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Guid)("CreatedBy", gOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label falls back to "Created By" from the language table.
  ''' </summary>
  Public ReadOnly Overloads Property CreatedBy_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("CreatedBy", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Only the user-code setting can hide CreatedBy. Automatic returns True in both view-mode
  ''' branches, so the field stays visible in Browse mode as well.
  ''' </summary>
  Public ReadOnly Property CreatedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        ' Both branches return True, so Automatic is equivalent to DefaultVisible here.
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Passes through the user-defined tooltip for CreatedBy.
  ''' </summary>
  Public Overloads ReadOnly Property CreatedBy_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("CreatedBy") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Optional Guid, so having no value means no credit reason is selected. CreditReason_IsChecked
  ''' and CreditReason_Visible test HasValue.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "CreditReason")>
  Public Overloads Property CreditReason As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' An empty model value is returned as Nothing to keep HasValue = False for callers.
        If ItemModel.CreditReason.HasValue Then
          Return ItemModel.CreditReason
        Else
          Return Nothing
        End If
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("CreditReason")
      Else
        Return Nothing
      End If
    End Get
    Set(gValue As Guid?)
      ' Ignored when ItemModel is Nothing. Otherwise it follows the common setter sequence.
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim gOldValue As Guid? = ItemModel.CreditReason
          If .ChangePropertyValue(ItemModel.CreditReason, gValue, "CreditReason") Then
            .RaisePropertyChanged("CreditReason")
            ' A change re-notifies visibility, which depends on HasValue in Browse mode, and the
            ' CreditReason_CreditReasonLK lookup display.
            .RaisePropertyChanged("CreditReason_Visible")
            .RaisePropertyChanged("CreditReason_CreditReasonLK")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Guid?)("CreditReason", gOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label falls back to "Credit Reason" from the language table.
  ''' </summary>
  Public ReadOnly Overloads Property CreditReason_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("CreditReason", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("CreditReason", "Credit Reason")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The checked state is CreditReason.HasValue. Checking assigns the first entry of
  ''' AvailableCreditReasonLK, and unchecking clears CreditReason.
  ''' </summary>
  Public Property CreditReason_IsChecked As Boolean
    Get
      Return CreditReason.HasValue
    End Get
    Set(bIsChecked As Boolean)
      With Me
        Dim bOldValue As Boolean = .CreditReason.HasValue
        If Not bIsChecked Then
          .CreditReason = Nothing
        Else
          ' With no credit reasons defined, the user is told and the property exits before any
          ' notification or PropertyModified call.
          If .AvailableCreditReasonLK.Count = 0 Then
            BaseViewModel.DisplayMessage($"Select {CreditReason_Label}", "No 'Credit Reasons' found. Please close this form and define at least one 'Credit Reason' in order to select this option")
            Exit Property
          End If
          'Automatically select first available and display drop-down
          .CreditReason_CreditReasonLK = .AvailableCreditReasonLK(0)
          .RaisePropertyChanged("CreditReason_CreditReasonLK")
        End If
        .RaisePropertyChanged("CreditReason_IsChecked")
        .RaisePropertyChanged("CreditReason_Visible")
        .PropertyModified(Of Boolean)("CreditReason_IsChecked", bOldValue, True)
      End With
    End Set
  End Property

  ''' <summary>
  ''' Automatic Browse mode hides CreditReason while it has no value.
  ''' </summary>
  Public ReadOnly Property CreditReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreditReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          ' Example: in Browse mode with Automatic, a record with no credit reason returns False,
          ' and one with a reason returns True.
          If ViewMode = ViewModeEnum.Browse Then
            If Me.CreditReason.HasValue = False Then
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
  ''' Passes through the user-defined tooltip for CreditReason.
  ''' </summary>
  Public Overloads ReadOnly Property CreditReason_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("CreditReason") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Overrides the base class Debtor, so code written against ContactLedgerViewModel reads and
  ''' writes ItemModel.Debtor through this property.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "Debtor")>
  Public Overrides Property Debtor As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Debtor
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Guid)("Debtor")
      Else
        Return Nothing
      End If
    End Get
    Set(gValue As Guid)
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim gOldValue As Guid = ItemModel.Debtor
          If .ChangePropertyValue(ItemModel.Debtor, gValue, "Debtor") Then
            .RaisePropertyChanged("Debtor")
            ' A change also notifies Debtor_DebtorLK so the bound debtor lookup refreshes.
            .RaisePropertyChanged("Debtor_DebtorLK")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Guid)("Debtor", gOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' Overrides the base label, falling back to the "Debtor" language entry.
  ''' </summary>
  Public Overrides ReadOnly Property Debtor_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("Debtor", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Overrides the base visibility. Under Automatic, Debtor is always visible whatever the view
  ''' mode, so only DefaultHidden or an unmatched setting hides it.
  ''' </summary>
  Public Overrides ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Overrides the base tooltip with the user-defined tooltip for Debtor.
  ''' </summary>
  Public Overrides ReadOnly Property Debtor_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Debtor") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Currency text for Discount unless a user-defined formatter supplies it.
  ''' </summary>
  Public Overloads ReadOnly Property Discount_Formatted As String
    Get
      Dim sFormatted As String = "" : If UserGetFormattedValue("Discount", sFormatted) = False Then sFormatted = String.Format("{0:c}", Discount)
      Return sFormatted
    End Get
  End Property

  ''' <summary>
  ''' Decimal Discount column of tblDLAdjustment, read and written through ItemModel.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "Discount")>
  Public Overloads Property Discount As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Decimal.One
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Discount
      ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
        Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("Discount")
      Else
        Return Nothing
      End If
    End Get
    Set(dValue As Decimal)
      If ItemModel IsNot Nothing Then
        With Me
          .Dirty = True
          Dim dOldValue As Decimal = ItemModel.Discount
          If .ChangePropertyValue(ItemModel.Discount, dValue, "Discount") Then
            .RaisePropertyChanged("Discount")
            .RaisePropertyChanged("Discount_Formatted")
          End If
          'Data types that do not live in the related ContactLink
          ItemModel.MarkAsModified()
          If Me.Attached Then ParentCollection.Modified = True
          .Modified = True  'us

          .PropertyModified(Of Decimal)("Discount", dOldValue)
        End With
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label falls back to the "Discount" language entry.
  ''' </summary>
  Public ReadOnly Overloads Property Discount_Label As String
    Get
      Dim sLabelDsc As String = "" : If UserGetLabelDsc("Discount", sLabelDsc) = False Then sLabelDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
      Return sLabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Automatic Browse mode hides Discount when it is exactly 0.
  ''' </summary>
  Public ReadOnly Property Discount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Discount")
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = ViewModeEnum.Browse Then
            ' Example: a Discount of 0 in Browse mode returns False, and 5.50 returns True.
            If Me.Discount = 0 Then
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
  ''' Passes through the user-defined tooltip for Discount.
  ''' </summary>
  Public Overloads ReadOnly Property Discount_ToolTip As String
    Get
      Dim sToolTip As String = MyBase.UserDefinedToolTip("Discount") : If sToolTip = "" Then sToolTip = ""
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Currency display text for DiscountCodeAmt, resolved through the same
  ''' user-formatter-then-currency fallback as the other amounts.
  ''' </summary>
  Public Overloads ReadOnly Property DiscountCodeAmt_Formatted As String
    Get
      ' Example: when UserGetFormattedValue returns False and DiscountCodeAmt is 10, an en-US
      ' culture yields "$10.00".
      Dim sFormatted As String = "" : If UserGetFormattedValue("DiscountCodeAmt", sFormatted) = False Then sFormatted = String.Format("{0:c}", DiscountCodeAmt)
      Return sFormatted
    End Get
  End Property

End Class
