' Wraps one pay scale point record as a bindable view model on top of ListModifyItemBaseViewModel.
' The record holds a key, the pay scale it belongs to, an effective date and twelve
' single-precision amounts. Each field getter reads the loaded ItemModel first and falls back to
' the lookup view model built by InitLookupViewModel. Each setter writes the model, raises change
' notifications and marks the item and, when attached, its ParentCollection as modified, while the
' per-field _Label, _Visible and _ToolTip properties let user configuration override defaults.
' GetItem fetches the record through the data proxy, loading the pay scale lookup only when there
' is no parent collection. Save runs validation and user-code hooks around the proxy update and
' then pushes the saved values on through UpdateLKData.
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class PayScalePointViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Properties"
  ''' <summary>
  ''' Backing field for ParentCollection. It is Nothing when the item is used standalone, and
  ''' GetItem and PayScaleLK test exactly this to choose between standalone and collection
  ''' behaviour.
  ''' </summary>
  Private m_ParentCollection As PayScalePointViewModelCollection
  ''' <summary>
  ''' Pay scale lookup list filled by LoadLookups. It can only be read through PayScaleLK while
  ''' ParentCollection is Nothing.
  ''' </summary>
  Private m_PayScaleLK As List(Of LKPayScaleViewModel)

  Public Property ParentCollection() As PayScalePointViewModelCollection
    Get
      Return Me.m_ParentCollection
    End Get
    Set(ByVal value As PayScalePointViewModelCollection)
      ' The notification is raised only when the reference actually changes. In that case the base
      ' class's ParentListCollection is pointed at the same collection, so both views of the
      ' parent stay in step.
      If Me.ChangePropertyValue(Of PayScalePointViewModelCollection)(Me.m_ParentCollection, value) Then
        Me.RaisePropertyChanged("ParentCollection")
        Me.ParentListCollection = value
      End If
    End Set
  End Property

  Public Property ItemModel() As PayScalePointModel
    Get
      ' DirectCast exposes the base class's untyped model as PayScalePointModel. It throws if
      ' ItemModelBase holds another type and passes Nothing through, and the field getters rely on
      ' that Nothing to fall back to the lookup view model.
      Return DirectCast(Me.ItemModelBase, PayScalePointModel)
    End Get
    Set(ByVal Value As PayScalePointModel)
      MyBase.ItemModelBase = Value
    End Set
  End Property

  ''' <summary>
  ''' Key of the record. The getter tries three sources in order: a fixed value in design mode, the
  ''' loaded ItemModel, then the "ID" column of the lookup view model. With neither model nor lookup
  ''' it returns the Guid default.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScalePoint")>
  Public Property PayScalePoint() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScalePoint
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of System.Guid)("ID")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' The old value is captured before the change so PropertyModified can receive it. This reads
      ' ItemModel directly, so the setter needs an assigned model and never uses the lookup
      ' fallback that the getter has.
      Dim oldValue As System.Guid = Me.ItemModel.PayScalePoint
      ' Notification is raised only when ChangePropertyValue reports a change, but every step
      ' after End If runs either way.
      If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.PayScalePoint, value, "PayScalePoint") Then
        Me.RaisePropertyChanged("PayScalePoint")
      End If
      ' Marking runs even when the value was unchanged. Assigning the current value therefore
      ' still flags the model, this view model and, when attached, the parent collection as
      ' modified.
      Me.ItemModel.MarkAsModified()
      ' The constructor adds attached items to ParentCollection.vmList, so ParentCollection is set
      ' on this path. Detached items leave the collection's flag alone.
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      ' The field name and the pre-change value reach the base class only after all flags are set,
      ' so whatever PropertyModified does already sees the updated state.
      PropertyModified(Of System.Guid)("PayScalePoint", oldValue)
    End Set

  End Property
  ''' <summary>
  ''' Label text comes from the user's configured description when UserGetLabelDsc returns True.
  ''' Otherwise it comes from GetTextString, keyed by the field name with an English default.
  ''' </summary>
  Public ReadOnly Property PayScalePoint_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScalePoint", Lbl) Then
        Lbl = GetTextString("PayScalePoint", "Pay Scale Point")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScalePoint_Visible() As Boolean
    Get
      ' Hide and Show from user configuration win outright. For Default this field returns True in
      ' both view modes. A value outside the three cases falls out of the Select, so the function
      ' yields the Boolean default False.
      Select Case UserCodeCheckVisibility("PayScalePoint")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScalePoint_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScalePoint") 'Get from DB - leave blank if not set up
      ' VB string equality treats Nothing as equal to "", so both an empty and a missing tooltip
      ' fall back to the generic "Enter ..." text.
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScalePoint"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Foreign key to the parent pay scale. It uses the same source order as PayScalePoint, but the
  ''' lookup fallback reads the "PayScale" column. PayScaleLK's setter also raises a change for this
  ''' property, so bound pickers re-resolve the selection once the lookup list arrives.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale")>
  Public Property PayScale() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of System.Guid)("PayScale")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' Same precondition as the other setters: ItemModel must be assigned before PayScale is set,
      ' because it is read before any change is attempted.
      Dim oldValue As System.Guid = Me.ItemModel.PayScale
      If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.PayScale, value, "PayScale") Then
        Me.RaisePropertyChanged("PayScale")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ' Marks the parent collection only for attached items; a detached item records the change
        ' on itself and its model alone.
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of System.Guid)("PayScale", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale", Lbl) Then
        Lbl = GetTextString("PayScale", "Pay Scale")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale_Visible() As Boolean
    Get
      ' Visibility for PayScale follows the same rules as PayScalePoint. Under Default it is shown
      ' in both Simple and other view modes, and only explicit Hide removes it.
      Select Case UserCodeCheckVisibility("PayScale")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            Return True
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale") 'Get from DB - leave blank if not set up
      ' The generic tooltip "Enter PayScale" is used whenever no user-defined tooltip text is set
      ' up for this field.
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Display text for EffectiveDate. A user-defined format wins when UserGetFormattedValue returns
  ''' True. Otherwise the date is written as two-digit day, abbreviated month name and two-digit
  ''' year in the current UI culture, so the month abbreviation follows the user's language.
  ''' </summary>
  Public ReadOnly Property EffectiveDate_Formatted As String
    Get
      Dim result As String = ""
      If Not Me.UserGetFormattedValue("EffectiveDate", result) Then
        result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EffectiveDate)
      End If
      Return result
    End Get
  End Property
  ''' <summary>
  ''' In design mode the getter returns a fixed date given as text, which VB converts implicitly to
  ''' Date. With no model and no lookup view model it returns Date.MinValue, which is the same as
  ''' Nothing for Date and therefore hides the field in Simple view.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "EffectiveDate")>
  Public Property EffectiveDate() As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.EffectiveDate
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          ' The lookup fallback reads the "EffectiveDate" column as a Date, so rows shown from
          ' lookup data alone still display a date.
          Return LKPayScalePointViewModel.GetValue(Of Date)("EffectiveDate")
        Else
          Return Date.MinValue
        End If
      End If
    End Get
    Set(ByVal value As Date)
      Dim oldValue As Date = Me.ItemModel.EffectiveDate
      If Me.ChangePropertyValue(Of Date)(Me.ItemModel.EffectiveDate, value, "EffectiveDate") Then
        Me.RaisePropertyChanged("EffectiveDate")
        ' EffectiveDate_Formatted is derived from this value, so it is notified as well. Without
        ' this, bound formatted text would keep showing the old date.
        Me.RaisePropertyChanged("EffectiveDate_Formatted")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      ' Receives the Date captured before the assignment, so the base class can compare it with
      ' the new EffectiveDate.
      PropertyModified(Of Date)("EffectiveDate", oldValue)
    End Set

  End Property
  Public ReadOnly Property EffectiveDate_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("EffectiveDate", Lbl) Then
        Lbl = GetTextString("EffectiveDate", "Effective Date")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property EffectiveDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("EffectiveDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' Comparing a Date with Nothing tests for Date.MinValue. In Simple view, a record
            ' whose date was never set, or one with neither model nor lookup, hides the field; any
            ' other view mode shows it.
            If EffectiveDate = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property EffectiveDate_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("EffectiveDate") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter EffectiveDate"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' First of twelve amount fields with identical structure. Design mode returns 1, and the
  ''' no-source case returns 0, since Nothing for Single is 0. The lookup fallback reads the column
  ''' of the same name.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale01Amt")>
  Public Property PayScale01Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale01Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale01Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      ' Same as the other setters: it needs ItemModel and marks the item modified even when the
      ' amount is unchanged.
      Dim oldValue As Single = Me.ItemModel.PayScale01Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale01Amt, value, "PayScale01Amt") Then
        Me.RaisePropertyChanged("PayScale01Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale01Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale01Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale01Amt", Lbl) Then
        ' The fallback label comes from GetTextString, keyed by "PayScale01Amt", with "Pay Scale
        ' 01Amt" as its default text.
        Lbl = GetTextString("PayScale01Amt", "Pay Scale 01Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale01Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale01Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' For a Single, = Nothing means = 0. In Simple view an amount of 0 is hidden while
            ' 12.5 or -3 is shown; outside Simple view the field is shown.
            If PayScale01Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale01Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale01Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale01Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Second amount column, bound to PayScale02Amt on both the model and the lookup view model, with
  ''' the same design-mode value of 1.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale02Amt")>
  Public Property PayScale02Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale02Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale02Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      ' Captures the previous amount before the change. For example, editing 40 to 42 passes 40 to
      ' PropertyModified while the model now holds 42.
      Dim oldValue As Single = Me.ItemModel.PayScale02Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale02Amt, value, "PayScale02Amt") Then
        Me.RaisePropertyChanged("PayScale02Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale02Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale02Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale02Amt", Lbl) Then
        Lbl = GetTextString("PayScale02Amt", "Pay Scale 02Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale02Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale02Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' Worked case: in Simple view PayScale02Amt = 0.0 gives False and 0.01 gives True. The
            ' test is exact equality with zero, not rounding.
            If PayScale02Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale02Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale02Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale02Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Third amount field. The shared steps (flags, notification, PropertyModified) are repeated in
  ''' every setter here, so a change to them has to be made in each of the fifteen setters.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale03Amt")>
  Public Property PayScale03Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale03Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale03Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale03Amt
      ' ChangePropertyValue decides whether PayScale03Amt is notified. The modified flags below
      ' are set regardless of its result.
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale03Amt, value, "PayScale03Amt") Then
        Me.RaisePropertyChanged("PayScale03Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale03Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale03Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale03Amt", Lbl) Then
        Lbl = GetTextString("PayScale03Amt", "Pay Scale 03Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale03Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale03Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' Zero hides PayScale03Amt only in Simple view under Default; explicit Show from user
            ' configuration keeps it visible even at 0.
            If PayScale03Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale03Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale03Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale03Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Fourth amount field, read from ItemModel when loaded and otherwise from the lookup column
  ''' "PayScale04Amt".
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale04Amt")>
  Public Property PayScale04Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale04Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale04Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale04Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale04Amt, value, "PayScale04Amt") Then
        Me.RaisePropertyChanged("PayScale04Amt")
      End If
      Me.ItemModel.MarkAsModified()
      ' Detached items do not touch ParentCollection here, so a collection never sees changes on
      ' items it does not list.
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale04Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale04Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale04Amt", Lbl) Then
        Lbl = GetTextString("PayScale04Amt", "Pay Scale 04Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale04Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale04Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' A PayScale04Amt of 0 hides the field in Simple view, which also happens when neither
            ' model nor lookup is present, since the getter then returns 0.
            If PayScale04Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale04Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale04Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale04Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Fifth amount field. Design mode returns 1, so the field stays visible in designers even in
  ''' Simple view.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale05Amt")>
  Public Property PayScale05Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale05Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale05Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale05Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale05Amt, value, "PayScale05Amt") Then
        Me.RaisePropertyChanged("PayScale05Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      ' Old value passed on so the base class has both sides of the PayScale05Amt change.
      PropertyModified(Of Single)("PayScale05Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale05Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale05Amt", Lbl) Then
        Lbl = GetTextString("PayScale05Amt", "Pay Scale 05Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale05Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale05Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' Same zero test as the other amounts: for example, 0 hides the field in Simple view
            ' and 7.25 shows it.
            If PayScale05Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale05Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale05Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale05Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Sixth amount field, following the same three-source getter order: design mode, ItemModel, then
  ''' the lookup view model.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale06Amt")>
  Public Property PayScale06Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale06Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale06Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale06Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale06Amt, value, "PayScale06Amt") Then
        Me.RaisePropertyChanged("PayScale06Amt")
      End If
      ' The model is marked modified on every assignment, which later makes UpdateLKData treat it
      ' as added or modified after a save.
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale06Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale06Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale06Amt", Lbl) Then
        Lbl = GetTextString("PayScale06Amt", "Pay Scale 06Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale06Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale06Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            If PayScale06Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale06Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale06Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale06Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Seventh amount field; its lookup fallback reads the "PayScale07Amt" column as a Single.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale07Amt")>
  Public Property PayScale07Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale07Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale07Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale07Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale07Amt, value, "PayScale07Amt") Then
        Me.RaisePropertyChanged("PayScale07Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      ' PropertyModified runs last, after both this view model and, when attached, the collection
      ' are flagged modified.
      PropertyModified(Of Single)("PayScale07Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale07Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale07Amt", Lbl) Then
        Lbl = GetTextString("PayScale07Amt", "Pay Scale 07Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale07Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale07Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            If PayScale07Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale07Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale07Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale07Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Eighth amount field, bound to PayScale08Amt with the same getter, setter and visibility
  ''' pattern.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale08Amt")>
  Public Property PayScale08Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale08Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale08Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale08Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale08Amt, value, "PayScale08Amt") Then
        Me.RaisePropertyChanged("PayScale08Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale08Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale08Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale08Amt", Lbl) Then
        Lbl = GetTextString("PayScale08Amt", "Pay Scale 08Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale08Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale08Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' In Simple view PayScale08Amt is hidden only while it equals 0.
            If PayScale08Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale08Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale08Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale08Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Ninth amount field; the getter returns 0 when neither ItemModel nor the lookup view model is
  ''' available.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale09Amt")>
  Public Property PayScale09Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale09Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale09Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale09Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale09Amt, value, "PayScale09Amt") Then
        Me.RaisePropertyChanged("PayScale09Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale09Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale09Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale09Amt", Lbl) Then
        Lbl = GetTextString("PayScale09Amt", "Pay Scale 09Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale09Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale09Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            If PayScale09Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale09Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale09Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale09Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Tenth amount field, read and written through ItemModel.PayScale10Amt.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale10Amt")>
  Public Property PayScale10Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale10Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale10Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale10Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale10Amt, value, "PayScale10Amt") Then
        Me.RaisePropertyChanged("PayScale10Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale10Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale10Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale10Amt", Lbl) Then
        Lbl = GetTextString("PayScale10Amt", "Pay Scale 10Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale10Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale10Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            If PayScale10Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale10Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale10Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale10Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Eleventh amount field, with the lookup fallback reading "PayScale11Amt".
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale11Amt")>
  Public Property PayScale11Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale11Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale11Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale11Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale11Amt, value, "PayScale11Amt") Then
        Me.RaisePropertyChanged("PayScale11Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale11Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale11Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale11Amt", Lbl) Then
        Lbl = GetTextString("PayScale11Amt", "Pay Scale 11Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale11Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale11Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            If PayScale11Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale11Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale11Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale11Amt"
      End If
      Return ToolTipText
    End Get
  End Property

  ''' <summary>
  ''' Twelfth and last amount field; UpdateLKData copies it together with the other eleven amounts.
  ''' </summary>
  <VSEditor("tblPayScalePoint", "PayScale12Amt")>
  Public Property PayScale12Amt() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return Me.ItemModel.PayScale12Amt
        ElseIf LKPayScalePointViewModel IsNot Nothing Then
          Return LKPayScalePointViewModel.GetValue(Of Single)("PayScale12Amt")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = Me.ItemModel.PayScale12Amt
      If Me.ChangePropertyValue(Of Single)(Me.ItemModel.PayScale12Amt, value, "PayScale12Amt") Then
        Me.RaisePropertyChanged("PayScale12Amt")
      End If
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified = True
      End If
      Me.Modified = True

      PropertyModified(Of Single)("PayScale12Amt", oldValue)
    End Set

  End Property
  Public ReadOnly Property PayScale12Amt_Label() As String
    Get
      Dim Lbl As String = ""
      If Not Me.UserGetLabelDsc("PayScale12Amt", Lbl) Then
        Lbl = GetTextString("PayScale12Amt", "Pay Scale 12Amt")
      End If
      Return Lbl
    End Get
  End Property
  Public ReadOnly Property PayScale12Amt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayScale12Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Simple Then
            ' Zero test for the last amount, identical to the others: 0 hides it in Simple view,
            ' and any other value shows it.
            If PayScale12Amt = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
    End Get
  End Property
  Public ReadOnly Property PayScale12Amt_ToolTip() As String
    Get
      Dim ToolTipText As String
      ToolTipText = Me.UserDefinedToolTip("PayScale12Amt") 'Get from DB - leave blank if not set up
      If ToolTipText = "" Then
        ToolTipText = "Enter PayScale12Amt"
      End If
      Return ToolTipText
    End Get
  End Property


  ''' <summary>
  ''' Width for the editing form. A positive user-configured width is used, and zero or negative
  ''' falls back to 800. UserGetFormWidth is evaluated twice, once for the test and once for the
  ''' result.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If Me.UserGetFormWidth > 0 Then
        Return Me.UserGetFormWidth
      Else
        Return 800
      End If
    End Get
  End Property
  ''' <summary>
  ''' Height for the editing form, following the same rule as FormWidth: a positive user value is
  ''' used, otherwise 650.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If Me.UserGetFormHeight > 0 Then
        Return Me.UserGetFormHeight
      Else
        Return 650
      End If
    End Get
  End Property

  Private Property vmLK As ObjectModel.ObservableCollection(Of ILKPayScalePointViewModel)

  ''' <summary>
  ''' Typed view of the base LKViewModel created by InitLookupViewModel. The field getters use it as
  ''' their fallback source when no ItemModel is loaded.
  ''' </summary>
  Public ReadOnly Property LKPayScalePointViewModel() As LKPayScalePointViewModel
    Get
      Return DirectCast(Me.LKViewModel, LKPayScalePointViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Both parent accessors return Nothing for a standalone item and otherwise forward to
  ''' ParentCollection, so callers must handle Nothing.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property
#End Region 'Properties
#Region "Constructors"
  ''' <summary>
  ''' Constructor for a new record. Assigning through the ParentCollection property also sets
  ''' ParentListCollection. With Attach True the collection must not be Nothing, because its vmList
  ''' is used directly.
  ''' </summary>
  Public Sub New(ParentCollection As PayScalePointViewModelCollection, Attach As Boolean)
    'constructor used to create a new record
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me) 'not attached to ViewModel List if there is a parent collection - this would have already been added.
    End If
    ViewModelInitialisation()
  End Sub
  ''' <summary>
  ''' Shared set-up that selects the first tab and sets the item type description. The menu toolbar
  ''' is built only outside design mode.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    MyBase.SelectedTabIndex = 0
    MyBase.ItemTypeDsc = "PayScalePoints"
    If Bootstrapper.isDesignMode = False Then
      Me.DefineMenuToolBar()
    End If
  End Sub
#End Region 'Constructors
#Region "Methods"
#Region "Initialisation Methods"
  ''' <summary>
  ''' Called by GetItem after ItemModel is assigned; this type loads nothing at that point.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub
  ''' <summary>
  ''' Creates the lookup view model with an empty lookup model and stores it in the base
  ''' LKViewModel, which LKPayScalePointViewModel casts back to this type.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim vm As New LKPayScalePointViewModel
    vm.LKPayScalePointModel = New LKPayScalePointModel
    Me.LKViewModel = vm
  End Sub
#End Region 'Initialisation Methods
#Region "Lookup Methods"

  ''' <summary>
  ''' Pay scale lookup for standalone use. Reading it while ParentCollection is set throws, but the
  ''' setter has no such check. On a change it raises PayScaleLK and PayScale, so a bound selector
  ''' can match the current PayScale key against the new list.
  ''' </summary>
  Public Property PayScaleLK() As List(Of LKPayScaleViewModel)
    Get
      If Me.ParentCollection IsNot Nothing Then
        Throw New Exception("You cannot refer to PayScaleLK When using this model with a parent collection")
      End If
      Return Me.m_PayScaleLK
    End Get
    Set(ByVal value As List(Of LKPayScaleViewModel))
      If Me.ChangePropertyValue(Of List(Of LKPayScaleViewModel))(Me.m_PayScaleLK, value) Then
        Me.RaisePropertyChanged("PayScaleLK")
        Me.RaisePropertyChanged("PayScale")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Chooses the list the UI offers. A list from GetAvailableLK wins. Otherwise archived entries
  ''' are removed from PayScaleLK, so three entries with one archived yield two. With neither it
  ''' returns Nothing. The fallback goes through PayScaleLK's getter, so it throws when
  ''' ParentCollection is set.
  ''' </summary>
  Public ReadOnly Property AvailablePayScaleLK() As List(Of LKPayScaleViewModel)
    Get
      Dim availLK = GetAvailableLK(Of LKPayScaleViewModel)()
      If availLK IsNot Nothing Then
        Return availLK.ToList
      Else
        If Me.PayScaleLK IsNot Nothing Then
          Return Me.PayScaleLK.Where(Function(x) x.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property

#End Region 'Lookup Methods
  ''' <summary>
  ''' Each read builds a fresh sample: a new empty collection, a new view model attached to it and
  ''' so added to its vmList, and an empty PayScalePointModel. The result is an item whose getters
  ''' return design-mode values.
  ''' </summary>
  Public Shared ReadOnly Property PayScalePointViewModel_DesignMode As PayScalePointViewModel
    Get
      Dim vmListModel As New PayScalePointViewModelCollection
      Dim vm As New PayScalePointViewModel(vmListModel, True)
      Dim Model As New PayScalePointModel
      vm.ItemModelBase = Model
      Return vm
    End Get
  End Property

#Region "CRUD Methods"
  ''' <summary>
  ''' Stores the key in ID before delegating, because the parameterless overload reads Me.ID for
  ''' both the proxy call and the not-found message.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await Me.GetItem(IncludeDependantsMask)
  End Function
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Dim Reply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Models.PayScalePointModel)
    ' The dependants mask is stored even when the early return below is taken.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, a new ServerReplyContext is returned without contacting the
    ' server or changing the model.
    If Me.UpdateRequired = False Then
      Return New ServerReplyContext
    End If
    If Me.ParentCollection Is Nothing Then
      'Only load lookups if we are using this as a standalone Model/VieModel/View
      Me.LookupsLoaded = Await Me.LoadLookups
    End If
    ' The BeforeGetItem hook runs after any lookup load and before the record is fetched.
    Me.BeforeGetItem()
    Dim proxy As Tortenix.DataProxy.PayScalePointProxy
    proxy = New Tortenix.DataProxy.PayScalePointProxy
    Reply = Await proxy.GetPayScalePointAsync(Me.ID)
    If Reply.Success Then
      ' A successful reply with no model is turned into a failure carrying a not-found message
      ' with the ID. The current ItemModel is left in place.
      If Reply.Model Is Nothing Then
        Reply.ResultInformation = ""
        Reply.Success = False
        Reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("PayScalePoint with ID {0} not found", Me.ID))
        Return Reply.ToServerReplyContext
      Else
        ' The model is assigned first so LoadLinkedTables, AfterGetItem and the notifications all
        ' see the new record.
        Me.ItemModel = Reply.Model
        Me.LoadLinkedTables()
        Me.AfterGetItem()
        ' An empty property name is the INotifyPropertyChanged convention for "all properties
        ' changed", so every bound field, label and visibility refreshes at once.
        Me.RaisePropertyChanged("")
        ' Cleared last, after the hooks and notifications, so the freshly loaded record starts
        ' unmodified.
        Me.Modified = False
      End If
    End If
    ' A failed server reply is returned as it came, and the model stays as it was.
    Return Reply.ToServerReplyContext

  End Function

  ''' <summary>
  ''' Save pipeline in which each failing step returns its reply immediately, leaving Modified as it
  ''' was.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    Dim Reply As ServerReplyContext = OKToSave()
    If Reply.Success = False Then
      Return Reply
    End If

    Reply = Await BeforeUpdateUserCode()
    If Reply.Success = False Then
      Return Reply
    End If
    Dim proxy As Tortenix.DataProxy.PayScalePointProxy
    proxy = New Tortenix.DataProxy.PayScalePointProxy
    ' The server write happens only after both OKToSave and BeforeUpdateUserCode succeed.
    Reply = Await proxy.UpdatePayScalePointAsync(Me.ItemModel)
    If Reply.Success = False Then
      Return Reply
    End If

    ' If this hook fails, the server has already been updated, but Modified stays True and
    ' UpdateLKData is not run.
    Reply = Await AfterUpdateUserCode()
    If Reply.Success = False Then
      Return Reply
    End If
    ' Cleared before UpdateLKData, so the flag reflects the main save and not the follow-up sync.
    Me.Modified = False

    ' Reuses the same proxy. The sync result is not checked, and the reply returned is the one
    ' from AfterUpdateUserCode.
    Await UpdateLKData(proxy)
    Return Reply
  End Function

  ''' <summary>
  ''' Sends the record to the proxy's sync calls according to the model's state. Added or modified
  ''' records go as a full copy, deleted ones by key only, and in any other state nothing is sent.
  ''' </summary>
  Public Async Function UpdateLKData(PayScalePointProxy As Tortenix.DataProxy.PayScalePointProxy) As Task
    If Me.ItemModel.WasAddedOrModified Then
      Dim SyncModel As Tortenix.Models.syncPayScalePointModel
      ' Values are taken through this view model's getters, which read ItemModel because it is
      ' assigned on this path.
      SyncModel = New Tortenix.Models.syncPayScalePointModel
      SyncModel.PayScalePoint = Me.PayScalePoint
      SyncModel.PayScale = Me.PayScale
      SyncModel.EffectiveDate = Me.EffectiveDate
      SyncModel.PayScale01Amt = Me.PayScale01Amt
      SyncModel.PayScale02Amt = Me.PayScale02Amt
      SyncModel.PayScale03Amt = Me.PayScale03Amt
      SyncModel.PayScale04Amt = Me.PayScale04Amt
      SyncModel.PayScale05Amt = Me.PayScale05Amt
      SyncModel.PayScale06Amt = Me.PayScale06Amt
      SyncModel.PayScale07Amt = Me.PayScale07Amt
      SyncModel.PayScale08Amt = Me.PayScale08Amt
      SyncModel.PayScale09Amt = Me.PayScale09Amt
      SyncModel.PayScale10Amt = Me.PayScale10Amt
      SyncModel.PayScale11Amt = Me.PayScale11Amt
      SyncModel.PayScale12Amt = Me.PayScale12Amt
      Await PayScalePointProxy.UpdatePayScalePointToSyncAsync(True, SyncModel)
    ElseIf Me.ItemModel.WasDeleted Then
      ' A deleted record is synced by its PayScalePoint key alone, since no other field is needed
      ' to remove it.
      Await PayScalePointProxy.DeletePayScalePointToSyncAsync(True, Me.PayScalePoint)
    End If

  End Function

  ''' <summary>
  ''' Loads the pay scale lookup at most once per instance and wraps each returned model in an
  ''' LKPayScaleViewModel.
  ''' </summary>
  Overrides Async Function LoadLookups() As Task(Of Boolean)
    Dim reply As ServerLKModelListReplyContext(Of Tortenix.Models.LKPayScaleModel)
    Dim vmPayScaleList As List(Of LKPayScaleViewModel)
    If Me.LookupsLoaded = False Then
      ' Set before the await, so a second call while the request is still pending does not start
      ' another load.
      Me.LookupsLoaded = True
      Dim PayScaleProxy As New Tortenix.DataProxy.PayScaleProxy
      ' ConfigureAwait(False) lets the rest of the method continue on a thread-pool thread. The
      ' PayScaleLK assignment and the change notifications below may therefore be raised off the
      ' calling thread.
      reply = Await PayScaleProxy.PayScaleLookupAsync.ConfigureAwait(False)
      vmPayScaleList = New List(Of LKPayScaleViewModel)
      If reply.Success Then
        For Each Model In reply.ModelList
          Dim LKPayScaleModel = New LKPayScaleViewModel
          LKPayScaleModel.LKPayScaleModel = Model
          vmPayScaleList.Add(LKPayScaleModel)
        Next
        Me.PayScaleLK = vmPayScaleList
      Else
        ' On failure an empty list is stored, so AvailablePayScaleLK offers an empty list instead
        ' of Nothing.
        Me.PayScaleLK = New List(Of LKPayScaleViewModel)
      End If
      Me.RaisePropertyChanged("AvailablePayScaleLK")
      Me.RaisePropertyChanged("PayScale_DisplayName")
      Me.RaisePropertyChanged("PayScale_DisplayName")
    End If
    ' Returns True on both success and failure; GetItem stores this result in LookupsLoaded.
    Return True
  End Function
#End Region 'CRUD Methods
#End Region 'Methods

End Class
