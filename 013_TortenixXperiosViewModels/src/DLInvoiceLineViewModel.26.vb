Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
  Inherits ContactLedgerViewModel
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "SourceType"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Enable Warning IDE1006 ' Naming Styles

  ''' <summary>
  ''' Ordered by display text rather than enum value, so lists show entries alphabetically. Each
  ''' read builds a new list.
  ''' </summary>
  Public ReadOnly Property SourceTypeEnums As IEnumerable(Of KeyValuePair(Of DLInvoiceLineModel.SourceTypeEnum, String))
    Get
      Return CoreFunctions.GetEnumList(Of DLInvoiceLineModel.SourceTypeEnum)().OrderBy(Function(x) x.Value).ToList()
    End Get
  End Property

  Public ReadOnly Property SelectedSourceType As KeyValuePair(Of DLInvoiceLineModel.SourceTypeEnum, String)
    Get
      ' If SourceType matches no entry, the result is a default KeyValuePair whose Value is
      ' Nothing. Callers must not assume a display text is present.
      Return SourceTypeEnums.Where(Function(x) SourceType.HasValue AndAlso x.Key = SourceType.Value).FirstOrDefault()
    End Get
  End Property

  Public Property ItemModel As DLInvoiceLineModel
    Get
      ' DirectCast throws InvalidCastException when ItemModelBase holds any other type. Nothing
      ' passes through as Nothing, which every getter and setter below checks for.
      Return DirectCast(ItemModelBase, DLInvoiceLineModel)
    End Get
    Set(value As DLInvoiceLineModel)
      ItemModelBase = value
    End Set
  End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "ActivityRate"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

<VSEditor("tblDLInvoiceLine", "ActivityRate")>
Public Property ActivityRate As Guid?
  Get
    ' Design mode is tested first, so neither ItemModel nor the lookup view model is read there.
    If BootStrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    End If

    ' ItemModel takes precedence over the lookup view model. When ItemModel exists but holds no
    ' rate, Nothing is returned without consulting LKDLInvoiceLineViewModel.
    If ItemModel IsNot Nothing Then
      If ItemModel.ActivityRate.HasValue Then
        Return ItemModel.ActivityRate
      Else
        Return Nothing
      End If
    End If

    ' Reached only when ItemModel is Nothing. The value is fetched by the field name string, so
    ' that string must match the lookup column.
    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("ActivityRate")
    End If

    Return Nothing

  End Get
  Set(value As Guid?)

    ' Without ItemModel the assignment is dropped and nothing is tracked. The lookup source is
    ' only read, never written.
    If ItemModel IsNot Nothing Then
      ' Read before ChangePropertyValue, so PropertyModified receives the value held before this
      ' setter ran.
      Dim OldValue = ItemModel.ActivityRate
      ' Notifications fire only when ChangePropertyValue reports a change. _Visible is included
      ' because its single-item rule depends on whether a rate is present.
      If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
        RaisePropertyChanged("ActivityRate")
        RaisePropertyChanged("ActivityRate_Visible")
        RaisePropertyChanged("ActivityRate_ActivityRateLK")
      End If
      ' These steps run even when the value is unchanged, so assigning the same rate still flags
      ' the model, the collection and this view model as modified.
      ItemModel.MarkAsModified()
      ' ParentCollection is touched only while Attached.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ActivityRate", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property ActivityRate_Label As String
  Get
    Dim labelDsc As String = ""
    ' A user-defined label takes precedence. Otherwise the language string for the key is used,
    ' with the English text as its fallback.
    If Not UserGetLabelDsc("ActivityRate", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
    End If
    Return labelDsc
  End Get
End Property

Public Property ActivityRate_IsChecked As Boolean
  Get
    ' Checked means a rate is set. Unchecking clears it through ActivityRate, so the setter's
    ' change tracking runs.
    Return ActivityRate.HasValue
  End Get
  Set(value As Boolean)

    ' Captured through the property, so with no ItemModel this reflects the lookup value.
    Dim OldValue = ActivityRate.HasValue
    If value = False Then
      ActivityRate = Nothing
    Else
      'Must Select a 'Activity Rate' onto tblDLInvoiceLine. Could prompt user
      If AvailableActivityRateLK.Count = 0 Then
        ' With no rates available, a message is shown and no rate is set. The box then reads
        ' unchecked again once the notifications below fire.
        BaseViewModel.DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
      Else
        'Select the 1st value in AvailableActivityRateLK
        ActivityRate_ActivityRateLK = AvailableActivityRateLK.First()
        ' Checking assigns the first available rate rather than leaving the line unset.
        RaisePropertyChanged("ActivityRate_ActivityRateLK")
      End If
    End If
    ' Raised on every path, including a failed check, so a bound checkbox re-reads the getter.
    RaisePropertyChanged("ActivityRate_IsChecked")
    RaisePropertyChanged("ActivityRate_Visible")
    ' Records the checked state as it was before this setter ran.
    PropertyModified("ActivityRate_IsChecked", OldValue, True)

  End Set
End Property

Public ReadOnly Property ActivityRate_Visible As Boolean
  Get
    ' Any visibility value not listed here hides the field.
    Select Case UserCodeCheckVisibility("ActivityRate")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        ' Only single-item view hides an empty field. Every other view mode shows it whether or
        ' not a rate is set.
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          If ActivityRate Is Nothing Then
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

Public ReadOnly Property ActivityRate_ToolTip As String
  Get
    ' The tooltip comes only from the user definition for this field name.
    Dim toolTip As String = UserDefinedToolTip("ActivityRate")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Bursary1"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

''' <summary>
''' Read order matches ActivityRate: design mode, then ItemModel, then the lookup view model. An
''' empty ItemModel value does not fall through to the lookup.
''' </summary>
<VSEditor("tblDLInvoiceLine", "Bursary1")>
Public Property Bursary1 As Guid?
  Get
    If BootStrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    End If

    If ItemModel IsNot Nothing Then
      If ItemModel.Bursary1.HasValue Then
        Return ItemModel.Bursary1
      Else
        Return Nothing
      End If
    End If

    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("Bursary1")
    End If

    Return Nothing

  End Get
  Set(value As Guid?)

    ' Same tracking rules as ActivityRate. The value is ignored without ItemModel, and the line is
    ' marked modified even when the value is unchanged.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Bursary1
      If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then
        RaisePropertyChanged("Bursary1")
        RaisePropertyChanged("Bursary1_Visible")
        RaisePropertyChanged("Bursary1_BursaryLK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Bursary1", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property Bursary1_Label As String
  Get
    Dim labelDsc As String = ""
    ' A user label wins; otherwise the language string with the English fallback.
    If Not UserGetLabelDsc("Bursary1", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
    End If
    Return labelDsc
  End Get
End Property

Public Property Bursary1_IsChecked As Boolean
  Get
    ' Checked means a bursary is set. Unchecking clears it through Bursary1, so change tracking
    ' runs.
    Return Bursary1.HasValue
  End Get
  Set(value As Boolean)

    Dim OldValue = Bursary1.HasValue
    If value = False Then
      Bursary1 = Nothing
    Else
      'Must Select a 'Bursary' onto tblDLInvoiceLine. Could prompt user
      If AvailableBursaryLK.Count = 0 Then
        ' With no bursaries defined, the message is shown and Bursary1 stays unset, so the box
        ' reads unchecked after the notifications.
        BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
      Else
        'Select the 1st value in AvailableBursaryLK
        Bursary1_BursaryLK = AvailableBursaryLK.First()
        RaisePropertyChanged("Bursary1_BursaryLK")
      End If
    End If
    ' Raised on every path so the bound checkbox reflects the actual value.
    RaisePropertyChanged("Bursary1_IsChecked")
    RaisePropertyChanged("Bursary1_Visible")
    PropertyModified("Bursary1_IsChecked", OldValue, True)

  End Set
End Property

Public ReadOnly Property Bursary1_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Bursary1")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        ' An empty bursary is hidden only in single-item view.
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          If Bursary1 Is Nothing Then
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

Public ReadOnly Property Bursary1_ToolTip As String
  Get
    Dim toolTip As String = UserDefinedToolTip("Bursary1")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Bursary1Amt"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

''' <summary>
''' A user formatter takes precedence. Otherwise the "c" format uses the current culture; for
''' example, 1234.5 under en-US gives "$1,234.50".
''' </summary>
Public ReadOnly Property Bursary1Amt_Formatted As String
  Get
    Dim value As String = ""
    If Not UserGetFormattedValue("Bursary1Amt", value) Then
      value = $"{Bursary1Amt:c}"
    End If
    Return value
  End Get
End Property

<VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
Public Property Bursary1Amt As Decimal
  Get
    If BootStrapper.IsDesignMode Then
      Return 1
    End If

    ' ItemModel takes precedence over the lookup view model, as for the other fields.
    If ItemModel IsNot Nothing Then
      Return ItemModel.Bursary1Amt
    End If

    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Bursary1Amt")
    End If

    ' Nothing converts to 0 for Decimal, so with neither source the amount reads as 0.
    Return Nothing

  End Get
  Set(value As Decimal)

    ' Without ItemModel the assignment is dropped.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Bursary1Amt
      ' Only the raw value and its formatted text are notified when the amount changes.
      If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
        RaisePropertyChanged("Bursary1Amt")
        RaisePropertyChanged("Bursary1Amt_Formatted")
      End If
      ' Runs even when the amount is unchanged, so the line is flagged modified on every
      ' assignment.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Bursary1Amt", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property Bursary1Amt_Label As String
  Get
    Dim labelDsc As String = ""
    ' A user label wins over the language string and its fallback text.
    If Not UserGetLabelDsc("Bursary1Amt", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
    End If
    Return labelDsc
  End Get
End Property

Public ReadOnly Property Bursary1Amt_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Bursary1Amt")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          ' Zero counts as no value, so a zero amount is hidden in single-item view even if it was
          ' entered deliberately.
          If Bursary1Amt = 0 Then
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

Public ReadOnly Property Bursary1Amt_ToolTip As String
  Get
    Dim toolTip As String = UserDefinedToolTip("Bursary1Amt")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Bursary2"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

''' <summary>
''' Same read order and empty handling as Bursary1.
''' </summary>
<VSEditor("tblDLInvoiceLine", "Bursary2")>
Public Property Bursary2 As Guid?
  Get
    If BootStrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    End If

    If ItemModel IsNot Nothing Then
      If ItemModel.Bursary2.HasValue Then
        Return ItemModel.Bursary2
      Else
        Return Nothing
      End If
    End If

    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Guid?)("Bursary2")
    End If

    Return Nothing

  End Get
  Set(value As Guid?)

    ' Same tracking rules as Bursary1: ignored without ItemModel, and always flagged modified.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Bursary2
      If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then
        RaisePropertyChanged("Bursary2")
        RaisePropertyChanged("Bursary2_Visible")
        RaisePropertyChanged("Bursary2_BursaryLK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Bursary2", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property Bursary2_Label As String
  Get
    Dim labelDsc As String = ""
    If Not UserGetLabelDsc("Bursary2", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
    End If
    Return labelDsc
  End Get
End Property

Public Property Bursary2_IsChecked As Boolean
  Get
    Return Bursary2.HasValue
  End Get
  Set(value As Boolean)

    ' Captured through the property, so with no ItemModel this reflects the lookup value.
    Dim OldValue = Bursary2.HasValue
    If value = False Then
      Bursary2 = Nothing
    Else
      'Must Select a 'Bursary' onto tblDLInvoiceLine. Could prompt user
      If AvailableBursaryLK.Count = 0 Then
        ' Bursary2 draws from the same AvailableBursaryLK list as Bursary1. With that list empty,
        ' neither can be checked.
        BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
      Else
        'Select the 1st value in AvailableBursaryLK
        Bursary2_BursaryLK = AvailableBursaryLK.First()
        RaisePropertyChanged("Bursary2_BursaryLK")
      End If
    End If
    ' Raised on every path so the bound checkbox reflects the actual value.
    RaisePropertyChanged("Bursary2_IsChecked")
    RaisePropertyChanged("Bursary2_Visible")
    PropertyModified("Bursary2_IsChecked", OldValue, True)

  End Set
End Property

Public ReadOnly Property Bursary2_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Bursary2")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        ' An empty second bursary is hidden only in single-item view.
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          If Bursary2 Is Nothing Then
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

Public ReadOnly Property Bursary2_ToolTip As String
  Get
    Dim toolTip As String = UserDefinedToolTip("Bursary2")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Bursary2Amt"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

Public ReadOnly Property Bursary2Amt_Formatted As String
  Get
    Dim value As String = ""
    If Not UserGetFormattedValue("Bursary2Amt", value) Then
      ' Falls back to the culture currency format when no user formatter applies; for example, 0
      ' under en-US gives "$0.00".
      value = $"{Bursary2Amt:c}"
    End If
    Return value
  End Get
End Property

<VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
Public Property Bursary2Amt As Decimal
  Get
    If BootStrapper.IsDesignMode Then
      Return 1
    End If

    If ItemModel IsNot Nothing Then
      Return ItemModel.Bursary2Amt
    End If

    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Bursary2Amt")
    End If

    ' Nothing converts to 0 for Decimal, so with neither source the amount reads as 0.
    Return Nothing

  End Get
  Set(value As Decimal)

    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Bursary2Amt
      If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
        RaisePropertyChanged("Bursary2Amt")
        RaisePropertyChanged("Bursary2Amt_Formatted")
      End If
      ' Runs even when the amount is unchanged.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Bursary2Amt", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property Bursary2Amt_Label As String
  Get
    Dim labelDsc As String = ""
    If Not UserGetLabelDsc("Bursary2Amt", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
    End If
    Return labelDsc
  End Get
End Property

Public ReadOnly Property Bursary2Amt_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Bursary2Amt")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          ' Zero counts as no value, so a zero second amount is hidden in single-item view.
          If Bursary2Amt = 0 Then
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

Public ReadOnly Property Bursary2Amt_ToolTip As String
  Get
    Dim toolTip As String = UserDefinedToolTip("Bursary2Amt")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Cost"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

Public ReadOnly Property Cost_Formatted As String
  Get
    Dim value As String = ""
    If Not UserGetFormattedValue("Cost", value) Then
      ' Falls back to the culture currency format; for example, 250 under en-US gives "$250.00".
      value = $"{Cost:c}"
    End If
    Return value
  End Get
End Property

<VSEditor("tblDLInvoiceLine", "Cost")>
Public Property Cost As Decimal
  Get
    If BootStrapper.IsDesignMode Then
      Return 1
    End If

    ' ItemModel takes precedence; the lookup view model is read only when ItemModel is Nothing.
    If ItemModel IsNot Nothing Then
      Return ItemModel.Cost
    End If

    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Cost")
    End If

    ' Nothing converts to 0 for Decimal, so with neither source the cost reads as 0.
    Return Nothing

  End Get
  Set(value As Decimal)

    ' Without ItemModel the assignment is dropped.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Cost
      If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
        RaisePropertyChanged("Cost")
        RaisePropertyChanged("Cost_Formatted")
      End If
      ' Runs even when the cost is unchanged, so the line is flagged modified on every assignment.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Cost", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property Cost_Label As String
  Get
    Dim labelDsc As String = ""
    If Not UserGetLabelDsc("Cost", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
    End If
    Return labelDsc
  End Get
End Property

Public ReadOnly Property Cost_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Cost")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          ' A zero cost is hidden in single-item view and shown in every other view mode.
          If Cost = 0 Then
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

Public ReadOnly Property Cost_ToolTip As String
  Get
    Dim toolTip As String = UserDefinedToolTip("Cost")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "Discount"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

Public ReadOnly Property Discount_Formatted As String
  Get
    Dim value As String = ""
    If Not UserGetFormattedValue("Discount", value) Then
      ' Falls back to the culture currency format; for example, -5 under en-US on .NET 6 gives
      ' "-$5.00".
      value = $"{Discount:c}"
    End If
    Return value
  End Get
End Property

<VSEditor("tblDLInvoiceLine", "Discount")>
Public Property Discount As Decimal
  Get
    If BootStrapper.IsDesignMode Then
      Return 1
    End If

    ' ItemModel takes precedence over the lookup view model.
    If ItemModel IsNot Nothing Then
      Return ItemModel.Discount
    End If

    If LKDLInvoiceLineViewModel IsNot Nothing Then
      Return LKDLInvoiceLineViewModel.GetValue(Of Decimal)("Discount")
    End If

    ' Nothing converts to 0 for Decimal, so with neither source the discount reads as 0.
    Return Nothing

  End Get
  Set(value As Decimal)

    ' Without ItemModel the assignment is dropped.
    If ItemModel IsNot Nothing Then
      Dim OldValue = ItemModel.Discount
      If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
        RaisePropertyChanged("Discount")
        RaisePropertyChanged("Discount_Formatted")
      End If
      ' Runs even when the discount is unchanged.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Discount", OldValue, True)
    End If

  End Set
End Property

Public ReadOnly Property Discount_Label As String
  Get
    Dim labelDsc As String = ""
    If Not UserGetLabelDsc("Discount", labelDsc) Then
      labelDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
    End If
    Return labelDsc
  End Get
End Property

Public ReadOnly Property Discount_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Discount")
      Case CheckVisibilityEnum.FalseAlways
        Return False
      Case CheckVisibilityEnum.TrueAlways
        Return True
      Case CheckVisibilityEnum.ContextSensitiveIfValueExists
        If ViewMode = ViewModeEnum.ViewItemSingle Then
          ' A zero discount is hidden in single-item view and shown in every other view mode.
          If Discount = 0 Then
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

Public ReadOnly Property Discount_ToolTip As String
  Get
    Dim toolTip As String = UserDefinedToolTip("Discount")
    If toolTip = "" Then
      toolTip = ""
    End If
    Return toolTip
  End Get
End Property

#End Region
#Disable Warning IDE1006 ' Naming Styles
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "DiscountCodeAmt"
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

Public ReadOnly Property DiscountCodeAmt_Formatted As String
  Get
    Dim value As String = ""
    If Not UserGetFormattedValue("DiscountCodeAmt", value) Then
      ' Same precedence as the other amounts: a user formatter first, then the culture currency
      ' format.
      value = $"{DiscountCodeAmt:c}"
    End If
    Return value
  End Get
End Property


#End Region

End Class
