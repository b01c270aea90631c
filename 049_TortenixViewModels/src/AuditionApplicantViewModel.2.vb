' Exposes the fields of one audition applicant record (VAT code and rate, goods and VAT values,
' interest source, additional-information form, two XML texts and a leave request date) as
' bindable properties. Each value also has _Label, _Visible and _ToolTip companions, and some have
' _Formatted or _IsChecked companions. Getters check design mode first, then read from ItemModel,
' then fall back to LKAuditionApplicantViewModel by column name, and otherwise return a default.
' Setters write into ItemModel through ChangePropertyValue, raise notifications for the value and
' its formatted twin, flag the item, its parent collection and this view model as modified, and
' report the prior value to PropertyModified. The two XML values are read lazily the first time
' they are requested.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.TortenixEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

  '************************************************
#Region "Base Properties"
  '************************************************

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "VATCode")>
  Public Property VATCode As Guid
    '*****************************************************
    Get
      Dim result As Guid
      ' The order matters. Design mode is tested before ItemModel is touched, and ItemModel takes
      ' precedence over the lookup view model, which is consulted only when no item is loaded.
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.VATCode
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        ' The lookup is keyed by the column name string, so the key must match the column named in
        ' the VSEditor attribute above.
        result = LKAuditionApplicantViewModel.GetValue(Of Guid)("VATCode")
      Else
        ' Assigning Nothing to a non-nullable Guid gives the type's default value, not a null.
        result = Nothing
      End If
      Return result
    End Get
    Set(ByVal value As Guid)
      ' The old value is captured before ChangePropertyValue writes, so PropertyModified receives
      ' the pre-change value. Unlike the getter, the setter has no lookup fallback and reads
      ' ItemModel directly, so it expects an item to be loaded.
      Dim oldValue As Guid = ItemModel.VATCode
      ' The notification is raised only when ChangePropertyValue reports that the stored value
      ' actually changed.
      If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then RaisePropertyChanged("VATCode")
      ' The bookkeeping from here down runs whether or not ChangePropertyValue reported a change,
      ' so assigning the current value still flags the item, its collection and this view model.
      ItemModel.MarkAsModified()
      ' The Attached check guards access to ParentCollection, so a detached view model only marks
      ' itself.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VATCode", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATCode_Label As String
    Get
      ' UserGetLabelDsc may supply the caption through text. When it returns False, the caption
      ' comes from EnsembleViewModel.GetTextString, keyed by the column name, with the second
      ' argument as the default caption.
      Dim text As String = ""
      If Not UserGetLabelDsc("VATCode", text) Then text = EnsembleViewModel.GetTextString("VATCode", "VATCode")
      Return text
    End Get
  End Property

  Public ReadOnly Property VATCode_Visible As Boolean
    Get
      ' The user visibility hook decides first. Hidden and Visible are final, Default falls
      ' through to the mode rules, and any other enum value hides the field.
      Select Case UserCodeCheckVisibility("VATCode")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          ' In the Default case VATCode is shown in View mode and in every other mode. This
          ' differs from the numeric fields below, which hide a zero value in View mode.
          If ViewMode = ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VATCode_ToolTip As String
    Get
      ' VB's = "" comparison is also true when the string is Nothing, so a missing user tooltip
      ' and an empty one both fall back to the default text.
      Dim text As String = UserDefinedToolTip("VATCode")
      If text = "" Then text = "Enter VATCode"
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "VATRate")>
  Public Property VATRate As Single
    '*****************************************************
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        ' VATRate returns straight from each branch rather than through a result variable; the
        ' source precedence is the same as for VATCode.
        Return ItemModel.VATRate
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        Return LKAuditionApplicantViewModel.GetValue(Of Single)("VATRate")
      Else
        ' 0 is returned when neither an item nor a lookup view model is available.
        Return 0
      End If
    End Get
    Set(ByVal value As Single)
      Dim oldValue As Single = ItemModel.VATRate
      If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then RaisePropertyChanged("VATRate")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VATRate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATRate_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("VATRate", text) Then text = EnsembleViewModel.GetTextString("VATRate", "VATRate")
      Return text
    End Get
  End Property

  Public ReadOnly Property VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATRate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' In View mode a zero rate hides the field, while in any other mode it stays visible
            ' so it can be entered. For example, VATRate 0 gives False in View mode and True in
            ' edit.
            If VATRate = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VATRate_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("VATRate")
      If text = "" Then text = "Enter VATRate"
      Return text
    End Get
  End Property

  Public ReadOnly Property GoodsValue_Formatted As String
    Get
      Dim text As String = ""
      ' The c format uses the current culture's currency rules. For example, 12.5 under en-GB
      ' renders as £12.50.
      If Not UserGetFormattedValue("GoodsValue", text) Then text = String.Format("{0:c}", GoodsValue)
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "GoodsValue")>
  Public Property GoodsValue As Decimal
    '*****************************************************
    Get
      Dim result As Decimal
      If Bootstrapper.isDesignMode Then
        result = 1D
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.GoodsValue
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        result = LKAuditionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(ByVal value As Decimal)
      Dim oldValue As Decimal = ItemModel.GoodsValue
      ' The _Formatted notification is raised together with the raw value so that a bound
      ' formatted display re-reads the new amount instead of showing the old text.
      If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
        RaisePropertyChanged("GoodsValue")
        RaisePropertyChanged("GoodsValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("GoodsValue", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property GoodsValue_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("GoodsValue", text) Then text = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
      Return text
    End Get
  End Property

  Public ReadOnly Property GoodsValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("GoodsValue")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' A zero goods value is hidden only in View mode. The comparison uses the same
            ' GoodsValue getter, so it follows the same source precedence.
            If GoodsValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property GoodsValue_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("GoodsValue")
      If text = "" Then text = "Enter GoodsValue"
      Return text
    End Get
  End Property

  Public ReadOnly Property VATValue_Formatted As String
    Get
      Dim text As String = ""
      ' This falls back to culture currency formatting of VATValue when the user hook does not
      ' supply formatted text.
      If Not UserGetFormattedValue("VATValue", text) Then text = String.Format("{0:c}", VATValue)
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "VATValue")>
  Public Property VATValue As Decimal
    '*****************************************************
    Get
      Dim result As Decimal
      If Bootstrapper.isDesignMode Then
        result = 1D
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.VATValue
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        result = LKAuditionApplicantViewModel.GetValue(Of Decimal)("VATValue")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(ByVal value As Decimal)
      Dim oldValue As Decimal = ItemModel.VATValue
      ' Both the raw and formatted notifications are raised only when the stored value changed.
      If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
        RaisePropertyChanged("VATValue")
        RaisePropertyChanged("VATValue_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VATValue", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property VATValue_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("VATValue", text) Then text = EnsembleViewModel.GetTextString("VATValue", "VATValue")
      Return text
    End Get
  End Property

  Public ReadOnly Property VATValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATValue")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' A zero VAT value is hidden in View mode and stays editable otherwise.
            If VATValue = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VATValue_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("VATValue")
      If text = "" Then text = "Enter VATValue"
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "InterestSource")>
  Public Property InterestSource As Guid?
    '*****************************************************
    Get
      Dim result As Guid?
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' The HasValue test passes a null through as Nothing rather than reading .Value, which
        ' would throw on an empty nullable.
        If ItemModel.InterestSource.HasValue Then
          result = ItemModel.InterestSource
        Else
          result = Nothing
        End If
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        ' The nullable type argument lets the lookup return an absent interest source as Nothing.
        result = LKAuditionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(ByVal value As Guid?)
      ' The prior nullable value, which may be Nothing, is kept for PropertyModified.
      Dim oldValue As Guid? = ItemModel.InterestSource
      If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then RaisePropertyChanged("InterestSource")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("InterestSource", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property InterestSource_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("InterestSource", text) Then text = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
      Return text
    End Get
  End Property

  ''' <summary>
  ''' There is no backing field. The checked state is derived from whether InterestSource has a
  ''' value, so it always matches the stored field.
  ''' </summary>
  Public Property InterestSource_IsChecked As Boolean
    Get
      Return InterestSource.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = InterestSource.HasValue
      ' Unchecking clears InterestSource through its own setter, so the full modification
      ' bookkeeping runs.
      If Not value Then
        InterestSource = Nothing
      Else
        ' With no lookup entries, only a message is shown and InterestSource stays unset. The
        ' IsChecked notification below then makes the UI re-read False and revert the checkbox.
        If AvailableInterestSourceLK.Count = 0 Then
          DisplayMessage("Select " & InterestSource_Label, "No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
        Else
          ' Checking preselects the first available lookup entry through
          ' InterestSource_InterestSourceLK, and its notification refreshes any bound selector.
          InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
          RaisePropertyChanged("InterestSource_InterestSourceLK")
        End If
      End If
      ' Visible is notified too, because in View mode it depends on InterestSource having a value.
      RaisePropertyChanged("InterestSource_IsChecked")
      RaisePropertyChanged("InterestSource_Visible")
      ' The old checked state, taken from HasValue before the change, is reported separately from
      ' the InterestSource change itself.
      PropertyModified("InterestSource_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property InterestSource_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InterestSource")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' In View mode an unset interest source hides the field; other modes show it so it can
            ' be chosen.
            If Not InterestSource.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property InterestSource_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("InterestSource")
      If text = "" Then text = "Enter InterestSource"
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
  Public Property AdditionalInformationForm As Guid?
    '*****************************************************
    Get
      Dim result As Guid?
      If Bootstrapper.isDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' As with InterestSource, an empty nullable is returned as Nothing without touching
        ' .Value.
        If ItemModel.AdditionalInformationForm.HasValue Then
          result = ItemModel.AdditionalInformationForm
        Else
          result = Nothing
        End If
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        result = LKAuditionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(ByVal value As Guid?)
      ' The prior nullable value, which may be Nothing, is captured for PropertyModified.
      Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
      If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then RaisePropertyChanged("AdditionalInformationForm")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AdditionalInformationForm", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm", text) Then text = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
      Return text
    End Get
  End Property

  Public Property AdditionalInformationForm_IsChecked As Boolean
    Get
      ' The checked state is derived only from whether a form is set, with no separate stored
      ' flag.
      Return AdditionalInformationForm.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = AdditionalInformationForm.HasValue
      ' Unchecking clears the form. Checking selects the first entry of AvailableTortenixFormLK
      ' through AdditionalInformationForm_TortenixFormLK. With an empty list only a message is
      ' shown and the form stays unset.
      If Not value Then
        AdditionalInformationForm = Nothing
      Else
        If AvailableTortenixFormLK.Count = 0 Then
          DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If
      ' Both notifications are raised on every path, including the empty-list path, so the
      ' checkbox and visibility re-evaluate against the actual stored value.
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified("AdditionalInformationForm_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' In View mode the field is hidden when no form is set.
            If Not AdditionalInformationForm.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("AdditionalInformationForm")
      If text = "" Then text = "Enter AdditionalInformationForm"
      Return text
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim text As String = ""
      ' The fallback formatting passes the raw XML text to CoreFunctions.FormatXMLContent. Reading
      ' AdditionalInformationXML here can trigger its lazy read.
      If Not UserGetFormattedValue("AdditionalInformationXML", text) Then text = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "AdditionalInformationXML", MaxLength:=10000)>
  Public Property AdditionalInformationXML As String
    '*****************************************************
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AdditionalInformationXML Value)"
      ElseIf ItemModel IsNot Nothing Then
        ' The lazy read runs only for items that are not in the Added state, whose text has not
        ' been read yet, and for which a read is not already under way. The Reading flag keeps a
        ' second read from starting while one is in progress.
        If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.AdditionalInformationXML_Read AndAlso Not ItemModel.AdditionalInformationXML_Reading Then ReadAdditionalInformationXML()
        Return ItemModel.AdditionalInformationXML
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        ' When no item is loaded, the text comes from the lookup view model and no lazy read is
        ' involved.
        Return LKAuditionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is ignored completely: no value change, no notifications and no
      ' modification flags.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.AdditionalInformationXML
        If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
          RaisePropertyChanged("AdditionalInformationXML")
          RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If
        ' This column-specific modified flag is set in addition to the item-wide MarkAsModified,
        ' and, like it, is set even when the text did not change.
        ItemModel.AdditionalInformationXML_Modified = True
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("AdditionalInformationXML", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationXML_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("AdditionalInformationXML", text) Then text = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
      Return text
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationXML")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' Nothing and "" both count as empty here. Evaluating this in View mode reads the
            ' property, which can trigger the lazy read.
            If AdditionalInformationXML = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("AdditionalInformationXML")
      If text = "" Then text = "Enter AdditionalInformationXML"
      Return text
    End Get
  End Property

  Public ReadOnly Property AuditionResultXML_Formatted As String
    Get
      Dim text As String = ""
      ' This uses the same XML formatting fallback as AdditionalInformationXML_Formatted, with the
      ' same possible lazy read.
      If Not UserGetFormattedValue("AuditionResultXML", text) Then text = CoreFunctions.FormatXMLContent(AuditionResultXML)
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "AuditionResultXML", MaxLength:=10000)>
  Public Property AuditionResultXML As String
    '*****************************************************
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AuditionResultXML Value)"
      ElseIf ItemModel IsNot Nothing Then
        ' AuditionResultXML uses the same lazy-read guard, based on its own Read and Reading flags
        ' on the item.
        If ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Added AndAlso Not ItemModel.AuditionResultXML_Read AndAlso Not ItemModel.AuditionResultXML_Reading Then ReadAuditionResultXML()
        Return ItemModel.AuditionResultXML
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        Return LKAuditionApplicantViewModel.GetValue(Of String)("AuditionResultXML")
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is dropped without any bookkeeping, as with the other XML property.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.AuditionResultXML
        If ChangePropertyValue(ItemModel.AuditionResultXML, value, "AuditionResultXML") Then
          RaisePropertyChanged("AuditionResultXML")
          RaisePropertyChanged("AuditionResultXML_Formatted")
        End If
        ' The column-specific modified flag for the audition result text is set alongside the
        ' item-wide mark.
        ItemModel.AuditionResultXML_Modified = True
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("AuditionResultXML", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AuditionResultXML_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("AuditionResultXML", text) Then text = EnsembleViewModel.GetTextString("AuditionResultXML", "Audition Result XML")
      Return text
    End Get
  End Property

  Public ReadOnly Property AuditionResultXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionResultXML")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = ViewModeEnum.View Then
            ' An empty or Nothing audition result is hidden in View mode.
            If AuditionResultXML = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AuditionResultXML_ToolTip As String
    Get
      Dim text As String = UserDefinedToolTip("AuditionResultXML")
      If text = "" Then text = "Enter AuditionResultXML"
      Return text
    End Get
  End Property

  Public ReadOnly Property LeaveRequestDate_Formatted As String
    Get
      Dim text As String = ""
      ' When the user hook does not supply text, only a date with a value is formatted, so an
      ' unset date yields an empty string.
      If Not UserGetFormattedValue("LeaveRequestDate", text) Then
        ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year. Month
        ' names follow CurrentUICulture rather than CurrentCulture.
        If LeaveRequestDate.HasValue Then text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
      End If
      Return text
    End Get
  End Property

  '*****************************************************
  <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
  Public Property LeaveRequestDate As Date?
    '*****************************************************
    Get
      Dim result As Date?
      If Bootstrapper.isDesignMode Then
        result = CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' An unset date passes through as Nothing without reading .Value.
        If ItemModel.LeaveRequestDate.HasValue Then
          result = ItemModel.LeaveRequestDate
        Else
          result = Nothing
        End If
      ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
        ' The nullable type argument lets the lookup return an absent date as Nothing.
        result = LKAuditionApplicantViewModel.GetValue(Of Date?)("LeaveRequestDate")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(ByVal value As Date?)
      Dim oldValue As Date? = ItemModel.LeaveRequestDate
      ' The formatted companion is notified together with the date so that bound text re-renders.
      If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
        RaisePropertyChanged("LeaveRequestDate")
        RaisePropertyChanged("LeaveRequestDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("LeaveRequestDate", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property LeaveRequestDate_Label As String
    Get
      Dim text As String = ""
      If Not UserGetLabelDsc("LeaveRequestDate", text) Then text = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
      Return text
    End Get
  End Property

  Public Property LeaveRequestDate_IsChecked As Boolean
    Get
      ' Like the other checkboxes, the checked state is derived only from whether LeaveRequestDate
      ' has a value.
      Return LeaveRequestDate.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = LeaveRequestDate.HasValue
      ' Both branches go through the LeaveRequestDate setter, so notifications and modification
      ' flags come from there.
      If Not value Then
        LeaveRequestDate = Nothing
      Else
        ' Checking fills in today's date with the time part stripped by .Date. Unlike the
        ' lookup-backed checkboxes, there is no empty case, so checking always produces a value.
        LeaveRequestDate = DateTime.Now.Date
      End If
      ' Visible is notified along with IsChecked, and the old checked state is reported separately
      ' from the date change.
      RaisePropertyChanged("LeaveRequestDate_IsChecked")
      RaisePropertyChanged("LeaveRequestDate_Visible")
      PropertyModified("LeaveRequestDate_IsChecked", oldValue, True)
    End Set
  End Property

#End Region

End Class
